Imports JK_Bibliotekax_4

''' <summary>
''' xUnit builds a new instance for every test, so the constructor's fresh settings, empty answers
''' and template come before each one; each test drives Form_Zebra on the UI thread and then reads
''' back what reached the printer file.
''' </summary>
Public Class Testy_Drukowanie

    Private Const Wzor As String = "knt=@@knt@@|@@knt_n@@|nr=@@nr_dok@@|d=@@d_dok@@|e128d=@@EAN128_DOK@@" & vbCrLf &
        "od=@@od@@|@@od2@@|@@od3@@|@@od4@@|@@od10@@" & vbCrLf &
        "n=@@n@@|@@n2@@|@@n3@@|k=@@k@@|kat=@@kat@@|ean=1234567890128|e128=@@EAN128_ELEM@@|e39=9876543210" & vbCrLf &
        "cb=@@cb@@@@gb@@|cn=@@cn@@@@gn@@|cd=@@cd@@@@gd@@|cbc=@@cbc@@|cnc=@@cnc@@|cdc=@@cdc@@|kn=@@kn@@|kc=@@kc@@" & vbCrLf &
        "jm=@@de_jm@@|@@twr_jm@@|@@jm_z@@|o=@@o@@|@@o2@@|@@o3@@" & vbCrLf &
        "e=@@E_ATR_KOLOR_ATR_E@@|@@E_ATR_DATA_WAZN_ATR_E@@|@@E_ATR_NIC_ATR_E@@|t=@@T_ATR_KOLOR_ATR_T@@|@@T_ATR_DATA_WAZN_ATR_T@@|@@T_ATR_NIC_ATR_T@@" & vbCrLf &
        "jpk=@@JPK_V7@@|sww=@@sww@@|sql=@@sql1@@@@sql2@@@@sql3@@@@sql4@@@@sql5@@|w=@@WARTOSC@@"

    ''' <summary>
    ''' Ustawienia copies the default template under the name TORVITRO.txt, and the next line
    ''' overwrites it with Wzor.
    ''' </summary>
    Public Sub New()
        Ustawienia()
        IO.File.WriteAllText(Katalog & "/etykiety/Firma/TORVITRO.txt", Wzor)
    End Sub

    Private Function Wydruk(Optional Plik As String = Nothing) As String
        ' A missing file gives "", which the tests read as "nothing was printed"; the default path
        ' is the printer file that Ustawienia sets.
        Plik = If(Plik, Drukarka)
        Return If(IO.File.Exists(Plik), IO.File.ReadAllText(Plik, Text.Encoding.GetEncoding("windows-1252")), "")
    End Function

    ''' <summary>A new window with the document of the type chosen, its first row given the count.</summary>
    Private Function Okno_Dokumentu(Typ As String, Optional Ilosc As Integer = -1) As Form_Zebra
        Dim Okno = Otworz()
        NaUI(Sub()
                 K(Of RadioButton)(Okno, "RB_" & Typ).Checked = True
                 Okno.DGV_Dok.Rows(0).Selected = True
                 ' Ilosc -1 leaves the count that the program itself gave the first item row.
                 If Ilosc >= 0 Then Okno.DGV_Elem.Rows(0).Cells("DGV_Elem_Etykiet").Value = Ilosc
             End Sub)
        Return Okno
    End Function

    Private Sub Drukuj(Okno As Form_Zebra)
        ' Disposing right after the click means the next Okno_Dokumentu starts a new Form_Zebra,
        ' whose Load logs in and lists the documents again.
        NaUI(Sub() Okno.Button_Drukuj.PerformClick())
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Etykieta_Pozycji_Dokumentu_Demo_Pierwszy_Wiersz_Jedna_Kopia()
        Drukuj(Okno_Dokumentu("PZ"))
        Assert.Empty(Komunikaty)
        ' The expected text shows the note split into 25-character parts over od to od4 with od10
        ' empty, and likewise for o. Prices have a dot in cb/cn/cd and a comma in cbc/cnc/cdc. On
        ' a document label only the E_ATR colour is filled.
        Assert.Equal("knt=KOWALSKI|Jan Kowalski|nr=PZ/1/2026|d=" & CStr(Today.AddDays(-1)) & "|e128d=PZ/1/2026" & vbCrLf &
            "od=Dostawa towaru do sklepu |przy ulicy Dlugiej, zamow|ienie telefoniczne z poni|edzialku|" & vbCrLf &
            "n= Mleko laciate UHT|2% karton (z dok.)|         |k=MLEKO1|kat=KAT-001|ean=5900000000011|e128=5900000000011|e39=5900000000011" & vbCrLf &
            "cb=4.99|cn=4.75|cd=4.99|cbc=4,99|cnc=4,75|cdc=4,99|kn=@@kn@@|kc=@@kc@@" & vbCrLf &
            "jm=szt|szt|opak 1 = 12 szt|o=Mleko pasteryzowane, po o|twarciu przechowywac w lo|dowce" & vbCrLf &
            "e=czerwony|||t=@@T_ATR_KOLOR_ATR_T@@|@@T_ATR_DATA_WAZN_ATR_T@@|@@T_ATR_NIC_ATR_T@@" & vbCrLf &
            "jpk=GTU_01|sww=@@sww@@|sql=12345|w=", Wydruk())
        ' With the source of @@EAN128_DOK@@ set to empty, e128d comes out empty; deleting the
        ' printer file first makes Wydruk read only this second print.
        JK_Rejestry.Rejestr_Zapisz("Pole podstawiane jako @@EAN128_DOK@@ (z dokumentu)", "")
        IO.File.Delete(Drukarka)
        Drukuj(Okno_Dokumentu("PZ"))
        Assert.Empty(Komunikaty)
        Assert.StartsWith("knt=KOWALSKI|Jan Kowalski|nr=PZ/1/2026|d=" & CStr(Today.AddDays(-1)) & "|e128d=" & vbCrLf & "od=", Wydruk())
    End Sub

    <Fact>
    Public Sub Etykieta_Z_Cennika_Z_Ogonkami_Dla_Drukarki()
        JK_Rejestry.Rejestr_Zapisz("Czy ogonki", "Tak")
        Dim Okno = Otworz()
        ' A document item whose id is the product's own: its unit is not the product's.
        Module_JK_Tabele.Tabela_WykonajPolecenie_ExecuteReader("INSERT INTO cdn.TraElem (TrE_TrEID, TrE_TwrId, TrE_Jm) VALUES (@p0, @p1, @p2)", False, 0, {1, 3, "kg"})
        NaUI(Sub()
                 K(Of RadioButton)(Okno, "RB_Cennik").Checked = True
                 ' In price-list mode the document fields and E_ATR stay unreplaced while T_ATR,
                 ' sww and the product's unit are filled. With a hand count of 2, the file still
                 ' holds one label text, as the last assert checks.
                 K(Of RadioButton)(Okno, "RB_Ilosc_Z_Reka").Checked = True
                 K(Of NumericUpDown)(Okno, "NumericUpDown_Domyslnie").Value = 2
                 K(Of TextBox)(Okno, "TextBox_SzukajElem").Text = "mleko1"
                 Okno.Button_Filtruj.PerformClick()
             End Sub)
        Drukuj(Okno)
        ' The row is removed before the asserts, so a failing assert does not leave it in the
        ' database for the other tests.
        Module_JK_Tabele.Tabela_WykonajPolecenie_ExecuteReader("DELETE FROM cdn.TraElem WHERE TrE_TrEID = @p0", False, 0, {1})
        ' With "Czy ogonki" set, the text read back as windows-1252 holds the byte 0x88 inside the
        ' name and the colour; l is that byte's text.
        Dim l = Text.Encoding.GetEncoding("windows-1252").GetString({&H88})
        Assert.Empty(Komunikaty)
        Assert.Contains("knt=@@knt@@|@@knt_n@@|nr=@@nr_dok@@", Wydruk())
        Assert.Contains("n= Mleko " & l & "aciate UHT|     2% karton|         |k=MLEKO1", Wydruk())
        Assert.Contains("jm=@@de_jm@@|szt|opak 1 = 12 szt|", Wydruk())
        Assert.Contains("e=@@E_ATR_KOLOR_ATR_E@@|@@E_ATR_DATA_WAZN_ATR_E@@|@@E_ATR_NIC_ATR_E@@|t=bia" & l & "y|2026-04-04|" & vbCrLf, Wydruk())
        Assert.Contains("jpk=GTU_01|sww=10.51|sql=12345|w=", Wydruk())
        Assert.Equal(1, Split(Wydruk(), "knt=").Length - 1)
    End Sub

    <Fact>
    Public Sub Kaucja_I_Wartosc_Wpisana_Lub_Anulowana()
        JK_Rejestry.Rejestr_Zapisz("Pytaj o wartość do wydruku wprowadzoną z ręki przed wydrukiem <T/N>", "T")
        ' Tekst answers the text dialog: PROMOCJA goes into @@WARTOSC@@, while Nothing cancels the
        ' dialog and the label is still printed, with w empty.
        Tekst = "PROMOCJA"
        Drukuj(Okno_Dokumentu("WZ"))
        Assert.Contains("k=WODA05", Wydruk())
        ' The first WZ item carries a deposit, so kn and kc are filled here, unlike on the PZ
        ' item.
        Assert.Contains("cb=2.00|cn=1.63|cd=1.63|cbc=2,00|cnc=1,63|cdc=1,63|kn=B.plastik|kc=0,50", Wydruk())
        Assert.EndsWith("|w=PROMOCJA", Wydruk())
        Tekst = Nothing
        Drukuj(Okno_Dokumentu("WZ"))
        Assert.EndsWith("|w=", Wydruk())
    End Sub

    <Fact>
    Public Sub Niezapisany_Plik_Etykiety_Konczy_Sie_Komunikatem()
        Dim Plik = IO.Path.Combine(IO.Path.GetTempPath(), "etykieta.txt")
        IO.File.Delete(Plik)
        ' A folder named like the label file in the temp folder makes writing that file fail. The
        ' test expects exactly one message naming the path and nothing at the printer.
        IO.Directory.CreateDirectory(Plik)
        ' Without an end to the tries the folder goes after 20 s, and the label is printed.
        Dim Zegar As New Threading.Timer(Sub() If IO.Directory.Exists(Plik) Then IO.Directory.Delete(Plik), Nothing, 20000, -1)
        Try
            Drukuj(Okno_Dokumentu("PZ"))
        Finally
            Zegar.Dispose()
            If IO.Directory.Exists(Plik) Then IO.Directory.Delete(Plik)
        End Try
        Assert.Equal(1, Komunikaty.Count)
        Assert.Contains(Plik, Komunikaty(0))
        Assert.Equal("", Wydruk())
    End Sub

    <Fact>
    Public Sub Ilosc_Pytana_Dla_Zaznaczonego_Wiersza_Bez_Ilosci()
        ' A checked row with count 0 makes the program ask for the number. With Liczba Nothing the
        ' dialog is cancelled and nothing is printed; with 5 it prints, and the file holds one
        ' label text.
        Dim Okno = Okno_Dokumentu("PZ", 0)
        NaUI(Sub() Okno.DGV_Elem.Rows(0).Cells("DGV_Elem_check").Value = True)
        Drukuj(Okno)
        Assert.Equal(1, Pytania_O_Liczbe)
        Assert.Equal("", Wydruk())
        Liczba = 5
        Okno = Okno_Dokumentu("PZ", 0)
        NaUI(Sub() Okno.DGV_Elem.Rows(0).Cells("DGV_Elem_check").Value = True)
        Drukuj(Okno)
        Assert.Equal(2, Pytania_O_Liczbe)
        Assert.Equal(1, Split(Wydruk(), "knt=").Length - 1)
        ' Without the check, a row with count 0 is not asked about, so the question count stays 2.
        Drukuj(Okno_Dokumentu("PZ", 0))
        Assert.Equal(2, Pytania_O_Liczbe)
        Assert.Equal(1, Split(Wydruk(), "knt=").Length - 1)
    End Sub

    <Fact>
    Public Sub Nazwa_Dzielona_Na_Linie_I_Za_Dlugi_Wyraz()
        JK_Rejestry.Rejestr_Zapisz("Ile znaków w lini", "8")
        ' With 8 characters a line, the name wraps at spaces into n, n2 and n3. With 4, a word
        ' longer than the line is cut at 4 characters, and no message is shown.
        Drukuj(Okno_Dokumentu("PZ"))
        Assert.Contains("n= Mleko|laciate| UHT 2%|", Wydruk())
        ' Deleting the file makes the next assert see only the second print.
        IO.File.Delete(Drukarka)
        JK_Rejestry.Rejestr_Zapisz("Ile znaków w lini", "4")
        Drukuj(Okno_Dokumentu("PZ"))
        Assert.Empty(Komunikaty)
        Assert.Contains("n=Mlek| o|laci|", Wydruk())
    End Sub

    <Fact>
    Public Sub Bez_Wzoru_Nic_Nie_Drukuje()
        Dim Okno = Okno_Dokumentu("PZ")
        ' With no template chosen, the run stops with one message and prints nothing; JK_Komunikat
        ' has turned the message's "|" marks into the line breaks expected here.
        NaUI(Sub() K(Of ComboBox)(Okno, "ComboBox_Etykieta").SelectedIndex = -1)
        Drukuj(Okno)
        Assert.Equal({"Brak wzoru etykiety!" & vbCrLf & vbCrLf & "Przerywam drukowanie!"}, Komunikaty)
        Assert.Equal("", Wydruk())
    End Sub

    <Fact>
    Public Sub Pinezka_Drukuje_Jedyne_Trafienie_Od_Razu()
        Dim Okno = Okno_Dokumentu("PZ")
        NaUI(Sub()
                 ' With CheckBox1 and a hand count set, a filter with a single hit prints at once
                 ' inside the same UI call and empties the search box. The asserts run on the UI
                 ' thread, and NaUI passes their failures back through Invoke.
                 K(Of CheckBox)(Okno, "CheckBox1").Checked = True
                 K(Of RadioButton)(Okno, "RB_Ilosc_Z_Reka").Checked = True
                 K(Of NumericUpDown)(Okno, "NumericUpDown_Domyslnie").Value = 1
                 Assert.Equal("", Wydruk())
                 K(Of TextBox)(Okno, "TextBox_SzukajElem").Text = "piwo"
                 Okno.Button_Filtruj.PerformClick()
                 Assert.Contains("k=PIWO", Wydruk())
                 Assert.Contains("kn=B.szk" & "lo|kc=0,50", Wydruk())
                 Assert.Equal("", K(Of TextBox)(Okno, "TextBox_SzukajElem").Text)
             End Sub)
        Zamknij(Okno)
    End Sub

    ''' <summary>The program in a process of its own: this assembly's Main with the arguments.</summary>
    Public Shared Function Program(Argumenty As String, Optional Drukarka_Typ As String = "ZEBRA", Optional Operator_Haslo As String = "") As String
        ' The child runs this test assembly under mono. Its Main in Pomocnik takes a fresh
        ' registry and folder, the printer type from DRUKARKA and an "operator/password" login
        ' from OPERATOR, then calls the program's own entry point.
        Dim Proces As New Process With {.StartInfo = New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TORVITRO.Testy.exe") & """ " & Argumenty) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}}
        Proces.StartInfo.EnvironmentVariables("DRUKARKA") = Drukarka_Typ
        Proces.StartInfo.EnvironmentVariables("OPERATOR") = Operator_Haslo
        Proces.Start()
        ' After 60 s the process is killed and the test fails instead of hanging; the output is
        ' read only once the process has ended.
        Dim Zakonczony As Boolean = Proces.WaitForExit(60000)
        If Not Zakonczony Then Proces.Kill()
        Assert.True(Zakonczony)
        Return Proces.StandardOutput.ReadToEnd()
    End Function

    <Fact>
    Public Sub Wiersz_Polecen_Drukuje_Dokument_I_Konczy()
        ' The arguments are company, template and document id. No "OKNO" means the window never
        ' stayed open for use: the document was printed and the program ended. The child started
        ' without Wzor, so the Zebra text starting ^XA is not the test's template.
        Dim Wyjscie = Program("Firma TORVITRO.txt 4")
        Assert.DoesNotContain("OKNO", Wyjscie)
        Assert.StartsWith("^XA", Wydruk())
        Assert.Contains("^FDWoda mineralna 0,5l^FS", Wydruk())
        Assert.Contains("^FD2.00 PLN^FS", Wydruk())
        ' An unknown id gives its message, and then the window stays open for use, which
        ' Zglos_Okno reports as OKNO; two separate runs check the two outputs.
        Assert.Contains("Brak dokumentu o ID = 999", Program("Firma TORVITRO.txt 999"))
        Assert.Contains("OKNO", Program("Firma TORVITRO.txt 999"))
        ' Two arguments instead of three are refused with a message.
        Assert.Contains("Błędna ilość parametrów wejściowych!", Program("Firma 1"))
    End Sub

    <Fact>
    Public Sub Godex_Dostaje_Swoj_Wzor_I_Etykiete_W_UTF8()
        Dim Plik = IO.Path.Combine(IO.Path.GetTempPath(), "godex_127.0.0.1")
        IO.File.Delete(Plik)
        Program("Firma JK_GODEX.ezpx 1", "GODEX")
        Assert.True(IO.File.Exists(Katalog & "/etykiety/Firma/JK_GODEX.ezpx"))
        Dim Etykieta = IO.File.ReadAllText(Plik, Text.Encoding.UTF8)
        Assert.StartsWith("<?xml", Etykieta)
        Assert.Contains("> Mleko laciate UHT</Text>", Etykieta)
        Assert.Contains(">5900000000011</Barcode>", Etykieta)
        Assert.Equal("", Wydruk())
    End Sub

End Class
