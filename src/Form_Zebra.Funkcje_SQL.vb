' Keeps three SQL Server functions present in the database and handles the form's control events.
' Funkcje_SQL looks each function up in sys.objects and creates only those not found, so repeated
' calls leave existing functions untouched. The event handlers save the chosen document type and
' grid column widths to the registry and refresh the document and element grids.
' Podziel_Dlugie_Wyrazy breaks over-long words in a name into pieces of a set length.
Imports JK_Bibliotekax_4.Module_JK_Tabele

Partial Public Class Form_Zebra
    Inherits JK_Bibliotekax_4.Form_Pusta


    Public Sub Funkcje_SQL()
        Dim pom_sql As String = ""

        ' An empty result from sys.objects means the function is absent. The table function finds,
        ' per item and warehouse, the latest TwI_Data not later than @Data, joins back to that
        ' row, and returns available stock as quantity minus reservations (for example 10 − 3 =
        ' 7), filtered to the given item and warehouse. @Data must be text that CONVERT style 102
        ' accepts.
        Dim Tabela_SQL As DataTable = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_Dostepne_MAG_TWR]') ", "", False, 0)
        If Tabela_SQL.Rows.Count = 0 Then
            pom_sql = "CREATE FUNCTION [dbo].[JK_Dostepne_MAG_TWR](@Data varchar(50), @MAG_ID int, @Twr_ID int) " & vbCrLf _
            & "RETURNS TABLE  with encryption " & vbCrLf _
            & "AS" & vbCrLf _
            & "Return" & vbCrLf _
            & "(" & vbCrLf _
            & "SELECT  CDN.Towary.Twr_TwrId as TwrId, Magazyny.Mag_MagId as MagId, CDN.Towary.Twr_Kod as Kod, CDN.TwrIlosci.TwI_Ilosc - CDN.TwrIlosci.TwI_Rezerwacje AS Dostepne, CDN.TwrIlosci.TwI_Ilosc as Ilosc, CDN.TwrIlosci.TwI_Braki as Braki, CDN.TwrIlosci.TwI_Rezerwacje as Rezerwacje, CDN.TwrIlosci.TwI_Zamowienia as Zamowienia, Magazyny.Mag_Symbol as MagSymbol" & vbCrLf _
            & "FROM         CDN.TwrIlosci INNER JOIN (SELECT TwrIlosci_1.TwI_TwrId AS IDTOWARU, TwrIlosci_1.TwI_MagId AS MAGID, MAX(TwrIlosci_1.TwI_Data) AS OSTDATA FROM CDN.TwrIlosci AS TwrIlosci_1 INNER JOIN CDN.Magazyny AS Magazyny_1 ON Magazyny_1.Mag_MagId = TwrIlosci_1.TwI_MagId WHERE (TwrIlosci_1.TwI_Data <= CONVERT(DATETIME, @Data, 102)) GROUP BY TwrIlosci_1.TwI_TwrId, TwrIlosci_1.TwI_MagId) AS OSTSTANY ON OSTSTANY.IDTOWARU = CDN.TwrIlosci.TwI_TwrId AND OSTSTANY.OSTDATA = CDN.TwrIlosci.TwI_Data AND" _
            & " OSTSTANY.MAGID = CDN.TwrIlosci.TwI_MagId INNER JOIN CDN.Magazyny AS Magazyny ON Magazyny.Mag_MagId = CDN.TwrIlosci.TwI_MagId INNER JOIN CDN.Towary ON CDN.TwrIlosci.TwI_TwrId = CDN.Towary.Twr_TwrId" & vbCrLf _
            & "WHERE TwI_TwrId=@Twr_ID and Mag_MagId=@MAG_ID" & vbCrLf _
            & ")" & vbCrLf

            Tabela_WykonajPolecenie(pom_sql, False, 0)
        End If



        Tabela_SQL = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_Dostepne_MAG_TWR_Scalar]') ", "", False, 0)
        If Tabela_SQL.Rows.Count = 0 Then
            ' The scalar variant takes the newest row on or before @Data through TOP 1 with
            ' descending date order. A zero result is turned into NULL (quantity 5, reservations 5
            ' gives NULL), so callers get NULL both when no row exists and when nothing is
            ' available.
            pom_sql = "CREATE FUNCTION [dbo].[JK_Dostepne_MAG_TWR_Scalar](@Data varchar(50), @MAG_ID int, @Twr_ID int) " _
                & "RETURNS decimal(18,4) With encryption " & vbCrLf _
                & "AS " & vbCrLf _
                & "BEGIN " & vbCrLf _
                & "DECLARE @TwIIlosc decimal(18,4) " & vbCrLf _
                & "SELECT TOP 1 @TwIIlosc = TwI_Ilosc - TwI_Rezerwacje From CDN.TwrIlosci Where TwI_TwrId = @Twr_ID And TwI_MagId = @MAG_ID And TwI_Data <= CONVERT(DATETIME, @Data, 102)  ORDER BY TwI_Data DESC " & vbCrLf _
                & "IF @TwIIlosc =0 " & vbCrLf _
                & "SELECT @TwIIlosc= null " & vbCrLf _
                & "RETURN @TwIIlosc " & vbCrLf _
                & "END" & vbCrLf
            Tabela_WykonajPolecenie(pom_sql, False, 0)
        End If

        Tabela_SQL = Tabela_Select("*", "sys.objects", "object_id = OBJECT_ID(N'[dbo].[JK_FizycznaIlosc_MAG_TWR_Scalar]') ", "", False, 0)
        If Tabela_SQL.Rows.Count = 0 Then
            ' Same lookup as the scalar above, but it returns the physical quantity without
            ' subtracting reservations; zero is likewise returned as NULL.
            pom_sql = "CREATE FUNCTION [dbo].[JK_FizycznaIlosc_MAG_TWR_Scalar](@Data varchar(50), @MAG_ID int, @Twr_ID int) " _
                & "RETURNS decimal(18,4) With encryption " & vbCrLf _
                & "AS " & vbCrLf _
                & "BEGIN " & vbCrLf _
                & "DECLARE @TwIIlosc decimal(18,4) " & vbCrLf _
                & "SELECT TOP 1 @TwIIlosc = TwI_Ilosc From CDN.TwrIlosci Where TwI_TwrId = @Twr_ID And TwI_MagId = @MAG_ID And TwI_Data <= CONVERT(DATETIME, @Data, 102)  ORDER BY TwI_Data DESC " & vbCrLf _
                & "IF @TwIIlosc =0 " & vbCrLf _
                & "SELECT @TwIIlosc= null " & vbCrLf _
                & "RETURN @TwIIlosc " & vbCrLf _
                & "END" & vbCrLf
            Tabela_WykonajPolecenie(pom_sql, False, 0)
        End If
    End Sub

    Private Sub Zapamietaj_Rodzaj_Dok(_RadioButton As RadioButton)
        ' Stores the checked radio button's name in the registry under a fixed key.
        JK_Bibliotekax_4.JK_Rejestry.Rejestr_Zapisz("Wybrany typ dokumentu", _RadioButton.Name, False)
    End Sub

    Private Sub RB_PZ_CheckedChanged(sender As Object, e As EventArgs) Handles RB_PZ.CheckedChanged
        If RB_PZ.Checked = True Then
            ' While _Load is set the choice is applied but not saved.
            If Not _Load Then Zapamietaj_Rodzaj_Dok(sender)
            ' pom_typ_dok is set before the refresh so the grid is reloaded for the newly chosen
            ' document type.
            pom_typ_dok = 307
            Odswiez_DGV_Dok()
        End If
    End Sub

    ''' <summary>
    ''' Each of these controls changes what the element grid shows, so one handler refreshes it for
    ''' all of them.
    ''' </summary>
    Private Sub RB_Ilosc_Z_Dok_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Ilosc_Z_Dok.CheckedChanged, RB_Ilosc_Z_Reka.CheckedChanged, RB_Ilosc_Dost.CheckedChanged, CheckBox_Nazyw_z_Dokumentu.CheckedChanged, ComboBox_Magazyn.SelectedIndexChanged, CheckBox1.CheckedChanged
        Odswiez_DGV_Elem()
    End Sub

    Private Sub DGV_Dok_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DGV_Dok.ColumnWidthChanged, DGV_Elem.ColumnWidthChanged
        If _Load Then Exit Sub

        ' The width is clamped to the column's minimum. A width of 20 with a minimum of 40 is
        ' saved as "-1,-1,40,-1".
        Dim pom_szer As String = "-1,-1," & IIf(e.Column.Width < e.Column.MinimumWidth, e.Column.MinimumWidth, e.Column.Width) & ",-1"
        ' The price-list mode gets its own key, so its column widths are kept apart from the other
        ' mode. Each grid's widths are kept under its own name.
        JK_Bibliotekax_4.JK_Rejestry.Rejestr_ZapiszPath("Ustawienia okien", sender.Name & "_" & IIf(RB_Cennik.Checked, "RB_Cennik_", "") & e.Column.Name, pom_szer, False)
    End Sub

    Private Sub DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DGV_Dok.SelectionChanged
        Odswiez_DGV_Elem()
        ' Printing is allowed with a selected document, or with no selection when pom_typ_dok is
        ' negative.
        Button_Drukuj.Enabled = DGV_Dok.SelectedRows.Count > 0 Or pom_typ_dok < 0
    End Sub

    Private Sub Button_Odswiez_Click(sender As Object, e As EventArgs) Handles Button_Odswiez.Click
        Odswiez_DGV_Dok()
    End Sub

    Private Sub DGV_Elem_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGV_Elem.CellBeginEdit
        ' Begin-edit, value-changed and end-edit handling is passed to shared library routines
        ' together with the form and the grid.
        JK_CellBeginEdit(Me, sender, e)
    End Sub

    Private Sub DGV_Elem_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Elem.CellValueChanged
        JK_CellValueChanged(Me, DGV_Elem, sender, e)
    End Sub

    Private Sub DGV_Elem_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Elem.CellEndEdit
        JK_CellEndEdit(Me, DGV_Elem, sender, e)
    End Sub

    ''' <summary>
    ''' Each word longer than the limit is cut into its first pom_ile_znakow_Nazwa characters and
    ''' the rest. If any remainder is still too long, the whole result is split again by recursion.
    ''' For example, "ABCDEFGHIJ" with limit 4 becomes "ABCD EFGHIJ" and then "ABCD EFGH IJ".
    ''' </summary>
    Private Function Podziel_Dlugie_Wyrazy(ByRef pom_nazwa As String, pom_ile_znakow_Nazwa As Integer) As String
        Podziel_Dlugie_Wyrazy = ""

        Dim pom_sprawdz As Boolean = False
        Dim pom_rozdziel_nazwa = pom_nazwa.Split(" ")
        Dim pom_nazwa_nowa As String = ""
        For Each item As String In pom_rozdziel_nazwa
            If item.Length > pom_ile_znakow_Nazwa Then
                pom_nazwa_nowa = pom_nazwa_nowa & " " & Mid(item, 1, pom_ile_znakow_Nazwa) & " " & Mid(item, pom_ile_znakow_Nazwa + 1)
                If Mid(item, pom_ile_znakow_Nazwa + 1).Length > pom_ile_znakow_Nazwa Then pom_sprawdz = True
            Else
                pom_nazwa_nowa = pom_nazwa_nowa & " " & item
            End If
        Next
        'Jeżeli w którymś ze słów, literek dalej jest więcej niż powinno być w wierszu to powtórz podział
        If pom_sprawdz Then pom_nazwa_nowa = Podziel_Dlugie_Wyrazy(pom_nazwa_nowa.Trim, pom_ile_znakow_Nazwa)
        ' Trim drops the space added before the first word.
        Podziel_Dlugie_Wyrazy = pom_nazwa_nowa.Trim
    End Function
End Class
