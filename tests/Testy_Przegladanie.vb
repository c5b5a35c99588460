Imports JK_Bibliotekax_4

Public Class Testy_Przegladanie

    ''' <summary>
    ''' xUnit creates a new instance of the class for every Fact, so Ustawienia runs before each
    ''' test and each one starts from the state it sets up.
    ''' </summary>
    Public Sub New()
        Ustawienia()
    End Sub

    <Fact>
    Public Sub Dolaczone_Typy_Dokumentow_Listuja_Swoje_Dokumenty()
        Dim Okno = Otworz()
        NaUI(Sub()
                 ' Each type is selected in turn. The document grid must then hold exactly that
                 ' type's single document, and the stored "Wybrany typ dokumentu" value must name
                 ' the checked radio button. Switching types therefore both reloads the list and
                 ' saves the choice.
                 For Each Typ In {"BO", "MM", "PWP", "RO", "RWS"}
                     K(Of RadioButton)(Okno, "RB_" & Typ).Checked = True
                     Assert.Equal({Typ & "/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                     Assert.Equal("RB_" & Typ, JK_Rejestry.Rejestr_Odczytaj("Wybrany typ dokumentu"))
                 Next
                 ' Komunikaty is checked only once, after all five switches, so no type change may
                 ' raise a message.
                 Assert.Empty(Komunikaty)
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Szukanie_Dokumentu_I_Button1_Przywraca_Wszystkie()
        Dim Okno = Otworz()
        NaUI(Sub()
                 K(Of RadioButton)(Okno, "RB_FS").Checked = True
                 ' "nie ma" matches no FS document, which gives an empty grid as the baseline
                 ' before a matching search.
                 K(Of TextBox)(Okno, "TextBox_Szukaj").Text = "nie ma"
                 Okno.Button_Szukaj.PerformClick()
                 Assert.Empty(Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                 ' Yesterday's date in yyyy-MM-dd form finds the one FS document, so the search
                 ' also matches on dates and not only on document text.
                 K(Of TextBox)(Okno, "TextBox_Szukaj").Text = Format(Today.AddDays(-1), "yyyy-MM-dd")
                 Okno.Button_Szukaj.PerformClick()
                 Assert.Equal({"FS/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                 ' The grid is emptied again before Button1 is clicked. The final assertions
                 ' therefore prove that Button1 clears the search box and reloads every document,
                 ' rather than just keeping an earlier result.
                 K(Of TextBox)(Okno, "TextBox_Szukaj").Text = "nie ma"
                 Okno.Button_Szukaj.PerformClick()
                 Okno.Button1.PerformClick()
                 Assert.Equal("", K(Of TextBox)(Okno, "TextBox_Szukaj").Text)
                 Assert.Equal({"FS/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Cennik_Listuje_Stany_Magazynow_A_Typ_Dokumentu_Wylacza_Jego_Opcje()
        Dim Okno = Otworz()
        NaUI(Sub()
                 Dim Magazyn = K(Of ComboBox)(Okno, "ComboBox_Magazyn")
                 ' Checking RB_Cennik must enable the warehouse, availability and quantity
                 ' controls and printing, empty the document grid, and list three item codes in
                 ' this order.
                 K(Of RadioButton)(Okno, "RB_Cennik").Checked = True
                 Assert.True(Magazyn.Enabled And K(Of CheckBox)(Okno, "CheckBox_Dostepne").Enabled And K(Of RadioButton)(Okno, "RB_Ilosc_Fizyczna").Enabled)
                 Assert.True(Okno.Button_Drukuj.Enabled)
                 Assert.Empty(Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                 Assert.Equal({"MLEKO1", "PIWO", "WODA05"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Kod"))
                 K(Of RadioButton)(Okno, "RB_Ilosc_Dost").Checked = True
                 ' Val makes the comparison numeric, so cell formatting does not matter. The
                 ' available-quantity counts 8, 0, 0 become 10, 0, 4 for physical quantity, with
                 ' the rows in the same order.
                 Assert.Equal({"8", "0", "0"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Etykiet").Select(Function(x) Val(x).ToString))
                 K(Of RadioButton)(Okno, "RB_Ilosc_Fizyczna").Checked = True
                 Assert.Equal({"10", "0", "4"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Etykiet").Select(Function(x) Val(x).ToString))
                 ' Choosing the SKLEP warehouse changes DGV_Elem_Ilosc to 3, 6, 0 for the same
                 ' three codes.
                 Magazyn.Text = "SKLEP"
                 Assert.Equal({"3", "6", "0"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Ilosc").Select(Function(x) Val(x).ToString))
                 K(Of RadioButton)(Okno, "RB_Ilosc_Dost").Checked = True
                 K(Of CheckBox)(Okno, "CheckBox_Dostepne").Checked = True
                 ' With available quantity and CheckBox_Dostepne both on, filtering leaves only
                 ' MLEKO1 and PIWO, with label counts 3 and 5.
                 Okno.Button_Filtruj.PerformClick()
                 Assert.Equal({"MLEKO1", "PIWO"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Kod"))
                 Assert.Equal({"3", "5"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Etykiet").Select(Function(x) Val(x).ToString))
                 Assert.Equal("RB_Cennik", JK_Rejestry.Rejestr_Odczytaj("Wybrany typ dokumentu"))
                 ' Moving back to a document type must disable every price-list option again and
                 ' show that type's document.
                 K(Of RadioButton)(Okno, "RB_WZ").Checked = True
                 Assert.False(Magazyn.Enabled Or K(Of CheckBox)(Okno, "CheckBox_Dostepne").Enabled Or K(Of RadioButton)(Okno, "RB_Ilosc_Dost").Enabled)
                 Assert.Equal({"WZ/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                 Assert.Empty(Komunikaty)
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Filtruj_Zaweza_Pozycje_A_FiltrujKasuj_Je_Przywraca()
        Dim Okno = Otworz()
        NaUI(Sub()
                 ' Selecting the first document fills the item grid with its three positions, in
                 ' the order asserted here.
                 Okno.DGV_Dok.Rows(0).Selected = True
                 Assert.Equal({"MLEKO1", "WODA05", "PIWO"}, Kolumna(Okno.DGV_Elem, "DGV_Elem_Kod"))
                 Dim Szukaj = K(Of TextBox)(Okno, "TextBox_SzukajElem")
                 ' Each of the four patterns must narrow the grid to exactly one row. The last
                 ' pattern, "2%", leaves MLEKO1.
                 For Each Wzor In {"woda05", "PIWO jasne", "5900000000011", "2%"}
                     Szukaj.Text = Wzor
                     Okno.Button_Filtruj.PerformClick()
                     Assert.Equal(1, Okno.DGV_Elem.Rows.Count)
                 Next
                 Assert.Equal("MLEKO1", Kolumna(Okno.DGV_Elem, "DGV_Elem_Kod")(0))
                 ' FiltrujKasuj must clear the item search text and bring back all three rows.
                 Okno.Button_FiltrujKasuj.PerformClick()
                 Assert.Equal("", Szukaj.Text)
                 Assert.Equal(3, Okno.DGV_Elem.Rows.Count)
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Szerokosci_Kolumn_Obu_Siatek_Wracaja_W_Nowym_Oknie()
        Dim Okno = Otworz()
        NaUI(Sub()
                 Okno.DGV_Dok.Rows(0).Selected = True
                 ' The new widths are set in one window, which is then closed. A freshly opened
                 ' window must show the same values, so the widths of both grids must outlast the
                 ' window.
                 Okno.DGV_Dok.Columns("DGV_Dokument").Width = 151
                 Okno.DGV_Elem.Columns("DGV_Elem_Nazwa").Width = 263
             End Sub)
        Zamknij(Okno)
        Okno = Otworz()
        NaUI(Sub()
                 Assert.Equal(151, Okno.DGV_Dok.Columns("DGV_Dokument").Width)
                 Assert.Equal(263, Okno.DGV_Elem.Columns("DGV_Elem_Nazwa").Width)
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Przyciski_Filtra_Ida_Za_Edycja_Komorek()
        Dim Okno = Otworz()
        NaUI(Sub()
                 Okno.DGV_Dok.Rows(0).Selected = True
                 Dim Wiersze = Okno.DGV_Elem.Rows
                 ' Changing cells from " " and "x" must leave both filter buttons disabled. Each
                 ' cell change re-evaluates the buttons.
                 Wiersze(0).Cells("DGV_Elem_Kat").Value = " "
                 Wiersze(1).Cells("DGV_Elem_Kat").Value = "x"
                 Assert.False(Okno.Button_Filtruj.Enabled Or Okno.Button_FiltrujKasuj.Enabled)
                 ' "KAT" in the first row alone is not enough. Only after the second row also
                 ' changes to "y" are both buttons enabled.
                 Wiersze(0).Cells("DGV_Elem_Kat").Value = "KAT"
                 Assert.False(Okno.Button_Filtruj.Enabled)
                 Wiersze(1).Cells("DGV_Elem_Kat").Value = "y"
                 Assert.True(Okno.Button_Filtruj.Enabled And Okno.Button_FiltrujKasuj.Enabled)
                 Wiersze(0).Cells("DGV_Elem_Kat").Value = ""
                 ' With search text present, a change in the second row enables Filtruj. Once the
                 ' text is cleared and the row goes back to "x", Filtruj is disabled again.
                 K(Of TextBox)(Okno, "TextBox_SzukajElem").Text = "mleko"
                 Wiersze(1).Cells("DGV_Elem_Kat").Value = "z"
                 Assert.True(Okno.Button_Filtruj.Enabled)
                 K(Of TextBox)(Okno, "TextBox_SzukajElem").Text = ""
                 Wiersze(1).Cells("DGV_Elem_Kat").Value = "x"
                 Assert.False(Okno.Button_Filtruj.Enabled)
                 Okno.DGV_Elem.CurrentCell = Wiersze(0).Cells("DGV_Elem_Etykiet")
                 ' Entering edit mode enables both buttons. Filtruj is then disabled by hand, so
                 ' the final assert proves that EndEdit itself turns it back on.
                 Okno.DGV_Elem.BeginEdit(True)
                 Assert.True(Okno.Button_Filtruj.Enabled And Okno.Button_FiltrujKasuj.Enabled)
                 Okno.Button_Filtruj.Enabled = False
                 Okno.DGV_Elem.EndEdit()
                 Assert.True(Okno.Button_Filtruj.Enabled)
             End Sub)
        Zamknij(Okno)
    End Sub

End Class
