' Fills the element grid of the label form and lets the user switch between document types and a
' price-list mode. Odswiez_DGV_Elem builds a SQL query either for the items of the document
' selected in DGV_Dok or for all products with warehouse stock, and fetches it through
' Tabela_Select. It then filters the rows in memory by search text and positive quantity, binds
' them, and sets how many labels each row gets. It may print at once, and it restores saved column
' widths. The radio-button handlers set pom_typ_dok and refresh the document grid, which decides
' which branch the next element refresh takes, and _Load suppresses that work while the form
' loads.
Imports JK_Bibliotekax_4

Partial Public Class Form_Zebra
    Inherits JK_Bibliotekax_4.Form_Pusta


    ''' <summary>
    ''' Builds the SELECT list, FROM and WHERE as separate strings, fetches them, filters the result
    ''' again in memory and binds a copy of the matching rows to DGV_Elem, so the grid columns bind
    ''' by DataPropertyName to the TrE_* aliases both branches produce.
    ''' </summary>
    Private Sub Odswiez_DGV_Elem()
        ' Changes fired while the form is loading would otherwise query the database before the
        ' controls hold their saved state.
        If _Load Then Exit Sub

        ' Document mode: each document radio button stores a positive code here, while RB_Cennik
        ' stores -1 and so routes the refresh to the product-list branch further down.
        If pom_typ_dok > 0 Then

            ' Without a selected document the grid is emptied instead (the DataSource = Nothing
            ' below).
            If DGV_Dok.SelectedRows.Count > 0 Then
                DGV_Elem.Columns("DGV_Elem_LP").Visible = True
                ' Deposit column: kind 0 gives an empty string; kinds 1 to 3 give their label,
                ' then ': ' and the amount, for example kind 2 gives 'Puszka: ' followed by the
                ' amount. The trailing comma is needed because more columns are appended.
                Dim pom As String = "TrE_Lp, " & _
                    " case when Twr_SystemKaucyjnyRodzaj=0 then '' else " & _
                    "CASE Twr_SystemKaucyjnyRodzaj " & _
                    "WHEN 0 THEN '' " & _
                    "WHEN 1 THEN 'B.plastik' " & _
                    "WHEN 2 THEN 'Puszka' " & _
                    "WHEN 3 THEN 'B.szkło' " & _
                    "ELSE '' " & _
                    "END + ': ' + CAST(Twr_SystemKaucyjnyKwota AS nvarchar) " & _
                    "end as Kaucja, "

                Dim pom_from As String = ""
                Dim pom_where As String = ""

                Dim pom_order_by As String
                ' Document rows are shown in their order on the document.
                pom_order_by = "CDN.TraElem.TrE_Lp"

                ' Both registry values are SQL expressions pasted as-is into the SELECT list; an
                ' empty value leaves the column out. They are kept in fields, so the price-list
                ' branch reuses whatever was read here last.
                _EAN128_dodatkowy_ELEM = JK_Rejestry.Rejestr_Odczytaj("Pole podstawiane jako @@EAN128_ELEM@@ (z pozycji / z towarów)", False).ToString.Trim()
                _EAN39_dodatkowy_ELEM = JK_Rejestry.Rejestr_Odczytaj("Pole podstawiane jako @@EAN39_ELEM@@ (z pozycji / z towarów)", False).ToString.Trim()
                ' Compared after upper-casing and trimming, so "tak " also switches on the
                ' attribute-based EAN.
                If JK_Rejestry.Rejestr_Odczytaj("Kod EAN z atrybutu", False).ToString.ToUpper.Trim = "TAK" Then
                    pom = pom & IIf(_EAN128_dodatkowy_ELEM.Trim <> "", _EAN128_dodatkowy_ELEM & " as _EAN128_dodatkowy_ELEM, ", "")
                    pom = pom & IIf(_EAN39_dodatkowy_ELEM.Trim <> "", _EAN39_dodatkowy_ELEM & " as _EAN39_dodatkowy_ELEM, ", "")
                    ' Net and gross price: TwC_Typ 1 is taken as net and 2 as gross, and the other
                    ' figure is derived with the item's VAT rate. For example, a gross value 123
                    ' at rate 23 gives net 123 - 123*23/123 = 100, and a net 100 gives gross
                    ' 100*1.23 = 123. Name and description come from the document or the product
                    ' card per the checkbox.
                    pom = pom & " TwG_Kod as Grupa, " & _
                                "CDN.TwrAtrybuty.TwA_WartoscTxt AS TrE_TwrEAN, " & _
                                "(CASE WHEN TwC_Typ = 1 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc - TwC_Wartosc * TrE_Stawka / (100.0 + TrE_Stawka), 2) " & _
                                "END) AS TwC_WartoscN, (CASE WHEN TwC_Typ = 2 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc * (1 + + TrE_Stawka / 100.00), 2) END) AS TwC_WartoscB " & _
                                "  , CDN.TraElem.TrE_TrEID, " & If(CheckBox_Nazyw_z_Dokumentu.Checked, "TrE_TwrNazwa", "Twr_Nazwa") & " as TrE_TwrNazwa " & _
                                ", CDN.TraElem.TrE_TwrKod, CDN.TraElem.TrE_IloscJM, " & If(CheckBox_Nazyw_z_Dokumentu.Checked, "TrE_TwrOpis", "Twr_Opis") & " as TrE_TwrOpis " & _
                                ",TrE_TwrNumerKat "

                    ' The product-group join is INNER here, so items whose product has no group
                    ' matching the -16/-16 filter drop out, unlike the LEFT join used in the other
                    ' branch. The attribute tables are joined as one nested unit.
                    pom_from = "CDN.TraElem INNER JOIN CDN.Towary ON CDN.TraElem.TrE_TwrId = CDN.Towary.Twr_TwrId " & _
                                "INNER JOIN (SELECT     TwG_Kod, TwG_GIDNumer " & _
                                "FROM          CDN.TwrGrupy " & _
                                "WHERE      (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16)) " & _
                                "AS derivedtbl_1 ON CDN.Towary.Twr_TwGGIDNumer = derivedtbl_1.TwG_GIDNumer " & _
                                "LEFT OUTER JOIN CDN.TwrCeny ON CDN.TraElem.TrE_TwrId = CDN.TwrCeny.TwC_TwrID " & _
                                "LEFT OUTER JOIN CDN.TwrAtrybuty INNER JOIN CDN.DefAtrybuty " & _
                                "ON CDN.TwrAtrybuty.TwA_DeAId = CDN.DefAtrybuty.DeA_DeAId ON CDN.TraElem.TrE_TwrId = CDN.TwrAtrybuty.TwA_TwrId LEFT OUTER JOIN " & _
                              "CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp "

                    ' Because the WHERE tests DfC_Nazwa and DeA_Kod, items without a price in that
                    ' list or without that attribute are dropped despite the outer joins. LIKE
                    ' lets the stored price-list name use % wildcards, and quotes are doubled to
                    ' keep the literals closed.
                    pom_where = "(DfC_Nazwa LIKE '" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku", False).ToString.Trim.Replace("'", "''") & "') and TrE_TrNId=" & DGV_Dok.SelectedRows(0).Cells("DGV_DokumentID").Value & " and CDN.DefAtrybuty.DeA_Kod = '" & JK_Rejestry.Rejestr_Odczytaj("Atrybut z kodem EAN", False).ToString.Trim.ToUpper.Replace("'", "''") & "'"


                Else

                    ' EAN comes straight from the document item in this branch.
                    pom = pom & IIf(_EAN128_dodatkowy_ELEM.Trim <> "", _EAN128_dodatkowy_ELEM & " as _EAN128_dodatkowy_ELEM, ", "")
                    pom = pom & IIf(_EAN39_dodatkowy_ELEM.Trim <> "", _EAN39_dodatkowy_ELEM & " as _EAN39_dodatkowy_ELEM, ", "")
                    pom = pom & "TwG_Kod as Grupa, (CASE WHEN TwC_Typ = 1 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc - TwC_Wartosc * TrE_Stawka / (100.0 + TrE_Stawka), 2) " & _
                                "END) AS TwC_WartoscN, (CASE WHEN TwC_Typ = 2 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc * (1 + + TrE_Stawka / 100.00), 2) END) AS TwC_WartoscB, " & _
                                "CDN.TraElem.TrE_TrEID, CDN.TraElem.TrE_TwrEAN, " & If(CheckBox_Nazyw_z_Dokumentu.Checked, "TrE_TwrNazwa", "Twr_Nazwa") & " as TrE_TwrNazwa " & _
                                ", CDN.TraElem.TrE_TwrKod, CDN.TraElem.TrE_IloscJM, " & If(CheckBox_Nazyw_z_Dokumentu.Checked, "TrE_TwrOpis", "Twr_Opis") & " as TrE_TwrOpis " & _
                                ",TrE_TwrNumerKat"
                    pom_from = "CDN.TraElem INNER JOIN CDN.Towary ON CDN.TraElem.TrE_TwrId = CDN.Towary.Twr_TwrId " & _
                            "LEFT OUTER JOIN (SELECT     TwG_Kod, TwG_GIDNumer " & _
                                              "FROM          CDN.TwrGrupy " & _
                                              "WHERE      (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16)) " & _
                                              "AS derivedtbl_1 ON CDN.Towary.Twr_TwGGIDNumer = derivedtbl_1.TwG_GIDNumer LEFT OUTER JOIN CDN.TwrCeny ON CDN.TraElem.TrE_TwrId = CDN.TwrCeny.TwC_TwrID LEFT OUTER JOIN " & _
                                              "CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp "
                    ' Same price-list condition, without the attribute test.
                    pom_where = "(DfC_Nazwa LIKE '" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku", False).ToString.Trim.Replace("'", "''") & "') and TrE_TrNId=" & DGV_Dok.SelectedRows(0).Cells("DGV_DokumentID").Value

                End If

                ' Optional second price, looked up per row from the named price list. TOP(1) keeps
                ' the subquery scalar, and a product with no price in that list gets NULL. The
                ' column header shows the list name or that none is set.
                If JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim <> "" Then

                    pom = pom & " , (SELECT top(1) tce.TwC_Wartosc FROM CDN.DefCeny as dce INNER JOIN CDN.TwrCeny as tce ON dce.DfC_Lp = tce.TwC_TwCNumer WHERE (tce.TwC_TwrID = tre_twrid) AND (dce.DfC_Nazwa = N'" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim.Replace("'", "''") & "')  ) as cena2 "

                    DGV_Elem_Cena2.HeaderText = "C.cennik. " & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim

                Else

                    DGV_Elem_Cena2.HeaderText = "C.cennik. nie ustawiona"

                End If


                ' The 1000-row cap is applied only without search text, because the search runs in
                ' memory after the fetch and a capped fetch could hide matches.
                If TextBox_SzukajElem.Text.Trim = "" Then

                    If CheckBox_Top1000.Checked = True Then

                        pom = " TOP (1000) " & pom

                    End If

                End If

                Dim Tab As DataTable = Tabela_Select(pom, pom_from, pom_where, pom_order_by, False, 0)


                Dim where As String = ""
                ' The condition is a DataTable filter expression, not SQL, so it is evaluated by
                ' DataTable.Select on the fetched rows.
                If TextBox_SzukajElem.Text.Trim <> "" Then where = " ( " & Pom_Where_TextBox_SzukajElem(True) & " ) "

                Dim pom_row As DataRow() = Nothing
                ' Tab.Select with an empty string returns every row, so with neither option set
                ' all fetched rows pass.
                If CheckBox_Dostepne.Checked = True Then
                    pom_row = Tab.Select(" ( tre_IloscJM > 0 ) " & IIf(where.Trim <> "", " and " & where, ""))
                Else
                    pom_row = Tab.Select(where)
                End If


                ' Copy then Rows.Clear keeps the fetched column schema with no rows, and ImportRow
                ' then copies only the matched rows into it. BeginLoadData/EndLoadData suspend
                ' notifications and constraint checks during the load, and AcceptChanges leaves
                ' the rows in the Unchanged state.
                Dim Tab_wyniki As DataTable = Tab.Copy
                Tab_wyniki.BeginLoadData()
                Tab_wyniki.Rows.Clear()

                For Each r As DataRow In pom_row
                    Tab_wyniki.ImportRow(r)
                Next
                Tab_wyniki.EndLoadData()
                Tab_wyniki.AcceptChanges()
                DGV_Elem.DataSource = Tab_wyniki



                ' Label count per row: the document quantity, or the default from
                ' NumericUpDown_Domyslnie.
                If DGV_Elem.RowCount > 0 Then
                    For Each w As DataGridViewRow In DGV_Elem.Rows
                        If RB_Ilosc_Z_Dok.Checked Then
                            w.Cells("DGV_Elem_Etykiet").Value = w.Cells("DGV_Elem_Ilosc").Value
                        Else
                            w.Cells("DGV_Elem_Etykiet").Value = NumericUpDown_Domyslnie.Value
                        End If
                    Next
                End If
                ' With manual counts and the auto option on, a search that narrows to exactly one
                ' row prints immediately, then empties the search box, focuses it and clears the
                ' status text for the next entry.
                If RB_Ilosc_Z_Reka.Checked Then
                    If DGV_Elem.RowCount = 1 Then
                        If CheckBox1.Checked Then
                            Drukuj()

                            TextBox_SzukajElem.Text = ""
                            TextBox_SzukajElem.Select()
                            TextBox_SzukajElem.Focus()
                            TSL_Status.Text = ""
                        End If
                    End If
                End If

            Else
                DGV_Elem.DataSource = Nothing
            End If


        Else
            ' Price-list mode: no document number column. Rows are products from CDN.Towary,
            ' aliased to the same TrE_* names the document branch uses.
            DGV_Elem.Columns("DGV_Elem_LP").Visible = False
            Dim pom As String = " case when Twr_SystemKaucyjnyRodzaj=0 then '' else " & _
                    "CASE Twr_SystemKaucyjnyRodzaj " & _
                    "WHEN 0 THEN '' " & _
                    "WHEN 1 THEN 'B.plastik' " & _
                    "WHEN 2 THEN 'Puszka' " & _
                    "WHEN 3 THEN 'B.szkło' " & _
                    "ELSE '' " & _
                    "END + ': ' + CAST(Twr_SystemKaucyjnyKwota AS nvarchar) " & _
                    "end as Kaucja, "

            Dim pom_from As String = ""
            Dim pom_where As String = ""

            Dim pom_order_by As String
            ' Sorted by the product-code alias, which SQL Server accepts in ORDER BY.
            pom_order_by = "TrE_TwrKod"

            ' These fields are not re-read in this branch; they hold the values last read in
            ' document mode.
            pom = pom & IIf(_EAN128_dodatkowy_ELEM.Trim <> "", _EAN128_dodatkowy_ELEM & " as _EAN128_dodatkowy_ELEM, ", "")
            pom = pom & IIf(_EAN39_dodatkowy_ELEM.Trim <> "", _EAN39_dodatkowy_ELEM & " as _EAN39_dodatkowy_ELEM, ", "")

            ' Quantity comes from a database scalar function for today's date (yyyy-MM-dd) and the
            ' chosen warehouse, with NULL turned into 0. Prices use the product's own VAT rate,
            ' with the same net/gross rules as for document items.
            If RB_Ilosc_Dost.Checked Then

                pom = pom & " TwG_Kod as Grupa, isnull(dbo.JK_Dostepne_MAG_TWR_Scalar('" & Format(Now, "yyyy-MM-dd") & "', " & ComboBox_Magazyn.SelectedValue & ", Twr_TwrID),0)  as tre_IloscJM, " & _
                                "(CASE WHEN TwC_Typ = 1 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc - TwC_Wartosc * Twr_Stawka / (100.0 + Twr_Stawka), 2) " & _
                                "END) AS TwC_WartoscN, (CASE WHEN TwC_Typ = 2 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc * (1 +  Twr_Stawka / 100.00), 2) END) AS TwC_WartoscB, " & _
                "Twr_TwrID as TrE_TrEID, Twr_EAN as TrE_TwrEAN, Twr_Nazwa as TrE_TwrNazwa, Twr_Kod as TrE_TwrKod, Twr_Opis TrE_TwrOpis, Twr_NumerKat as TrE_TwrNumerKat"
                pom_from = "CDN.Towary LEFT OUTER JOIN " & _
                          "(SELECT     TwG_Kod, TwG_GIDNumer " & _
                           "FROM          CDN.TwrGrupy " & _
                           "WHERE      (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16)) " & _
                           "AS derivedtbl_1 ON CDN.Towary.Twr_TwGGIDNumer = derivedtbl_1.TwG_GIDNumer LEFT OUTER JOIN CDN.TwrCeny ON CDN.Towary.Twr_TwrId = CDN.TwrCeny.TwC_TwrID LEFT OUTER JOIN " & _
                                              "CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp "

                pom_where = "(DfC_Nazwa LIKE '" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku", False).ToString.Trim.Replace("'", "''") & "') "

            ElseIf RB_Ilosc_Fizyczna.Checked Then
                ' Same query as above, but the quantity comes from the physical-stock function.
                pom = pom & " TwG_Kod as Grupa, isnull(dbo.JK_FizycznaIlosc_MAG_TWR_Scalar('" & Format(Now, "yyyy-MM-dd") & "', " & ComboBox_Magazyn.SelectedValue & ", Twr_TwrID),0)   as tre_IloscJM, " & _
                                "(CASE WHEN TwC_Typ = 1 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc - TwC_Wartosc * Twr_Stawka / (100.0 + Twr_Stawka), 2) " & _
                                "END) AS TwC_WartoscN, (CASE WHEN TwC_Typ = 2 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc * (1 +  Twr_Stawka / 100.00), 2) END) AS TwC_WartoscB, " & _
                "Twr_TwrID as TrE_TrEID, Twr_EAN as TrE_TwrEAN, Twr_Nazwa as TrE_TwrNazwa, Twr_Kod as TrE_TwrKod,  Twr_Opis TrE_TwrOpis, Twr_NumerKat as TrE_TwrNumerKat"
                pom_from = "CDN.Towary LEFT OUTER JOIN " & _
                          "(SELECT     TwG_Kod, TwG_GIDNumer " & _
                           "FROM          CDN.TwrGrupy " & _
                           "WHERE      (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16)) " & _
                           "AS derivedtbl_1 ON CDN.Towary.Twr_TwGGIDNumer = derivedtbl_1.TwG_GIDNumer LEFT OUTER JOIN CDN.TwrCeny ON CDN.Towary.Twr_TwrId = CDN.TwrCeny.TwC_TwrID LEFT OUTER JOIN " & _
                                              "CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp "
                pom_where = "(DfC_Nazwa LIKE '" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku", False).ToString.Trim.Replace("'", "''") & "') "
            Else
                ' No quantity option chosen: falls back to the available-stock function, identical
                ' to the first branch.
                pom = pom & " TwG_Kod as Grupa, isnull(dbo.JK_Dostepne_MAG_TWR_Scalar('" & Format(Now, "yyyy-MM-dd") & "', " & ComboBox_Magazyn.SelectedValue & ", Twr_TwrID),0)  as tre_IloscJM, " & _
                                "(CASE WHEN TwC_Typ = 1 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc - TwC_Wartosc * Twr_Stawka / (100.0 + Twr_Stawka), 2) " & _
                                "END) AS TwC_WartoscN, (CASE WHEN TwC_Typ = 2 THEN TwC_Wartosc ELSE ROUND(TwC_Wartosc * (1 +  Twr_Stawka / 100.00), 2) END) AS TwC_WartoscB, " & _
                "Twr_TwrID as TrE_TrEID, Twr_EAN as TrE_TwrEAN, Twr_Nazwa as TrE_TwrNazwa, Twr_Kod as TrE_TwrKod,   Twr_Opis TrE_TwrOpis, Twr_NumerKat as TrE_TwrNumerKat"
                pom_from = "CDN.Towary LEFT OUTER JOIN " & _
                          "(SELECT TwG_Kod, TwG_GIDNumer FROM CDN.TwrGrupy WHERE (TwG_GIDTyp = - 16) AND (TwG_GrOTyp = - 16)) AS derivedtbl_1 ON CDN.Towary.Twr_TwGGIDNumer = derivedtbl_1.TwG_GIDNumer " & _
                          "LEFT OUTER JOIN CDN.TwrCeny ON CDN.Towary.Twr_TwrId = CDN.TwrCeny.TwC_TwrID " & _
                          "LEFT OUTER JOIN CDN.DefCeny ON CDN.TwrCeny.TwC_TwCNumer = CDN.DefCeny.DfC_Lp "
                pom_where = "(DfC_Nazwa LIKE '" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku", False).ToString.Trim.Replace("'", "''") & "') "
            End If

            ' Same optional second price as in document mode, correlated on the product id instead
            ' of the item's product id.
            If JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim <> "" Then

                pom = pom & " , (SELECT top(1) tce.TwC_Wartosc FROM CDN.DefCeny as dce INNER JOIN CDN.TwrCeny as tce ON dce.DfC_Lp = tce.TwC_TwCNumer WHERE (tce.TwC_TwrID = Twr_TwrID) AND (dce.DfC_Nazwa = N'" & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim.Replace("'", "''") & "')  ) as cena2 "

                DGV_Elem_Cena2.HeaderText = "C.cennik. " & JK_Rejestry.Rejestr_Odczytaj("Cena do wydruku (dodatkowa - z cennika)", False).ToString.Trim

            Else

                DGV_Elem_Cena2.HeaderText = "C.cennik. nie ustawiona"

            End If

            Dim PomWhere As String = ""

            ' As in document mode, the TOP(1000) cap only applies when there is no search text.
            If TextBox_SzukajElem.Text.Trim <> "" Then

                PomWhere = " ( " & Pom_Where_TextBox_SzukajElem(True) & " ) "

            Else
                If CheckBox_Top1000.Checked = True Then

                    pom = " TOP (1000) " & pom

                End If

            End If

            Dim Tab As DataTable = Tabela_Select(pom, pom_from, pom_where, pom_order_by, False, 0)

            Dim pom_row As DataRow() = Nothing
            If CheckBox_Dostepne.Checked = True Then
                pom_row = Tab.Select(" ( tre_IloscJM > 0 ) " & IIf(PomWhere.Trim <> "", " and " & PomWhere, ""))
            Else
                pom_row = Tab.Select(PomWhere)
            End If


            Dim Tab_wyniki As DataTable = Tab.Copy
            Tab_wyniki.BeginLoadData()
            Tab_wyniki.Rows.Clear()
            For Each r As DataRow In pom_row
                Tab_wyniki.ImportRow(r)
            Next
            Tab_wyniki.EndLoadData()
            Tab_wyniki.AcceptChanges()
            DGV_Elem.DataSource = Tab_wyniki


            If DGV_Elem.RowCount > 0 Then
                For Each w As DataGridViewRow In DGV_Elem.Rows
                    ' NULL or negative stock is shown as 0. OrElse makes sure the < 0 comparison
                    ' never sees DBNull.
                    If IsDBNull(w.Cells("DGV_Elem_Ilosc").Value) OrElse w.Cells("DGV_Elem_Ilosc").Value < 0 Then
                        w.Cells("DGV_Elem_Ilosc").Value = 0
                    End If

                    ' With a stock option the label count equals the (clamped) stock; otherwise
                    ' the default count is used.
                    If RB_Ilosc_Dost.Checked Or RB_Ilosc_Fizyczna.Checked Then
                        w.Cells("DGV_Elem_Etykiet").Value = w.Cells("DGV_Elem_Ilosc").Value
                    Else
                        w.Cells("DGV_Elem_Etykiet").Value = NumericUpDown_Domyslnie.Value
                    End If

                Next
            End If
            ' Same one-row auto-print and search reset as in document mode.
            If RB_Ilosc_Z_Reka.Checked Then
                If DGV_Elem.RowCount = 1 Then
                    If CheckBox1.Checked Then
                        Drukuj()

                        TextBox_SzukajElem.Text = ""
                        TextBox_SzukajElem.Select()
                        TextBox_SzukajElem.Focus()
                        TSL_Status.Text = ""
                    End If
                End If
            End If
        End If


        ' Restores each column's saved width. The key is "DGV_Elem_" plus "RB_Cennik_" in
        ' price-list mode plus the column name, so each mode keeps its own widths. The stored
        ' value is comma-separated and its third field is the width: for example "a,b,150" gives
        ' 150.
        For Each k As DataGridViewColumn In DGV_Elem.Columns

            Try
                Dim s As String = JK_Rejestry.Rejestr_OdczytajPath("Ustawienia okien", "DGV_Elem_" & IIf(RB_Cennik.Checked, "RB_Cennik_", "") & k.Name, False)
                If s Is Nothing Then s = ""
                If s.Trim <> "" Then
                    s = s.Split(",")(2)
                    k.Width = s

                End If
            Catch ex As Exception
                ' A value with fewer than three fields or a non-numeric width lands here, and that
                ' column keeps its current width.
                oo()
            End Try
        Next


    End Sub
    ''' <summary>
    ''' Turns the element search text into a DataTable filter that ORs a substring match over every
    ''' column listed in DGV_Elem_Filtrowanie. For example, text "ab" with bound columns TrE_TwrKod
    ''' and TrE_TwrNazwa gives Convert(TrE_TwrKod,'System.String') like '%ab%' or
    ''' Convert(TrE_TwrNazwa,'System.String') like '%ab%'.
    ''' </summary>
    Private Function Pom_Where_TextBox_SzukajElem(ByVal _Elem As Boolean) As String

        Dim pom_where As String = ""
        Dim pom As String = ""


        If _Elem = True Then

            Dim pom_znaleziona As Boolean = False
            ' DGV_Elem_Filtrowanie holds header texts, so each one is mapped to a column name by
            ' matching HeaderText, and the first match wins.
            For Each k As String In DGV_Elem_Filtrowanie

                For Each c As DataGridViewColumn In DGV_Elem.Columns

                    If c.HeaderText = k Then
                        pom = c.Name
                        pom_znaleziona = True
                        Exit For
                    End If

                Next

                If pom_znaleziona = True Then
                    ' Only visible columns with a data binding are searched, because the filter
                    ' must name a column of the bound table.
                    If DGV_Elem.Columns(pom).Visible = True AndAlso DGV_Elem.Columns(pom).DataPropertyName.Trim <> "" Then

                        If pom_where.Trim <> "" Then

                            pom_where = pom_where & " or "

                        End If

                        ' Single quotes in the search text are doubled so they stay inside the
                        ' LIKE literal, and *, %, [ and ] are bracketed so they match themselves.
                        pom_where = pom_where & " Convert( " & DGV_Elem.Columns(pom).DataPropertyName & " , 'System.String') like '%" & System.Text.RegularExpressions.Regex.Replace(TextBox_SzukajElem.Text.Trim.Replace("'", "''"), "[\[\]*%]", "[$0]") & "%' "

                    End If
                End If
            Next

        Else

            ' With _Elem False no condition is built and an empty string is returned.
            oo()

        End If

        Return pom_where

    End Function

    ''' <summary>
    ''' A label change re-checks the folders, except while the form is loading.
    ''' </summary>
    Private Sub ComboBox_Etykieta_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Etykieta.SelectedIndexChanged

        If _Load Then Exit Sub

        sprawdz_foldery()


    End Sub
    ''' <summary>
    ''' Re-runs the document search with the current search text.
    ''' </summary>
    Private Sub Button_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Szukaj.Click

        Odswiez_DGV_Dok()

    End Sub
    ''' <summary>
    ''' Clears the document search text, then reloads the unfiltered document list.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        TextBox_Szukaj.Text = ""
        Odswiez_DGV_Dok()

    End Sub
    ''' <summary>
    ''' Re-applies the element search and the other filters by rebuilding the element grid.
    ''' </summary>
    Private Sub Button_Filtruj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Filtruj.Click

        Odswiez_DGV_Elem()

    End Sub
    ''' <summary>
    ''' Clears the element search text so the grid rebuilds without the text condition.
    ''' </summary>
    Private Sub Button_FiltrujKasuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FiltrujKasuj.Click

        TextBox_SzukajElem.Text = ""
        Odswiez_DGV_Elem()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and for the one being set; the
    ''' Checked test makes only the newly chosen button act. The choice is saved unless the form is
    ''' loading.
    ''' </summary>
    Private Sub RB_WZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_WZ.CheckedChanged
        If RB_WZ.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)
            pom_typ_dok = 306
            Odswiez_DGV_Dok()
        End If
    End Sub
    Private Sub RB_PW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PW.CheckedChanged
        If RB_PW.Checked Then
            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            pom_typ_dok = 303
            Odswiez_DGV_Dok()
        End If

    End Sub
    Private Sub RB_FS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_FS.CheckedChanged
        If RB_FS.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            pom_typ_dok = 302
            Odswiez_DGV_Dok()
        End If

    End Sub

    Private Sub RB_RW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_RW.CheckedChanged
        If RB_RW.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            pom_typ_dok = 304
            Odswiez_DGV_Dok()
        End If

    End Sub
    Private Sub RB_FZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_FZ.CheckedChanged
        If RB_FZ.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            pom_typ_dok = 301
            Odswiez_DGV_Dok()
        End If

    End Sub
    Private Sub RB_PA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PA.CheckedChanged
        If RB_PA.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            pom_typ_dok = 305
            Odswiez_DGV_Dok()
        End If

    End Sub
    ''' <summary>
    ''' One handler for five buttons. It reads Checked and Name from sender through late binding,
    ''' and the matched name picks the document-type code.
    ''' </summary>
    Private Sub RB_BO_MM_PWP_RO_RWS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_BO.CheckedChanged, RB_MM.CheckedChanged, RB_PWP.CheckedChanged, RB_RO.CheckedChanged, RB_RWS.CheckedChanged
        If sender.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            Select Case sender.Name
                Case "RB_BO" : pom_typ_dok = 310
                Case "RB_MM" : pom_typ_dok = 312
                Case "RB_PWP" : pom_typ_dok = 317
                Case "RB_RO" : pom_typ_dok = 308
                Case "RB_RWS" : pom_typ_dok = 318
            End Select
            Odswiez_DGV_Dok()
        End If

    End Sub

    ''' <summary>
    ''' The price-list mode: no document, the products with the stock of the chosen warehouse. Its
    ''' controls are on only while it is chosen.
    ''' </summary>
    Private Sub RB_Cennik_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Cennik.CheckedChanged
        ComboBox_Magazyn.Enabled = RB_Cennik.Checked
        RB_Ilosc_Dost.Enabled = RB_Cennik.Checked
        RB_Ilosc_Fizyczna.Enabled = RB_Cennik.Checked
        CheckBox_Dostepne.Enabled = RB_Cennik.Checked
        If RB_Cennik.Checked Then

            If _Load = False Then Zapamietaj_Rodzaj_Dok(sender)

            ' -1 makes Odswiez_DGV_Elem take the product-list branch. The element grid is
            ' refreshed here directly because that branch does not depend on a selected document.
            pom_typ_dok = -1
            Odswiez_DGV_Dok()
            Odswiez_DGV_Elem()
            Button_Drukuj.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Skipped while loading; otherwise re-checks the folders and then runs Pom__Load.
    ''' </summary>
    Private Sub ComboBox_Firma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Firma.SelectedIndexChanged
        If _Load Then Exit Sub

        sprawdz_foldery()
        Pom__Load()


    End Sub

End Class
