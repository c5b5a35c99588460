' Stand-in for the maker's library JK_Bibliotekax_4: its small helpers, messages and input
' dialogs, with only the members that src/ calls.
Public Module Module_JK_Funkcje

    ''' <summary>The maker's breakpoint hook: it does nothing.</summary>
    Public Sub oo()
    End Sub

    Public Function JK_Nothing(_Wartosc As Object, _Domyslna As Object) As Object
        If IsNothing(_Wartosc) OrElse IsDBNull(_Wartosc) Then Return _Domyslna
        Return _Wartosc
    End Function

    ''' <summary>The text ending in the character: "c:\etykiety" gives "c:\etykiety\".</summary>
    Public Function JK_LastChar(_Tekst As String, _Znak As String) As String
        If _Tekst.EndsWith(_Znak) Then Return _Tekst
        Return _Tekst & _Znak
    End Function

    Public Function JK_MIN(_a As Object, _b As Object) As Object
        Return IIf(_a < _b, _a, _b)
    End Function

End Module

Public Module Module_Komunikat

    Public Enum _Tlo
        Czerwone
        Blad
    End Enum

    Public Enum _Ikona
        Blad
    End Enum

    Public Enum _Button_Ikona
        Brak
        OK
    End Enum

    ''' <summary>A modal message with the title and the text; "|" is a line break.</summary>
    Public Function JK_Komunikat(_tlo As _Tlo, _ikona As _Ikona, _Tytul As String, _Tekst As String, Optional _Button1 As String = "", Optional _Button1_Ikona As _Button_Ikona = _Button_Ikona.OK, Optional _Button2 As String = "", Optional _Button2_Ikona As _Button_Ikona = _Button_Ikona.Brak, Optional _Modalny As Boolean = True, Optional _Czas As Integer = -1, Optional _Domyslny As DialogResult = DialogResult.OK, Optional _Szerokosc As Integer = -1, Optional _Button3 As String = "", Optional _Button3_Ikona As _Button_Ikona = _Button_Ikona.Brak, Optional _Obraz As Object = Nothing) As DialogResult
        Dim Form_Komunikat As New Form With {.Name = "JK_Komunikat", .Text = _Tytul, .ClientSize = New Drawing.Size(420, 160), .StartPosition = FormStartPosition.CenterScreen}
        Dim Button_OK As New Button With {.Text = IIf(_Button1 = "", "OK", _Button1), .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Form_Komunikat.Controls.Add(New Label With {.Text = _Tekst.Replace("|", vbCrLf), .Dock = DockStyle.Fill})
        Form_Komunikat.Controls.Add(Button_OK)
        Form_Komunikat.AcceptButton = Button_OK
        Return Form_Komunikat.ShowDialog()
    End Function

End Module

Public Module Module_Form_Status

    Public Sub Form_Status_Dodaj_Opis_Debug(_Tekst As String, Optional _Flaga1 As Boolean = False, Optional _Tekst2 As String = "", Optional _Flaga2 As Boolean = False)
        Console.Error.WriteLine(_Tekst)
    End Sub

End Module

Public Class JK_Form_Wprowadz_Liczba
    Inherits Form

    Public Label_Grupy As New Label With {.AutoSize = True, .Dock = DockStyle.Top}
    Public NumericUpDown As New NumericUpDown With {.Dock = DockStyle.Top}

    Public Sub New()
        Name = "JK_Form_Wprowadz_Liczba"
        Dodaj_Przyciski(Me, NumericUpDown, Label_Grupy)
    End Sub

End Class

Public Class JK_Form_Wprowadz
    Inherits Form

    Public Label As New Label With {.AutoSize = True, .Dock = DockStyle.Top}
    Public TextBox As New TextBox With {.Dock = DockStyle.Top}

    Public Sub New()
        Name = "JK_Form_Wprowadz"
        Dodaj_Przyciski(Me, TextBox, Label)
    End Sub

End Class

Friend Module Module_JK_Formularze

    ''' <summary>Lays out an input dialog: its fields from the top, then OK and Anuluj.</summary>
    Friend Sub Dodaj_Przyciski(_Form As Form, ParamArray _Pola() As Control)
        Dim Button_OK As New Button With {.Name = "Button_OK", .Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Dim Button_Anuluj As New Button With {.Name = "Button_Anuluj", .Text = "Anuluj", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}
        _Form.Controls.AddRange(_Pola)
        _Form.Controls.Add(Button_Anuluj)
        _Form.Controls.Add(Button_OK)
        _Form.AcceptButton = Button_OK
        _Form.CancelButton = Button_Anuluj
        _Form.StartPosition = FormStartPosition.CenterParent
        _Form.ClientSize = New Drawing.Size(300, 140)
    End Sub

End Module
