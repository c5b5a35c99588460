' Stand-in for the maker's library JK_Bibliotekax_4: the login, a plain stand-in of the sign-in
' service. The operators and their parameters are the tables JK_Operatorzy and
' JK_Operatorzy_Parametry of the configuration database.
Public Module Module_JK_Logowanie

    ''' <summary>The logged operator's values of the form's Operatorzy_Parametry, in order.</summary>
    Public Logowanie_ParamT_1 As String = ""
    Public Logowanie_ParamT_2 As String = ""
    Public Logowanie_ParamT_3 As String = ""

End Module

Public Class JK_Form_Logowanie
    Inherits Form

    Public Label_Group As New Label With {.AutoSize = True, .Dock = DockStyle.Top}
    Public TextBox_Operator As New TextBox With {.Dock = DockStyle.Top}
    Public TextBox_Haslo As New TextBox With {.Dock = DockStyle.Top, .UseSystemPasswordChar = True}

    Public Sub New()
        Name = "JK_Form_Logowanie"
        Text = "Logowanie"
        Dodaj_Przyciski(Me, TextBox_Haslo, TextBox_Operator, Label_Group)
        AddHandler Controls("Button_OK").Click, AddressOf Button_OK_Click
        CType(Controls("Button_OK"), Button).DialogResult = DialogResult.None
    End Sub

    ''' <summary>OK only when the operator's password matches; otherwise it is told and the dialog stays.</summary>
    Private Sub Button_OK_Click(sender As Object, e As EventArgs)
        Dim Tabela As DataTable = Tabela_WykonajPolecenie_ExecuteReader("SELECT Ope_Kod FROM JK_Operatorzy WHERE Ope_Kod = @p0::citext AND Ope_Haslo = @p1 AND Ope_Haslo <> ''", True, 0, New Object() {TextBox_Operator.Text.Trim, TextBox_Haslo.Text})
        If Tabela.Rows.Count = 0 Then
            JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Błędny operator lub hasło!")
            TextBox_Haslo.Text = ""
            Exit Sub
        End If
        Dim pom_parametry As New List(Of String)
        For Each pom_nazwa As String In CType(Owner, Form_Pusta).Operatorzy_Parametry
            Dim Parametr As DataTable = Tabela_WykonajPolecenie_ExecuteReader("SELECT Par_Wartosc FROM JK_Operatorzy_Parametry WHERE Ope_Kod = @p0 AND Par_Nazwa = @p1", True, 0, New Object() {Tabela.Rows(0)(0), pom_nazwa})
            pom_parametry.Add(If(Parametr.Rows.Count > 0, JK_Nothing(Parametr.Rows(0)(0), "") & "", ""))
        Next
        pom_parametry.AddRange({"", "", ""})
        Logowanie_ParamT_1 = pom_parametry(0)
        Logowanie_ParamT_2 = pom_parametry(1)
        Logowanie_ParamT_3 = pom_parametry(2)
        DialogResult = DialogResult.OK
    End Sub

End Class
