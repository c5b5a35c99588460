Imports System.Threading
Imports JK_Bibliotekax_4

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs Form_Zebra as the program makes it, on one thread with a message loop, and answers its
''' modal dialogs from a WinForms timer: the login, the messages (their texts are kept), the count
''' and the text dialogs. Run with arguments, it is the program itself in a process of its own.
''' </summary>
Public Module Pomocnik

    Public Katalog As String = IO.Path.Combine(IO.Path.GetTempPath(), "torvitro_testy")
    Public Drukarka As String = IO.Path.Combine(Katalog, "drukarka.txt")
    Public Logowania As New Queue(Of String())
    Public Komunikaty As New List(Of String)
    Public Liczba As Decimal? = Nothing
    Public Tekst As String = Nothing
    Public Pytania_O_Liczbe As Integer = 0
    Private Sterownik As Control
    Private Osobny_Proces As Boolean = False

    Public Sub Main(args As String())
        Console.OutputEncoding = Text.Encoding.UTF8
        Ustawienia(False)
        JK_Rejestry.Rejestr_Zapisz("Typ drukarki <ZEBRA/DATAMAX/GODEX>", Environment.GetEnvironmentVariable("DRUKARKA"))
        If Environment.GetEnvironmentVariable("DRUKARKA") = "GODEX" Then JK_Rejestry.Rejestr_Zapisz("Ścieżka do drukarki", "godex")
        If Environment.GetEnvironmentVariable("OPERATOR") <> "" Then Logowania.Enqueue(Environment.GetEnvironmentVariable("OPERATOR").Split("/"c))
        Odpowiadaj()
        Osobny_Proces = True
        GetType(Form_Zebra).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    ''' <summary>
    ''' Fresh settings that point at this machine's folders, and an empty printer. In the runner's
    ''' process the program's folder is not the runner's, so the default template is put in place.
    ''' </summary>
    Public Sub Ustawienia(Optional Wzor As Boolean = True)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\" & IO.Path.GetFileNameWithoutExtension(Environment.GetCommandLineArgs()(0)), False)
        If IO.Directory.Exists(Katalog) Then IO.Directory.Delete(Katalog, True)
        IO.Directory.CreateDirectory(Katalog & "/etykiety/Firma")
        If Wzor Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TORVITRO.txt"), Katalog & "/etykiety/Firma/TORVITRO.txt")
        JK_Rejestry.Rejestr_Zapisz("Serwer_Baza", "CDN_Firma")
        JK_Rejestry.Rejestr_Zapisz("Ścieżka do etykiet", Katalog & "\etykiety")
        JK_Rejestry.Rejestr_Zapisz("Ścieżka do drukarki", Drukarka)
        JK_Rejestry.Rejestr_Zapisz("Czekaj między etykietami (w milisekundach)", "0")
        Logowania.Clear() : Komunikaty.Clear()
        Liczba = Nothing : Tekst = Nothing : Pytania_O_Liczbe = 0
    End Sub

    Private Sub Odpowiadaj()
        Dim Timer As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
        Dim Czeka As Boolean = False
        AddHandler Timer.Tick,
            Sub()
                If Czeka Then Exit Sub
                Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso x.Name.StartsWith("JK_"))
                If f Is Nothing Then Exit Sub
                ' Answered after the tick: an answer may open the next dialog, which the timer must see.
                Czeka = True
                f.BeginInvoke(Sub()
                                  Czeka = False
                                  Try : Odpowiedz(f) : Catch ex As Exception : Console.Error.WriteLine(ex.ToString) : End Try
                              End Sub)
            End Sub
    End Sub

    Private Sub Odpowiedz(f As Form)
        Select Case f.Name
            Case "JK_Form_Logowanie"
                Dim Login As String() = If(Logowania.Count > 0, Logowania.Dequeue(), {"ADMIN", "admin1"})
                f.Controls.OfType(Of TextBox)()(1).Text = Login(0)
                f.Controls.OfType(Of TextBox)()(0).Text = Login(1)
                ' In a process of its own, the window that stays for normal use is told and closed.
                If Osobny_Proces Then AddHandler f.Owner.Shown, AddressOf Zglos_Okno
                CType(f.Controls("Button_OK"), Button).PerformClick()
            Case "JK_Komunikat"
                Komunikaty.Add(f.Controls.OfType(Of Label)().First.Text)
                Console.WriteLine(Komunikaty.Last)
                f.DialogResult = DialogResult.OK
            Case "JK_Form_Wprowadz_Liczba"
                Pytania_O_Liczbe += 1
                If Liczba.HasValue Then CType(f, JK_Form_Wprowadz_Liczba).NumericUpDown.Value = Liczba.Value
                f.DialogResult = If(Liczba.HasValue, DialogResult.OK, DialogResult.Cancel)
            Case "JK_Form_Wprowadz"
                CType(f, JK_Form_Wprowadz).TextBox.Text = Tekst
                f.DialogResult = If(Tekst Is Nothing, DialogResult.Cancel, DialogResult.OK)
        End Select
    End Sub

    Private Sub Zglos_Okno(sender As Object, e As EventArgs)
        Console.WriteLine("OKNO")
        CType(sender, Form).BeginInvoke(New Action(AddressOf CType(sender, Form).Close))
    End Sub

    ''' <summary>Runs the action on the thread of the forms and gives back what it throws.</summary>
    Public Sub NaUI(Akcja As Action)
        If Sterownik Is Nothing Then
            Dim Gotowy As New ManualResetEvent(False)
            Dim Watek As New Thread(
                Sub()
                    Sterownik = New Control
                    Sterownik.CreateControl()
                    ' The runner's own arguments are not the program's command line.
                    Dim Aplikacja = GetType(Form_Zebra).Assembly.GetType("TORVITRO.My.MyProject").GetProperty("Application", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
                    GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Aplikacja, New ObjectModel.ReadOnlyCollection(Of String)({}))
                    Odpowiadaj()
                    Gotowy.Set()
                    Application.Run()
                End Sub) With {.IsBackground = True}
            Watek.SetApartmentState(ApartmentState.STA)
            Watek.Start()
            Gotowy.WaitOne()
        End If
        Sterownik.Invoke(Akcja)
    End Sub

    ''' <summary>A new Form_Zebra, shown: its Load logs in and lists the documents.</summary>
    Public Function Otworz() As Form_Zebra
        Dim Okno As Form_Zebra = Nothing
        NaUI(Sub()
                 Okno = New Form_Zebra
                 Okno.Show()
             End Sub)
        Return Okno
    End Function

    Public Function K(Of T As Control)(Okno As Form, Nazwa As String) As T
        Return CType(Okno.Controls.Find(Nazwa, True)(0), T)
    End Function

    Public Sub Zamknij(Okno As Form)
        NaUI(Sub() Okno.Dispose())
    End Sub

    ''' <summary>The values of a grid's column, row by row.</summary>
    Public Function Kolumna(DGV As DataGridView, Nazwa As String) As List(Of String)
        Return DGV.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells(Nazwa).Value & "")).ToList()
    End Function

End Module
