' Stand-in for the maker's library JK_Bibliotekax_4: the connection to the Optima databases, the
' licence and the change of company. The licence server is replaced by one that always refuses:
' the program runs as a demo.
Imports Npgsql

Public Module Module_JK_Licencja

    Public _Sprawdzac_Wersje As Boolean = True
    Public _Wymus_Pobranie_Licencji As Boolean = False
    Public _Czy_Wersja_Demo As Boolean = True
    Public _Licencja_WersjaNr As Integer = 0
    Public _Serwer_Baza_Akronim As String = ""
    ''' <summary>The company whose label folder Drukuj reads the templates from.</summary>
    Public __OPT_Baza As String = ""

    ''' <summary>
    ''' Connects to the configuration database and to the company database named by "Serwer_Baza",
    ''' on the server, with the user and password of the settings "Serwer", "Serwer_Uzytkownik" and
    ''' "Serwer_Haslo". On failure it says why and sets _Form.Tag to False, else to True.
    ''' </summary>
    Public Sub Ustal_Connection(_Form As Form, _Flaga As Boolean, _Moduly As String, _Flaga2 As Boolean)
        Dim pom_serwer As String = "Host=" & Rejestr_Odczytaj_DopiszJakNieMa("Serwer", "localhost") & ";Username=" & Rejestr_Odczytaj_DopiszJakNieMa("Serwer_Uzytkownik", "torvitro") & ";Password=" & Rejestr_Odczytaj_DopiszJakNieMa("Serwer_Haslo", "torvitro") & ";Database="
        _Connection_Konfiguracja = pom_serwer & "CDN_KNF_Konfiguracja"
        _Connection_Firma = pom_serwer & Rejestr_Odczytaj("Serwer_Baza").ToString.Trim
        _Form.Tag = True
        For Each pom_polaczenie As String In New String() {_Connection_Konfiguracja, _Connection_Firma}
            Try
                Using Polaczenie As New NpgsqlConnection(pom_polaczenie)
                    Polaczenie.Open()
                End Using
            Catch ex As Exception
                JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Brak połączenia z bazą danych!||" & ex.Message)
                _Form.Tag = False
                Exit Sub
            End Try
        Next
        _Serwer_Baza_Akronim = Replace(Rejestr_Odczytaj("Serwer_Baza").ToString.Trim, "CDN_", "")
        __OPT_Baza = _Serwer_Baza_Akronim
        If _Wymus_Pobranie_Licencji Then Pobierz_Licencje()
    End Sub

    ''' <summary>The licence server's stand-in: it always refuses, so the program runs as a demo.</summary>
    Private Sub Pobierz_Licencje()
        _Czy_Wersja_Demo = True
        _Licencja_WersjaNr = 0
        Form_Status_Dodaj_Opis_Debug("Brak licencji - wersja demonstracyjna.")
    End Sub

End Module

Public Module JK_Wielofirmowosc_Module

    Public JK_OPT_Wielofirmowosc_Czy_Nowa As Boolean = False

    ''' <summary>
    ''' When the form's ComboBox_Firma selection changes, the company connection switches to the
    ''' chosen company's database (its Baz_Dostep) and __OPT_Baza to its name.
    ''' </summary>
    Public Sub JK_OPT_Wielofirmowosc(_Form As Form, _Flaga As Boolean)
        Dim ComboBox_Firma As ComboBox = _Form.Controls.Find("ComboBox_Firma", True)(0)
        AddHandler ComboBox_Firma.SelectedIndexChanged,
            Sub()
                If ComboBox_Firma.SelectedIndex < 0 OrElse Not TypeOf ComboBox_Firma.SelectedValue Is String Then Exit Sub
                _Connection_Firma = Left(_Connection_Firma, InStrRev(_Connection_Firma, "Database=") + 8) & ComboBox_Firma.SelectedValue
                __OPT_Baza = ComboBox_Firma.Text
            End Sub
    End Sub

End Module
