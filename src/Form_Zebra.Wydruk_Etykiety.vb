Imports System.Drawing.Printing
Imports System.IO
Imports JK_Bibliotekax_4.Module_Form_Status
Imports JK_Bibliotekax_4.JK_Drukuj

Partial Public Class Form_Zebra
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Printing comes first, then the document grid is reloaded, which also empties the element
    ''' grid, and then the element grid is refreshed.
    ''' </summary>
    Private Sub Button_Drukuj_Click(sender As System.Object, e As EventArgs) Handles Button_Drukuj.Click
        Drukuj()
        Odswiez_DGV_Dok()
        Odswiez_DGV_Elem()
        TSL_Status.Text = ""
    End Sub
    ''' <summary>
    ''' Writes the label text to a fixed file in the temp folder, then sends that file to the
    ''' printer _Ile_Razy times.
    ''' </summary>
    Private Sub Wydruk_Etykiety(_etykieta As String, _Ile_Razy As Integer)
        Dim pom_Sciezka_Temp As String = System.IO.Path.GetTempPath
        Dim pom_Zapisano As Boolean = False
        Dim pom_Proby As Integer = 0
        ' An exception while creating or writing the file is swallowed and the write is tried
        ' again after 100 ms; the 50th failure goes on to the caller, which shows it.
        Do Until pom_Zapisano = True
            Try
                Dim fsEtykieta As FileStream
                Dim buforEtykieta As Byte()
                ' GODEX labels are saved as UTF-8 in a .ezpx file; every other printer gets a
                ' windows-1252 .txt file, which holds only characters of that code page.
                If _Drukarka = "GODEX" Then
                    'zapis danych etykiety do pliku *.ezpx
                    fsEtykieta = File.Create(pom_Sciezka_Temp & "etykieta.ezpx")
                    buforEtykieta = System.Text.Encoding.GetEncoding("utf-8").GetBytes(_etykieta)
                Else
                    'zapis danych etykiety do pliku *.txt
                    fsEtykieta = File.Create(pom_Sciezka_Temp & "etykieta.txt")
                    buforEtykieta = System.Text.Encoding.GetEncoding("windows-1252").GetBytes(_etykieta)
                End If

                fsEtykieta.Write(buforEtykieta, 0, buforEtykieta.Length)
                fsEtykieta.Close()
                pom_Zapisano = True
            Catch ex As Exception When pom_Proby < 49
                pom_Proby += 1
                Threading.Thread.Sleep(100)
            End Try
        Loop

        ' A failure while sending goes only to the status log and is not rethrown, unlike the 50th
        ' failed write above.
        Try
            Dim procInfo As ProcessStartInfo
            If _Drukarka = "GODEX" Then
                ' For GODEX, pom_sciezka_zebra is run as a program with -f and the file path, plus
                ' -i and the address when _Drukarka_Godex_Adres is not blank.
                procInfo = New ProcessStartInfo(pom_sciezka_zebra, " -f """ & pom_Sciezka_Temp & "etykieta.ezpx"" " & IIf(_Drukarka_Godex_Adres.Trim <> "", " -i " & _Drukarka_Godex_Adres, ""))
            Else
                ' For other printers, cmd appends the file's contents with type and >> to the
                ' target named by pom_sciezka_zebra.
                procInfo = New ProcessStartInfo("cmd", "/c   type """ & pom_Sciezka_Temp & "etykieta.txt"" >> " & pom_sciezka_zebra)
            End If

            ' Redirecting output needs UseShellExecute set to False, and CreateNoWindow hides the
            ' console.
            procInfo.RedirectStandardOutput = True
            procInfo.UseShellExecute = False
            procInfo.CreateNoWindow = True

            Dim Proc As New Process()
            Proc.StartInfo = procInfo

            ' The same Process object is started once per copy, with a pause of pom_czekaj
            ' milliseconds after each start.
            For i = 1 To _Ile_Razy
                'wydrukuje etykietę
                Proc.Start()
                Try
                    ' Sleep throws on a negative value other than -1; that exception is swallowed,
                    ' so the copy is sent without a pause.
                    Threading.Thread.Sleep(pom_czekaj)
                Catch ex As Exception
                End Try
            Next
            ' Reads the output of the last started process to its end before the object is
            ' disposed.
            Proc.StandardOutput.ReadToEnd()
            Proc.Dispose()
        Catch ex As Exception
            Form_Status_Dodaj_Opis_Debug("#CBłąd! (Wydruk_Etykiety) => " & ex.Message, False, "", False)
        End Try


    End Sub
    ''' <summary>
    ''' Returns the text up to and including its last space, so "ab cd ef" gives "ab cd ". Text with
    ''' no space gives "", because InStrRev returns 0.
    ''' </summary>
    Private Function oddaj_spacje(_tekst As String) As String
        oddaj_spacje = Mid(_tekst, 1, InStrRev(_tekst, " "))
    End Function

    ''' <summary>
    ''' A database value as label text, "" for Nothing or DBNull. A whole template passes through it
    ''' too, so the text is left unchanged.
    ''' </summary>
    Private Function Drukarka_Kodowanie(_wartosc As Object) As String
        If IsNothing(_wartosc) OrElse IsDBNull(_wartosc) Then Return ""
        Return _wartosc.ToString
    End Function

    ''' <summary>
    ''' Each Polish letter becomes the character whose windows-1252 byte, the encoding the label file
    ''' is written in, is the letter's code in the printer's DOS code page 852.
    ''' </summary>
    Private Function zmiana_kodowania_win_dos(_tekst As String) As String
        Return zmiana_kodowania(_tekst, System.Text.Encoding.GetEncoding("windows-1252").GetString(New Byte() {&HA5, &H86, &HA9, &H88, &HE4, &HA2, &H98, &HAB, &HBE, &HA4, &H8F, &HA8, &H9D, &HE3, &HE0, &H97, &H8D, &HBD}))
    End Function

    Private Function zmiana_kodowania_bez_ogonkow(_tekst As String) As String
        Return zmiana_kodowania(_tekst, "acelnoszzACELNOSZZ")
    End Function

    ''' <summary>
    ''' Replaces the i-th Polish letter with the i-th character of _litery. Through
    ''' zmiana_kodowania_bez_ogonkow, "Łódź" becomes "Lodz". A _litery longer than the 18 letters
    ''' would index past them and throw.
    ''' </summary>
    Private Function zmiana_kodowania(_tekst As String, _litery As String) As String
        For i = 0 To _litery.Length - 1
            _tekst = _tekst.Replace("ąćęłńóśźżĄĆĘŁŃÓŚŹŻ"(i), _litery(i))
        Next
        Return _tekst
    End Function

    Private Sub Odswiez_DGV_Dok()
        ' Does nothing while _Load is True.
        If _Load Then Exit Sub
        ' A pom_typ_dok of zero or below leaves the document grid empty.
        If pom_typ_dok > 0 Then

            ' Both registry bounds must hold: the fixed lower date and getdate() minus N days. In
            ' SQL Server, a setting of 30 keeps only the last 30 days.
            Dim pom_Filtr As String = "trn_TypDokumentu=" & pom_typ_dok & " and trn_datadok >= '" & JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Pokazuj dokumenty z datą większą od", False).ToString.Trim & "' and trn_datadok >= getdate() - " & JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Pokazuj dokumenty z datą od dzisiaj minus ilość dni", False).ToString.Trim
            Dim pom_Filtr_rejestry As String = JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Dodatkowy filtr dokumentów", False).ToString.Trim
            ' The extra registry filter is wrapped in parentheses, so any OR inside it stays
            ' grouped against the surrounding ANDs.
            If pom_Filtr_rejestry <> "" Then pom_Filtr = pom_Filtr & " and ( " & pom_Filtr_rejestry & " ) "

            If TextBox_Szukaj.Text.Trim <> "" Then
                ' Quotes in the search text are doubled. It matches either the full number or the
                ' date formatted with style 120, so a partial date typed in that form also
                ' matches.
                pom_Filtr = pom_Filtr & " and ((trn_numerpelny like '%" & TextBox_Szukaj.Text.Trim.Replace("'", "''") & "%') or (CONVERT(nvarchar(50), TrN_DataDok, 120) like '%" & TextBox_Szukaj.Text.Trim.Replace("'", "''") & "%'))"
            End If


            ' The element rows belong to the previously selected document, so they are cleared
            ' before the documents reload.
            DGV_Elem.DataSource = Nothing
            DGV_Elem.ClearSelection()

            _EAN128_dodatkowy_DOK = JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Pole podstawiane jako @@EAN128_DOK@@ (z dokumentu)", False).ToString.Trim
            ' When the registry gives an expression, it is selected first under the alias
            ' _EAN128_dodatkowy_DOK.
            DGV_Dok.DataSource = JK_Bibliotekax_4.Module_JK_Tabele.Tabela_Select(IIf(_EAN128_dodatkowy_DOK.Trim <> "", _EAN128_dodatkowy_DOK & " as _EAN128_dodatkowy_DOK, ", "") & "trn_trnid, trn_numerpelny, TrN_DataDok", "cdn.tranag", pom_Filtr, "", False, 0)
            DGV_Dok.ClearSelection()

            'DGV_Dok_Sortowanie
            If JK_Bibliotekax_4.JK_Rejestry.Rejestr_Czy_jest("Sortowanie_kolumna", False) Then
                Dim pomSortCol As DataGridViewColumn = DGV_Dok.Columns(JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Sortowanie_kolumna", False))
                ' The sort is descending only when Sortowanie_kolumna1 reads "Descending"; any
                ' other value sorts ascending.
                DGV_Dok.Sort(pomSortCol, IIf(JK_Bibliotekax_4.JK_Rejestry.Rejestr_Odczytaj("Sortowanie_kolumna1", False) = "Descending", System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
            End If

            'kolumny - szer !
            For Each col As DataGridViewColumn In DGV_Dok.Columns
                Try
                    ' Widths are stored per column under a name that gains "RB_Cennik_" while
                    ' RB_Cennik is checked. The value is comma-separated, and its third field is
                    ' the width.
                    Dim pomS As String = JK_Bibliotekax_4.JK_Rejestry.Rejestr_OdczytajPath("Ustawienia okien", "DGV_Dok_" & IIf(RB_Cennik.Checked, "RB_Cennik_", "") & col.Name, False)
                    If pomS Is Nothing Then pomS = ""
                    If pomS.Trim <> "" Then
                        pomS = pomS.Split(",")(2)
                        col.Width = pomS
                    End If
                Catch ex As Exception
                    ' A missing field or a width that is not a number lands here, and that column
                    ' keeps its current width.
                    JK_Bibliotekax_4.Module_JK_Funkcje.oo()
                End Try
            Next
        Else
            DGV_Dok.DataSource = Nothing
            DGV_Dok.ClearSelection()
        End If

    End Sub

End Class
