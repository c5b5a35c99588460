Imports JK_Bibliotekax_4

Public Class Testy_Start

    Public Sub New()
        Ustawienia()
    End Sub

    <Fact>
    Public Sub Okno_Po_Zalogowaniu_Ma_Firme_Wzor_I_Dokumenty()
        ' A wrong password for ADMIN is queued. The test still expects a working window, exactly
        ' one error message with two leading line breaks, the default firm and label file, and the
        ' admin menus and net price column visible.
        Logowania.Enqueue({"ADMIN", "zle"})
        Dim Okno = Otworz()
        NaUI(Sub()
                 Assert.Equal({vbCrLf & vbCrLf & "Błędny operator lub hasło!"}, Komunikaty)
                 Assert.Equal("Firma", K(Of ComboBox)(Okno, "ComboBox_Firma").Text)
                 Assert.Equal("TORVITRO.txt", K(Of ComboBox)(Okno, "ComboBox_Etykieta").Text)
                 Assert.Equal({"PZ/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
                 Assert.True(Okno.TSMI_Operatorzy.Visible And Okno.TSMI_Konfiguracja.Visible)
                 Assert.True(Okno.DGV_Elem.Columns("DGV_Elem_CNetto").Visible)
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Operator_Bez_Cen_Ma_Tylko_Swoje_Typy_Dokumentow()
        ' The kasjer login must raise no message, hide all three price columns and both admin
        ' menus, and enable only three document types.
        Logowania.Enqueue({"kasjer", "kasjer1"})
        Dim Okno = Otworz()
        NaUI(Sub()
                 Assert.Empty(Komunikaty)
                 Assert.False(Okno.DGV_Elem.Columns("DGV_Elem_CNetto").Visible Or Okno.DGV_Elem.Columns("DGV_Elem_CBrutto").Visible Or Okno.DGV_Elem.Columns("DGV_Elem_Cena2").Visible)
                 ' Sorting the names makes the comparison independent of the order of the controls
                 ' in Panel1.
                 Dim Wlaczone = K(Of Panel)(Okno, "Panel1").Controls.OfType(Of RadioButton).Where(Function(r) r.Enabled).Select(Function(r) r.Name).OrderBy(Function(n) n)
                 Assert.Equal({"RB_PZ", "RB_WZ", "RB_ZD"}, Wlaczone)
                 Assert.False(Okno.TSMI_Operatorzy.Visible Or Okno.TSMI_Konfiguracja.Visible)
                 Assert.Equal({"PZ/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
             End Sub)
        Zamknij(Okno)
    End Sub

    <Fact>
    Public Sub Operator_Bez_Zadnego_Typu_Konczy_Program()
        ' An operator with no document types must stop the program with this message before "OKNO"
        ' ever appears in the output.
        Dim Wyjscie = Testy_Drukowanie.Program("", Operator_Haslo:="GOSC/gosc1")
        Assert.Contains("Brak dostępnych typów dokumentów do drukowania!", Wyjscie)
        Assert.DoesNotContain("OKNO", Wyjscie)
    End Sub

    <Fact>
    Public Sub Zapamietany_Typ_Sortowanie_I_Filtry_Dat_Z_Ustawien()
        ' The stored settings preselect RB_PZ, sort DGV_Dokument descending and use a 30-day
        ' window, so PZ/2 is listed before PZ/1.
        JK_Rejestry.Rejestr_Zapisz("Wybrany typ dokumentu", "RB_PZ")
        JK_Rejestry.Rejestr_Zapisz("Sortowanie_kolumna", "DGV_Dokument")
        JK_Rejestry.Rejestr_Zapisz("Sortowanie_kolumna1", "Descending")
        JK_Rejestry.Rejestr_Zapisz("Pokazuj dokumenty z datą od dzisiaj minus ilość dni", "30")
        Dim Okno = Otworz()
        NaUI(Sub()
                 Assert.True(K(Of RadioButton)(Okno, "RB_PZ").Checked)
                 Assert.Equal({"PZ/2/2026", "PZ/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument"))
             End Sub)
        Zamknij(Okno)
        ' The extra filter is cleared and a fixed from-date five days back is stored. The
        ' descending sort still applies, and the list becomes PZ/3 then PZ/1.
        JK_Rejestry.Rejestr_Zapisz("Dodatkowy filtr dokumentów", "")
        JK_Rejestry.Rejestr_Zapisz("Pokazuj dokumenty z datą większą od", Format(Today.AddDays(-5), "yyyy-MM-dd"))
        Okno = Otworz()
        NaUI(Sub() Assert.Equal({"PZ/3/2026", "PZ/1/2026"}, Kolumna(Okno.DGV_Dok, "DGV_Dokument")))
        Zamknij(Okno)
    End Sub

End Class
