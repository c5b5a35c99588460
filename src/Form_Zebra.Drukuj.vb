' Fills a printer label template with document and item data, then sends one filled copy per
' selected grid row to Wydruk_Etykiety. The template file is read once, and its document-level
' placeholders are filled once when RB_Cennik is unchecked. Each item row then starts from that
' shared text and gets its own name lines, codes, prices, units, attributes, descriptions and
' configured SQL values. The RB_Cennik radio button decides whether grid IDs are read as product
' IDs or as document item IDs, and so which tables the attributes come from. Behaviour is driven
' by registry settings read through Rejestr_Odczytaj and by the form fields _Drukarka,
' _Czy_Wersja_Demo, licznik and _EAN128_dodatkowy_DOK.
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.Module_Komunikat

Partial Public Class Form_Zebra
    Inherits JK_Bibliotekax_4.Form_Pusta

    ''' <summary>
    ''' Works in a fixed order: settings, then template, then header fields, then one pass over
    ''' DGV_Elem. Inside each row, name wrapping and price splitting come before the database
    ''' lookups, and the encoding conversion comes before the count and free-text prompts.
    ''' </summary>
    Private Sub Drukuj()
        ' Three per-run settings, upper-cased where compared later. PYT_Ilosc "D" makes the count
        ' dialog default to the document quantity. czy_pytac "T" asks for @@WARTOSC@@ text on
        ' every printed row. A blank JMZ_Etykiety leaves @@jm_z@@ empty.
        Dim PYT_Ilosc As String = Rejestr_Odczytaj("Przy pytaniu o ilość podstawiać ilość 1 czy z dokumentu <1/D>", False).ToString.Trim.ToUpper
        Dim czy_pytac As String = Rejestr_Odczytaj("Pytaj o wartość do wydruku wprowadzoną z ręki przed wydrukiem <T/N>", False).ToString.Trim.ToUpper
        Dim JMZ_Etykiety As String = Rejestr_Odczytaj("Symbol jednostki zamiennej do wydruku na etykietach - puste pomijaj", False).ToString.Trim

        ' Without a selected template nothing else runs, so the status label is not shown and
        ' nothing is printed.
        If ComboBox_Etykieta.SelectedIndex = -1 Then
            JK_Komunikat(_Tlo.Blad, _Ikona.Blad, "Błąd", "Brak wzoru etykiety!||Przerywam drukowanie!", "", _Button_Ikona.OK, "", _Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", _Button_Ikona.Brak, Nothing)
        Else

            TSL_Status.Visible = True
            TSL_Status.Text = "Drukowanie..."

            ' The template is decoded as windows-1252 unless _Drukarka holds the one value that
            ' switches it to UTF-8. The same encoding is used for the whole file.
            Dim kodowanie As System.Text.Encoding = System.Text.Encoding.GetEncoding("windows-1252")
            If _Drukarka = "GODEX" Then kodowanie = System.Text.Encoding.GetEncoding("UTF-8")

            ' The path joins the label folder setting, the __OPT_Baza subfolder and the template
            ' file name from ComboBox_Etykieta. The template is read whole into NOWA_Etykieta and
            ' later copied into Tekst for each item.
            Dim sr As New System.IO.StreamReader(Rejestr_Odczytaj("Ścieżka do etykiet", False).ToString() & If(InStrRev(Rejestr_Odczytaj("Ścieżka do etykiet", False).ToString(), "\") = 1, "", "\") & __OPT_Baza & "\" & ComboBox_Etykieta.Text, kodowanie)
            Dim NOWA_Etykieta As String = sr.ReadToEnd()
            sr.Close()

            Dim Tekst As String

            oo()

            'cena całe
            Dim ile_miejsc_cena_ZAOKR As Integer = 2
            ' If reading or converting the setting fails, the exception is swallowed and prices
            ' round to the default of 2 decimals.
            Try
                ile_miejsc_cena_ZAOKR = Rejestr_Odczytaj("Do ilu miejsc po przecinku zaokrąglać ceny całe", False)
            Catch ex As Exception

            End Try

            ' Line width used to cut both the document description (@@od..@@) and each item
            ' description (@@o..@@) into fixed-size chunks.
            Dim ile_znakow_w_linii_opisu As Integer = Rejestr_Odczytaj("Ile znaków w lini opisu", False)
            ' Document mode only. The header is read from the row selected in DGV_Dok, so a
            ' selected row and a matching header record must exist. These reads sit outside the
            ' per-item Try, so a failure here is not caught inside this method.
            If RB_Cennik.Checked = False Then
                _EAN128_dodatkowy_DOK = Rejestr_Odczytaj("Pole podstawiane jako @@EAN128_DOK@@ (z dokumentu)", False).ToString.Trim

                ' The optional column from the settings is aliased as _EAN128_dodatkowy_DOK so
                ' that @@EAN128_DOK@@ can read it. Without it, @@EAN128_DOK@@ is emptied.
                Dim TBL_DOK As DataTable = Tabela_Select(IIf(_EAN128_dodatkowy_DOK.Trim <> "", _EAN128_dodatkowy_DOK & " as _EAN128_dodatkowy_DOK, ", "") & "Knt_Kod, Knt_Nip, Knt_Nazwa1, TrN_DataDok, TrN_NumerPelny, TrN_Opis", "CDN.TraNag INNER JOIN CDN.Kontrahenci ON CDN.TraNag.TrN_OdbID = CDN.Kontrahenci.Knt_KntId", "trn_trnid=" & DGV_Dok.SelectedRows(0).Cells("DGV_DokumentID").Value, "", False, 0)

                ' Concatenating with "" turns a DBNull column into an empty string before
                ' Drukarka_Kodowanie. The document date goes in through the default date-to-string
                ' conversion.
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@knt@@", Drukarka_Kodowanie(TBL_DOK.Rows(0).Item("Knt_Kod") & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@knt_n@@", Drukarka_Kodowanie(TBL_DOK.Rows(0).Item("Knt_Nazwa1") & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@nr_dok@@", Drukarka_Kodowanie(TBL_DOK.Rows(0).Item("TrN_NumerPelny") & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@d_dok@@", Drukarka_Kodowanie(TBL_DOK.Rows(0).Item("TrN_DataDok") & "") & "")

                ' When no extra column is configured the placeholder is replaced by an empty
                ' string, and the alias column is never read.
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@EAN128_DOK@@", Drukarka_Kodowanie(If(_EAN128_dodatkowy_DOK <> "", TBL_DOK.Rows(0).Item("_EAN128_dodatkowy_DOK"), "") & ""))

                ' The ten header description lines map to @@od@@, @@od2@@ … @@od10@@, so ON0 fills
                ' @@od@@ and ON9 fills @@od10@@.
                Dim ON0, ON1, ON2, ON3, ON4, ON5, ON6, ON7, ON8, ON9 As String

                ON0 = ""
                ON1 = ""
                ON2 = ""
                ON3 = ""
                ON4 = ""
                ON5 = ""
                ON6 = ""
                ON7 = ""
                ON8 = ""
                ON9 = ""

                Dim Opis_Nag As String = TBL_DOK.Rows(0).Item("TrN_Opis").ToString & ""

                ' Each step takes the next chunk and drops it from Opis_Nag. With a width of 20
                ' and a 45-character description, ON0 gets characters 1–20, ON1 gets 21–40, ON2
                ' gets 41–45 and ON3–ON9 are empty. Text beyond ten chunks is not printed.
                ON0 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON1 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON2 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON3 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON4 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON5 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON6 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON7 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON8 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)
                Opis_Nag = Mid(Opis_Nag, ile_znakow_w_linii_opisu + 1)
                ON9 = Mid(Opis_Nag, 1, ile_znakow_w_linii_opisu)

                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od@@", Drukarka_Kodowanie(ON0 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od2@@", Drukarka_Kodowanie(ON1 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od3@@", Drukarka_Kodowanie(ON2 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od4@@", Drukarka_Kodowanie(ON3 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od5@@", Drukarka_Kodowanie(ON4 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od6@@", Drukarka_Kodowanie(ON5 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od7@@", Drukarka_Kodowanie(ON6 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od8@@", Drukarka_Kodowanie(ON7 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od9@@", Drukarka_Kodowanie(ON8 & "") & "")
                NOWA_Etykieta = Replace(NOWA_Etykieta, "@@od10@@", Drukarka_Kodowanie(ON9 & "") & "")

            End If

            ' Width of each of the three name lines @@n@@, @@n2@@ and @@n3@@, and the limit for a
            ' single word.
            Dim ile_znakow_w_linii As Integer = Rejestr_Odczytaj("Ile znaków w lini", False)
            ' Up to five SQL texts from settings. A blank one is skipped, so its @@sqlN@@
            ' placeholder is left in the label.
            Dim zapytanie_sql1 As String = Rejestr_Odczytaj("Zapytanie SQL 1 (@@sql1@@)", False).ToString.Trim
            Dim zapytanie_sql2 As String = Rejestr_Odczytaj("Zapytanie SQL 2 (@@sql2@@)", False).ToString.Trim
            Dim zapytanie_sql3 As String = Rejestr_Odczytaj("Zapytanie SQL 3 (@@sql3@@)", False).ToString.Trim
            Dim zapytanie_sql4 As String = Rejestr_Odczytaj("Zapytanie SQL 4 (@@sql4@@)", False).ToString.Trim
            Dim zapytanie_sql5 As String = Rejestr_Odczytaj("Zapytanie SQL 5 (@@sql5@@)", False).ToString.Trim


            ' licznik is a form-level counter raised once per grid row, including rows that are
            ' not printed. In demo mode only a row reached while it is at most 1 is processed.
            For Each R_ELEM As DataGridViewRow In DGV_Elem.Rows()
                licznik = licznik + 1
                If _Czy_Wersja_Demo = False Or licznik <= 1 Then
                    ' Each row restarts from the template with the header already filled. Per-item
                    ' replacements therefore never carry over to the next row.
                    Tekst = NOWA_Etykieta

                    Try

                        ' A row prints when its label count is nonzero or its check box is ticked.
                        ' A non-numeric count throws, and the Catch below reports it and moves on
                        ' to the next row.
                        If (CInt(R_ELEM.Cells("DGV_Elem_Etykiet").Value) <> 0) Or (R_ELEM.Cells("DGV_Elem_Check").Value = True) Then


                            'podział nazwy 
                            Dim Nazwa_Orginal As String
                            Nazwa_Orginal = R_ELEM.Cells("DGV_Elem_Nazwa").Value.ToString

                            ' Line breaks are removed so that the name wraps only at spaces into
                            ' the three label lines.
                            Nazwa_Orginal = Nazwa_Orginal.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")
                            Dim ON1_n1, ON1_n2, ON1_n3 As String
                            ON1_n1 = ""
                            ON1_n2 = ""
                            ON1_n3 = ""

                            Dim flaga_slowka_1 As Boolean = False
                            Dim flaga_slowka_2 As Boolean = False
                            Dim flaga_slowka_3 As Boolean = False

                            Dim blad_slowko As Boolean = False
                            ' A name that fits one line goes whole into @@n@@, and the second and
                            ' third lines stay empty.
                            If Nazwa_Orginal.Length <= ile_znakow_w_linii Then
                                ON1_n1 = Nazwa_Orginal
                                ON1_n2 = ""
                                ON1_n3 = ""
                            Else
                                ' Any word still longer than the line width after
                                ' Podziel_Dlugie_Wyrazy stops the wrapping. The message is shown,
                                ' the loop exits, and all three name lines stay empty and are not
                                ' padded.
                                Nazwa_Orginal = Podziel_Dlugie_Wyrazy(Nazwa_Orginal, ile_znakow_w_linii)

                                Dim slowka As String() = Nazwa_Orginal.Split(New Char() {" "c})
                                For Each wyraz As String In slowka
                                    If wyraz.Length > ile_znakow_w_linii Then

                                        ' The split form of the word is used only in the message
                                        ' text. slowka itself is not changed.
                                        wyraz = Mid(wyraz, 1, ile_znakow_w_linii) & " " & Mid(wyraz, ile_znakow_w_linii + 1)
                                        blad_slowko = True
                                        JK_Komunikat(_Tlo.Blad, _Ikona.Blad, "Błąd", "W towarze " & R_ELEM.Cells("DGV_Elem_Kod").Value.ToString & " wyraz (" & wyraz & ") jest dłuższy niż dopuszczalne " & ile_znakow_w_linii & " znaków.|| Podziel wyraz w cenniku i podmień pozycję w dokumencie.||Etykieta nie będzie wydrukowana!", "", _Button_Ikona.OK, "", _Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", _Button_Ikona.Brak, Nothing)
                                        Exit For

                                    End If
                                Next

                                If blad_slowko = False Then

                                    Dim i As Integer = 0
                                    Dim j As Integer = 0

                                    For i = 0 To slowka.Length - 1
                                        If flaga_slowka_1 = False And (ON1_n1 + ((IIf(ON1_n1.Trim <> "", " ", "")) & slowka(i))).ToString().Trim().Length <= ile_znakow_w_linii Then
                                            ON1_n1 += (IIf(ON1_n1.Trim <> "", " ", "")) & slowka(i)
                                        Else
                                            flaga_slowka_1 = True
                                            Exit For
                                        End If
                                    Next

                                    ' j carries the index of the first word not yet placed. If the
                                    ' previous loop placed every word, i already equals
                                    ' slowka.Length, so the next loops do not run.
                                    j = i
                                    For i = j To slowka.Length - 1
                                        If flaga_slowka_2 = False And (ON1_n2 + ((IIf(ON1_n2.Trim <> "", " ", "")) & slowka(i))).ToString().Trim().Length <= ile_znakow_w_linii Then
                                            ON1_n2 += (IIf(ON1_n2.Trim <> "", " ", "")) & slowka(i)
                                        Else
                                            flaga_slowka_2 = True
                                            Exit For
                                        End If
                                    Next

                                    j = i
                                    For i = j To slowka.Length - 1
                                        If flaga_slowka_3 = False And (ON1_n3 + ((IIf(ON1_n3.Trim <> "", " ", "")) & slowka(i))).ToString().Trim().Length <= ile_znakow_w_linii Then
                                            ON1_n3 += (IIf(ON1_n3.Trim <> "", " ", "")) & slowka(i)
                                        Else
                                            flaga_slowka_3 = True
                                            Exit For
                                        End If
                                    Next


                                End If

                            End If


                            ' Centring pads only on the left, by half the free space using integer
                            ' division. With width 10, "IJKLMNO" (7 characters) gets Space(3 \ 2)
                            ' = 1 leading space, and an empty line becomes 5 spaces.
                            If blad_slowko = False Then
                                If (ON1_n1.Length < ile_znakow_w_linii) Then
                                    ON1_n1 = Space((ile_znakow_w_linii - ON1_n1.Length) \ 2) & ON1_n1
                                End If

                                If (ON1_n2.Length < ile_znakow_w_linii) Then
                                    ON1_n2 = Space((ile_znakow_w_linii - ON1_n2.Length) \ 2) & ON1_n2
                                End If

                                If (ON1_n3.Length < ile_znakow_w_linii) Then
                                    ON1_n3 = Space((ile_znakow_w_linii - ON1_n3.Length) \ 2) & ON1_n3
                                End If
                            End If


                            Tekst = Replace(Tekst, "@@kat@@", Drukarka_Kodowanie(R_ELEM.Cells("DGV_Elem_Kat").Value.ToString & "") & "")
                            Tekst = Replace(Tekst, "@@k@@", Drukarka_Kodowanie(R_ELEM.Cells("DGV_Elem_Kod").Value.ToString & "") & "")
                            Tekst = Replace(Tekst, "@@n@@", Drukarka_Kodowanie(ON1_n1 & "") & "")

                            Tekst = Replace(Tekst, "@@n2@@", Drukarka_Kodowanie(ON1_n2 & "") & "")
                            Tekst = Replace(Tekst, "@@n3@@", Drukarka_Kodowanie(ON1_n3 & "") & "")

                            ' The template marks barcode positions with the literal sample digits
                            ' "1234567890128" and "9876543210". Those exact strings are swapped
                            ' for the item's EAN and EAN39 values.
                            Tekst = Replace(Tekst, "1234567890128", Drukarka_Kodowanie(R_ELEM.Cells("DGV_Elem_EAN").Value.ToString & "") & "")
                            Tekst = Replace(Tekst, "@@EAN128_ELEM@@", Drukarka_Kodowanie(R_ELEM.Cells("DGV_Elem_EAN128").Value.ToString & ""))
                            Tekst = Replace(Tekst, "9876543210", Drukarka_Kodowanie(R_ELEM.Cells("DGV_Elem_EAN39").Value.ToString & "") & "")

                            ' The price is split into a whole part followed by "." and a two-digit
                            ' fractional part, both truncated. For a gross price of 7.5, @@cb@@
                            ' becomes "7." and @@gb@@ becomes "50".
                            Tekst = Replace(Tekst, "@@cb@@", "" & Math.Truncate(R_ELEM.Cells("DGV_Elem_CBrutto").Value) & ".")
                            Tekst = Replace(Tekst, "@@gb@@", Format(Math.Truncate((R_ELEM.Cells("DGV_Elem_CBrutto").Value - Math.Truncate(R_ELEM.Cells("DGV_Elem_CBrutto").Value)) * 100), "00") & "")

                            Tekst = Replace(Tekst, "@@cn@@", "" & Math.Truncate(R_ELEM.Cells("DGV_Elem_CNetto").Value) & ".")
                            Tekst = Replace(Tekst, "@@gn@@", Format(Math.Truncate((R_ELEM.Cells("DGV_Elem_CNetto").Value - Math.Truncate(R_ELEM.Cells("DGV_Elem_CNetto").Value)) * 100), "00") & "")

                            Tekst = Replace(Tekst, "@@cd@@", "" & Math.Truncate(R_ELEM.Cells("DGV_Elem_Cena2").Value) & ".")
                            Tekst = Replace(Tekst, "@@gd@@", Format(Math.Truncate((R_ELEM.Cells("DGV_Elem_Cena2").Value - Math.Truncate(R_ELEM.Cells("DGV_Elem_Cena2").Value)) * 100), "00") & "")

                            ' These are whole prices rounded to ile_miejsc_cena_ZAOKR decimals,
                            ' for example 3.14159 with 2 gives 3.14. The string conversion uses
                            ' the current culture's decimal separator.
                            Tekst = Replace(Tekst, "@@cdc@@", "" & Math.Round(R_ELEM.Cells("DGV_Elem_Cena2").Value, ile_miejsc_cena_ZAOKR))

                            Tekst = Replace(Tekst, "@@cbc@@", "" & Math.Round(R_ELEM.Cells("DGV_Elem_CBrutto").Value, ile_miejsc_cena_ZAOKR))
                            Tekst = Replace(Tekst, "@@cnc@@", "" & Math.Round(R_ELEM.Cells("DGV_Elem_CNetto").Value, ile_miejsc_cena_ZAOKR))

                            ' The deposit cell is read as "name:amount". The part before the first
                            ' colon fills @@kn@@ without passing through Drukarka_Kodowanie.
                            If ("" & R_ELEM.Cells("DGV_Elem_Kaucja").Value).ToString.Trim <> "" Then


                                Tekst = Replace(Tekst, "@@kn@@", R_ELEM.Cells("DGV_Elem_Kaucja").Value.ToString.Split(":")(0).Trim & "")
                                If R_ELEM.Cells("DGV_Elem_Kaucja").Value.ToString.Split(":").Length > 1 Then
                                    ' The amount has "." turned into "," before CDbl, which parses
                                    ' with the current culture. It is then rounded and shown with
                                    ' at least one integer digit and two decimals. Without a
                                    ' colon, @@kc@@ stays in the label.
                                    Tekst = Replace(Tekst, "@@kc@@", Format(Math.Round(CDbl(R_ELEM.Cells("DGV_Elem_Kaucja").Value.ToString.Split(":")(1).Trim.Replace(".", ",")), ile_miejsc_cena_ZAOKR), "#####0.00") & "")
                                End If

                            End If

                            Dim TRE_ID As Integer = R_ELEM.Cells("DGV_Elem_ID").Value
                            ' In document mode DGV_Elem_ID is a document item ID, so this join
                            ' yields that item's row and its product.
                            Dim TBL_TRE_INFO As DataTable = Tabela_Select("*", "CDN.Towary INNER JOIN CDN.TraElem ON CDN.Towary.Twr_TwrId = CDN.TraElem.TrE_TwrId", "Tre_treID = " & TRE_ID, "", False, 0)

                            'jm z pozycji dokumentu
                            For Each R_TRE_INFO As DataRow In TBL_TRE_INFO.Rows()
                                ' If no item row is found, @@de_jm@@ stays in the label. Price-list
                                ' rows carry product IDs, so no item row is theirs.
                                If RB_Cennik.Checked = False Then Tekst = Tekst.Replace("@@de_jm@@", Drukarka_Kodowanie(R_TRE_INFO("TrE_Jm")))
                            Next

                            ' Twr_ID starts as the grid ID, which is a product ID in price-list
                            ' mode. In document mode it is replaced by the item's product ID, so
                            ' the product, alternate unit and KV7 lookups below work in both
                            ' modes.
                            Dim Twr_ID As Integer = R_ELEM.Cells("DGV_Elem_ID").Value
                            If RB_Cennik.Checked = False And TBL_TRE_INFO.Rows.Count > 0 Then Twr_ID = TBL_TRE_INFO.Rows(0)("TrE_TwrId")
                            Dim JM_elementu_dokumentu As String = ""

                            'jm z kartoteki towarow
                            Dim TBL_TWR_INFO As DataTable = Tabela_Select("*", "CDN.Towary", "Twr_twrID = " & Twr_ID, "", False, 0)

                            ' The product's base unit fills @@twr_jm@@ and is kept for the
                            ' alternate-unit text and the SQL filter below.
                            For Each R_TWR_INFO As DataRow In TBL_TWR_INFO.Rows()
                                Tekst = Tekst.Replace("@@twr_jm@@", Drukarka_Kodowanie(R_TWR_INFO("Twr_JM")))
                                JM_elementu_dokumentu = R_TWR_INFO("Twr_JM")
                            Next
                            'JM zamienna

                            If JMZ_Etykiety.Trim <> "" Then
                                ' Takes the first alternate unit, ordered by TwJZ_TwJZId, whose
                                ' code equals the configured symbol and differs from the base
                                ' unit. Quotes are doubled for the SQL literal. With symbol "OPK",
                                ' converter values 1 and 12 and base unit "SZT", @@jm_z@@ becomes
                                ' "OPK 1 = 12 SZT".
                                Dim TBL_TWR_JMZ As DataTable = Tabela_Select("top (1) *", "CDN.TwrJMZ", "TwJZ_TwrID = " & Twr_ID & " and TwJZ_JM <> '" & JM_elementu_dokumentu.Replace("'", "''") & "' and TwJZ_JM = '" & JMZ_Etykiety.Replace("'", "''") & "' ", "TwJZ_TwJZId", False, 0)

                                If TBL_TWR_JMZ.Rows.Count > 0 Then
                                    For Each R_TWR_JMZ As DataRow In TBL_TWR_JMZ.Rows()
                                        Tekst = Tekst.Replace("@@jm_z@@", Drukarka_Kodowanie(R_TWR_JMZ("TwJZ_JM") & " " & R_TWR_JMZ("TwJZ_JMPrzelicznikM") & " = " & R_TWR_JMZ("TwJZ_JMPrzelicznikL") & " " & JM_elementu_dokumentu))
                                    Next
                                Else
                                    ' When no alternate unit applies, the placeholder is cleared
                                    ' and the whole label text so far is passed through
                                    ' Drukarka_Kodowanie, not only the inserted value.
                                    Tekst = Drukarka_Kodowanie(Tekst.Replace("@@jm_z@@", ""))
                                End If
                            Else
                                Tekst = Drukarka_Kodowanie(Tekst.Replace("@@jm_z@@", ""))
                            End If

                            Dim dp1, dp2, dp3, dp4, dp5, dp6, dp7, dp8, dp9, dp10 As String

                            dp1 = ""
                            dp2 = ""
                            dp3 = ""
                            dp4 = ""
                            dp5 = ""
                            dp6 = ""
                            dp7 = ""
                            dp8 = ""
                            dp9 = ""
                            dp10 = ""

                            ' Item description split exactly like the header description: ten
                            ' chunks of ile_znakow_w_linii_opisu characters filling @@o@@, @@o2@@
                            ' … @@o10@@.
                            Dim DPOIS As String = R_ELEM.Cells("DGV_Elem_Opis").Value.ToString

                            dp1 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp2 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp3 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp4 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp5 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp6 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp7 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp8 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp9 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)
                            DPOIS = Mid(DPOIS, ile_znakow_w_linii_opisu + 1)
                            dp10 = Mid(DPOIS, 1, ile_znakow_w_linii_opisu)

                            Tekst = Replace(Tekst, "@@o@@", Drukarka_Kodowanie(dp1 & "") & "")
                            Tekst = Replace(Tekst, "@@o2@@", Drukarka_Kodowanie(dp2 & "") & "")
                            Tekst = Replace(Tekst, "@@o3@@", Drukarka_Kodowanie(dp3 & "") & "")
                            Tekst = Replace(Tekst, "@@o4@@", Drukarka_Kodowanie(dp4 & "") & "")
                            Tekst = Replace(Tekst, "@@o5@@", Drukarka_Kodowanie(dp5 & "") & "")
                            Tekst = Replace(Tekst, "@@o6@@", Drukarka_Kodowanie(dp6 & "") & "")
                            Tekst = Replace(Tekst, "@@o7@@", Drukarka_Kodowanie(dp7 & "") & "")
                            Tekst = Replace(Tekst, "@@o8@@", Drukarka_Kodowanie(dp8 & "") & "")
                            Tekst = Replace(Tekst, "@@o9@@", Drukarka_Kodowanie(dp9 & "") & "")
                            Tekst = Replace(Tekst, "@@o10@@", Drukarka_Kodowanie(dp10 & "") & "")

                            ' @@Elem_ID@@ in the configured query is replaced by the grid row ID.
                            ' The first column of the first returned row fills @@sql1@@. With no
                            ' rows, the placeholder stays in the label. The other four queries
                            ' follow the same rule.
                            If zapytanie_sql1.Trim <> "" Then
                                Dim polecenie As String = zapytanie_sql1.Replace("@@Elem_ID@@", R_ELEM.Cells("DGV_Elem_ID").Value)
                                Dim zap As DataTable = Tabela_WykonajPolecenie_ExecuteReader(polecenie, False, 0)
                                If zap.Rows.Count > 0 Then
                                    Tekst = Replace(Tekst, "@@sql1@@", Drukarka_Kodowanie(zap.Rows(0).Item(0).ToString.Trim & ""))
                                End If
                            End If
                            If zapytanie_sql2.Trim <> "" Then
                                Dim polecenie As String = zapytanie_sql2.Replace("@@Elem_ID@@", R_ELEM.Cells("DGV_Elem_ID").Value)
                                Dim zap As DataTable = Tabela_WykonajPolecenie_ExecuteReader(polecenie, False, 0)
                                If zap.Rows.Count > 0 Then
                                    Tekst = Replace(Tekst, "@@sql2@@", Drukarka_Kodowanie(zap.Rows(0).Item(0).ToString.Trim & ""))
                                End If
                            End If
                            If zapytanie_sql3.Trim <> "" Then
                                Dim polecenie As String = zapytanie_sql3.Replace("@@Elem_ID@@", R_ELEM.Cells("DGV_Elem_ID").Value)
                                Dim zap As DataTable = Tabela_WykonajPolecenie_ExecuteReader(polecenie, False, 0)
                                If zap.Rows.Count > 0 Then
                                    Tekst = Replace(Tekst, "@@sql3@@", Drukarka_Kodowanie(zap.Rows(0).Item(0).ToString.Trim & ""))
                                End If
                            End If

                            If zapytanie_sql4.Trim <> "" Then
                                Dim polecenie As String = zapytanie_sql4.Replace("@@Elem_ID@@", R_ELEM.Cells("DGV_Elem_ID").Value)
                                Dim zap As DataTable = Tabela_WykonajPolecenie_ExecuteReader(polecenie, False, 0)
                                If zap.Rows.Count > 0 Then
                                    Tekst = Replace(Tekst, "@@sql4@@", Drukarka_Kodowanie(zap.Rows(0).Item(0).ToString.Trim & ""))
                                End If
                            End If

                            If zapytanie_sql5.Trim <> "" Then
                                Dim polecenie As String = zapytanie_sql5.Replace("@@Elem_ID@@", R_ELEM.Cells("DGV_Elem_ID").Value)
                                Dim zap As DataTable = Tabela_WykonajPolecenie_ExecuteReader(polecenie, False, 0)
                                If zap.Rows.Count > 0 Then
                                    Tekst = Replace(Tekst, "@@sql5@@", Drukarka_Kodowanie(zap.Rows(0).Item(0).ToString.Trim & ""))
                                End If
                            End If

                            ' The same grid ID is read as a product ID in price-list mode and as
                            ' an item ID in document mode, which selects the attribute source
                            ' below.
                            Dim ID_DO_WYSZUKANIA As Integer = R_ELEM.Cells("DGV_Elem_ID").Value

                            Dim TBL_T_ATR_E_ATR_InnerJoin_DefAT As DataTable

                            If RB_Cennik.Checked Then


                                ' @@sww@@ is filled only in price-list mode. In document mode it
                                ' is left untouched.
                                Dim TBL_ID As DataTable = Tabela_Select("*", "cdn.Towary", "Twr_twrid = " & ID_DO_WYSZUKANIA, "", False, 0)
                                For Each R_ID As DataRow In TBL_ID.Rows()
                                    Tekst = Tekst.Replace("@@sww@@", Drukarka_Kodowanie(R_ID("Twr_SWW")) & "")
                                Next

                                ' Loads text attributes (DeA_Typ = 1, DeA_Format below 5) of the
                                ' product. For format 4 the stored day count is turned into a date
                                ' from a fixed base day, and a result equal to that base, meaning
                                ' a count of zero, becomes an empty string.
                                TBL_T_ATR_E_ATR_InnerJoin_DefAT = Tabela_Select("DeA_Kod, CASE WHEN DeA_Format = 4 THEN CASE WHEN CAST(DateAdd(day, CAST(TwA_WartoscTxt AS int), CAST('1800-12-28' AS date)) AS nvarchar(20))  = '1800-12-28' THEN '' ELSE CAST(DateAdd(day, CAST(TwA_WartoscTxt AS int), CAST('1800-12-28' AS date)) AS nvarchar(20))  END ELSE CDN.TwrAtrybuty.TwA_WartoscTxt END AS TwA_WartoscTxt", "CDN.TwrAtrybuty INNER JOIN CDN.DefAtrybuty ON CDN.TwrAtrybuty.TwA_DeAId = CDN.DefAtrybuty.DeA_DeAId", "(CDN.DefAtrybuty.DeA_Typ = 1) AND (CDN.DefAtrybuty.DeA_Format < 5) AND (CDN.TwrAtrybuty.TwA_TwrId = " & ID_DO_WYSZUKANIA & ")", "", False, 0)


                                For Each R_ATR As DataRow In TBL_T_ATR_E_ATR_InnerJoin_DefAT.Rows()
                                    ' Each attribute fills the placeholder built from its code,
                                    ' @@T_ATR_<DeA_Kod>_ATR_T@@.
                                    Tekst = Tekst.Replace("@@T_ATR_" & R_ATR("DeA_Kod") & "_ATR_T@@", Drukarka_Kodowanie(R_ATR("TwA_WartoscTxt") & ""))
                                Next

                                ' Unfilled product attribute placeholders are then removed. Each
                                ' pass cuts from the first "@@T_ATR_" to the end of the first
                                ' "_ATR_T@@", so "A@@T_ATR_X_ATR_T@@B" becomes "AB". This relies
                                ' on each opening marker having its closing marker after it.
                                Dim ZT_ATR As Integer = InStr(Tekst, "@@T_ATR_", CompareMethod.Binary)

                                If ZT_ATR > 0 Then
                                    Dim ZK_ATR As Integer = InStr(Tekst, "_ATR_T@@")

                                    Do
                                        Tekst = Drukarka_Kodowanie(Mid(Tekst, 1, ZT_ATR - 1) & Mid(Tekst, ZK_ATR + "_ATR_T@@".Length))
                                        ZT_ATR = InStr(Tekst, "@@T_ATR_", CompareMethod.Binary)
                                        ZK_ATR = InStr(Tekst, "_ATR_T@@")
                                    Loop While ZT_ATR <> 0

                                End If


                            Else

                                ' Document mode uses the item's own attribute values from
                                ' CDN.TraElemAtr, with the same type, format and date handling.
                                ' They fill @@E_ATR_<DeA_Kod>_ATR_E@@ placeholders.
                                TBL_T_ATR_E_ATR_InnerJoin_DefAT = Tabela_Select("CDN.DefAtrybuty.DeA_Kod, CASE WHEN DeA_Format = 4 THEN CASE WHEN CAST(DateAdd(day, CAST(TrA_Wartosc AS int), CAST('1800-12-28' AS date)) AS nvarchar(20)) = '1800-12-28' THEN '' ELSE CAST(DateAdd(day, CAST(TrA_Wartosc AS int), CAST('1800-12-28' AS date)) AS nvarchar(20)) END ELSE TrA_Wartosc END AS TrA_Wartosc, CDN.TraElemAtr.TrA_TrEId", "CDN.DefAtrybuty INNER JOIN CDN.TraElemAtr ON CDN.DefAtrybuty.DeA_DeAId = CDN.TraElemAtr.TrA_DeAId", "(CDN.DefAtrybuty.DeA_Typ = 1) AND (CDN.DefAtrybuty.DeA_Format < 5) AND (CDN.TraElemAtr.TrA_TrEId = " & ID_DO_WYSZUKANIA & ")", "", False, 0)

                                For Each R_ATR As DataRow In TBL_T_ATR_E_ATR_InnerJoin_DefAT.Rows()
                                    Tekst = Tekst.Replace("@@E_ATR_" & R_ATR("DeA_Kod") & "_ATR_E@@", Drukarka_Kodowanie(R_ATR("TrA_Wartosc") & ""))
                                Next

                                ' Leftover item attribute placeholders are cut out the same way,
                                ' from the first "@@E_ATR_" through the first "_ATR_E@@", pass by
                                ' pass until none remain.
                                Dim ZT_ATR As Integer = InStr(Tekst, "@@E_ATR_", CompareMethod.Binary)

                                If ZT_ATR > 0 Then

                                    Dim ZK_ATR As Integer = InStr(Tekst, "_ATR_E@@")

                                    Do
                                        Tekst = Drukarka_Kodowanie(Mid(Tekst, 1, ZT_ATR - 1) & Mid(Tekst, ZK_ATR + "_ATR_E@@".Length))
                                        ZT_ATR = InStr(Tekst, "@@E_ATR_", CompareMethod.Binary)
                                        ZK_ATR = InStr(Tekst, "_ATR_E@@")
                                    Loop While ZT_ATR <> 0

                                End If

                            End If

                            Dim TBL_T_KodJPKV7_InnerJoin_KodJPKV7 As DataTable

                            ' Only a KV7 code with KV7_Rodzaj = 1 linked to the product fills
                            ' @@JPK_V7@@. Otherwise the placeholder is emptied.
                            TBL_T_KodJPKV7_InnerJoin_KodJPKV7 = Tabela_Select("KV7_Kod", "CDN.Towary INNER JOIN CDN.KodyJPKV7 ON CDN.Towary.Twr_KV7ID = CDN.KodyJPKV7.KV7_KV7ID", "(CDN.KodyJPKV7.KV7_Rodzaj = 1) AND (CDN.Towary.Twr_TwrId = " & Twr_ID & ")", "", False, 0)
                            If TBL_T_KodJPKV7_InnerJoin_KodJPKV7.Rows.Count > 0 Then
                                For Each R_KOD_JPKV7 As DataRow In TBL_T_KodJPKV7_InnerJoin_KodJPKV7.Rows()
                                    Tekst = Tekst.Replace("@@JPK_V7@@", Drukarka_Kodowanie(R_KOD_JPKV7("KV7_Kod") & ""))
                                Next
                            Else
                                Tekst = Tekst.Replace("@@JPK_V7@@", "")
                            End If

                            ' The setting is read again for every row. "TAK", compared without
                            ' regard to case or surrounding spaces, selects
                            ' zmiana_kodowania_win_dos; any other value selects
                            ' zmiana_kodowania_bez_ogonkow.
                            If Rejestr_Odczytaj("Czy ogonki", False).ToString.ToUpper.Trim = "TAK" Then
                                Tekst = zmiana_kodowania_win_dos(Tekst)
                            Else
                                Tekst = zmiana_kodowania_bez_ogonkow(Tekst)
                            End If
                            Dim ile_etykiet As Integer = R_ELEM.Cells("DGV_Elem_Etykiet").Value

                            ' A ticked row with a count of zero asks for the number of labels,
                            ' between 1 and 99999. With "D" the default is CInt of the document
                            ' quantity, so 2.5 becomes 2 by banker's rounding. A quantity outside
                            ' the range throws and the row is reported by the Catch. Cancelling
                            ' sets the count to 0, so the row is not printed.
                            If ile_etykiet = 0 And R_ELEM.Cells("DGV_Elem_Check").Value = True Then
                                Dim FORM_zap_ilosc As New JK_Bibliotekax_4.JK_Form_Wprowadz_Liczba
                                FORM_zap_ilosc.Label_Grupy.Text = "Ile etykiet wydrukować ?"
                                FORM_zap_ilosc.NumericUpDown.Maximum = 99999
                                FORM_zap_ilosc.NumericUpDown.Minimum = 1
                                FORM_zap_ilosc.NumericUpDown.Select(0, FORM_zap_ilosc.NumericUpDown.ToString.Length)
                                If PYT_Ilosc = "D" Then
                                    FORM_zap_ilosc.NumericUpDown.Value = CInt(R_ELEM.Cells("DGV_Elem_Ilosc").Value)
                                Else
                                    FORM_zap_ilosc.NumericUpDown.Value = 1
                                End If

                                FORM_zap_ilosc.NumericUpDown.Focus()
                                FORM_zap_ilosc.ShowDialog(Me)
                                If FORM_zap_ilosc.DialogResult = Windows.Forms.DialogResult.OK Then
                                    ile_etykiet = FORM_zap_ilosc.NumericUpDown.Value
                                Else
                                    ile_etykiet = 0
                                End If
                            End If

                            ' The prompt runs once per printed row, after the encoding conversion,
                            ' so the typed text is inserted after that conversion. Cancelling, or
                            ' a setting other than "T", clears @@WARTOSC@@.
                            If czy_pytac = "T" Then
                                Dim FORM_zap_tekst As New JK_Bibliotekax_4.JK_Form_Wprowadz
                                FORM_zap_tekst.Label.Text = "Wprowadź tekst do wydruku"
                                FORM_zap_tekst.TextBox.Focus()

                                FORM_zap_tekst.ShowDialog(Me)
                                If FORM_zap_tekst.DialogResult = Windows.Forms.DialogResult.OK Then
                                    Tekst = Replace(Tekst, "@@WARTOSC@@", Drukarka_Kodowanie(FORM_zap_tekst.TextBox.Text & "") & "")
                                Else

                                    Tekst = Replace(Tekst, "@@WARTOSC@@", "")
                                End If
                            Else
                                Tekst = Replace(Tekst, "@@WARTOSC@@", "")
                            End If

                            ' Only a positive count prints. In demo mode the count first passes
                            ' through JK_MIN with 1.
                            If ile_etykiet > 0 Then Wydruk_Etykiety(Tekst, IIf(_Czy_Wersja_Demo = True, JK_MIN(1, ile_etykiet), ile_etykiet))

                        End If

                    Catch ex As Exception
                        ' Any error in one row is shown with its message, and the loop continues
                        ' with the next row.
                        JK_Komunikat(_Tlo.Blad, _Ikona.Blad, "Błąd", ex.Message, "", _Button_Ikona.OK, "", _Button_Ikona.Brak, True, -1, DialogResult.OK, -1, "", _Button_Ikona.Brak, Nothing)
                    End Try
                End If
            Next

        End If

    End Sub
End Class
