' Sets up and loads the label-printing form. The constructor registers the configurable settings
' and operator parameters, then opens the connection and ends the process if that fails. Load runs
' in order: login, operator rights for the menu, the price columns and the document-type buttons,
' then the company list. It then prepares the label folders and template list, runs an optional
' command-line print-and-exit, fills the warehouse list, checks the price type, restores the last
' document type and fills the document grid once. ComboBox_Firma.Text is shared state: the folder
' and template paths are built from it, so it must be set before those steps run.
Imports System.Data.SqlClient

Imports JK_Bibliotekax_4
Imports JK_Bibliotekax_4.Module_JK_CDN
Imports JK_Bibliotekax_4.Module_JK_Tabele
Imports JK_Bibliotekax_4.Module_Komunikat
Imports JK_Bibliotekax_4.JK_Funkcje_Graficzne
Imports JK_Bibliotekax_4.Module_JK_Licencja
Imports JK_Bibliotekax_4.Module_JK_DGV
Imports JK_Bibliotekax_4.Module_JK_Funkcje
Imports JK_Bibliotekax_4.JK_Struktury
Imports JK_Bibliotekax_4.JK_Rejestry
Imports JK_Bibliotekax_4.JK_Wielofirmowosc_Module
Imports JK_Bibliotekax_4.JK_Module1

Partial Public Class Form_Zebra
	Inherits JK_Bibliotekax_4.Form_Pusta

	''' <summary>
	''' Overwritten with TrN_TypDokumentu of the document passed on the command line.
	''' </summary>
	Dim pom_typ_dok As Integer = 307 'PZ
	''' <summary>
	''' Stays True while the form is loading; Pom__Load sets it to False as its last step.
	''' </summary>
	Dim _Load As Boolean = True
	''' <summary>
	''' This default is replaced in Load by the registry value of the wait setting, whose registered
	''' default is 500.
	''' </summary>
	Dim pom_czekaj As Integer = 5
	Dim pom_sciezka_zebra As String = ""
	Dim licznik As Integer = 0
	''' <summary>
	''' Defaults for the fields substituted for the EAN placeholders; in this file only the document
	''' field is reread from the registry, and only in the command-line path.
	''' </summary>
	Dim _EAN128_dodatkowy_ELEM As String = "Twr_EAN"
	Dim _EAN128_dodatkowy_DOK As String = "TrN_NumerPelny"
	Dim _EAN39_dodatkowy_ELEM As String = "Twr_EAN"
	Dim DGV_Elem_Filtrowanie As New List(Of String)

	Public Sub New()
		InitializeComponent()

		' Each AddNew registers a setting with its default value; the ComboBox form also passes
		' the allowed choices, e.g. the printer type picks ZEBRA, DATAMAX or GODEX, which later
		' decides the template extension and the default template copied.
		MyApp_Par_Dodatkowe.AddNew("Typ drukarki <ZEBRA/DATAMAX/GODEX>", "ZEBRA", "", MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, New String() {"ZEBRA", "DATAMAX", "GODEX"})
		MyApp_Par_Dodatkowe.AddNew("Ścieżka do drukarki", "\\localhost\zebra")
		MyApp_Par_Dodatkowe.AddNew("Adres drukarki GODEX", "127.0.0.1")
		MyApp_Par_Dodatkowe.AddNew("Czy ogonki", "Nie", "", MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, New String() {"Tak", "Nie"})
		MyApp_Par_Dodatkowe.AddNew("Cena do wydruku", "Detaliczna")
		MyApp_Par_Dodatkowe.AddNew("Cena do wydruku (dodatkowa - z cennika)", "Detaliczna")
		MyApp_Par_Dodatkowe.AddNew("Kod EAN z atrybutu", "Nie", "", MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, New String() {"Tak", "Nie"})
		MyApp_Par_Dodatkowe.AddNew("Atrybut z kodem EAN", "ATR_EAN")
		MyApp_Par_Dodatkowe.AddNew("Pole podstawiane jako @@EAN128_ELEM@@ (z pozycji / z towarów)", "Twr_EAN")
		MyApp_Par_Dodatkowe.AddNew("Pole podstawiane jako @@EAN128_DOK@@ (z dokumentu)", "Trn_NumerPelny")
		MyApp_Par_Dodatkowe.AddNew("Pole podstawiane jako @@EAN39_ELEM@@ (z pozycji / z towarów)", "Twr_EAN")
		MyApp_Par_Dodatkowe.AddNew("Ścieżka do etykiet", "c:\etykiety")
		MyApp_Par_Dodatkowe.AddNew("Ile znaków w lini", "19")
		MyApp_Par_Dodatkowe.AddNew("Ile znaków w lini opisu", "25")
		MyApp_Par_Dodatkowe.AddNew("Czekaj między etykietami (w milisekundach)", "500")
		MyApp_Par_Dodatkowe.AddNew("Zapytanie SQL 1 (@@sql1@@)", "select 1 as expr1")
		MyApp_Par_Dodatkowe.AddNew("Zapytanie SQL 2 (@@sql2@@)", "select 2 as expr2")
		MyApp_Par_Dodatkowe.AddNew("Zapytanie SQL 3 (@@sql3@@)", "select 3 as expr3")
		MyApp_Par_Dodatkowe.AddNew("Zapytanie SQL 4 (@@sql4@@)", "select 4 as expr4")
		MyApp_Par_Dodatkowe.AddNew("Zapytanie SQL 5 (@@sql5@@)", "select 5 as expr5")
		MyApp_Par_Dodatkowe.AddNew("Do ilu miejsc po przecinku zaokrąglać ceny całe", "2")
		MyApp_Par_Dodatkowe.AddNew("Pokazuj dokumenty z datą większą od", "2019-04-01")
		MyApp_Par_Dodatkowe.AddNew("Pokazuj dokumenty z datą od dzisiaj minus ilość dni", "5")
		MyApp_Par_Dodatkowe.AddNew("Przy pytaniu o ilość etykiet podstawiać ilość 1 czy z dokumentu <1/D>", "D")
		MyApp_Par_Dodatkowe.AddNew("Przy pytaniu o ilość podstawiać ilość 1 czy z dokumentu <1/D>", "D")
		MyApp_Par_Dodatkowe.AddNew("Pytaj o wartość do wydruku wprowadzoną z ręki przed wydrukiem <T/N>", "N", "", MyApp_Par_Dodatkowe_Class.Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.ComboBox, New String() {"Tak", "Nie"})
		MyApp_Par_Dodatkowe.AddNew("Symbol jednostki zamiennej do wydruku na etykietach - puste pomijaj", "opak")
		MyApp_Par_Dodatkowe.AddNew("Dodatkowy filtr dokumentów", " trn_bufor = 0 ")

		Operatorzy_Parametry.Add("Czy operator jest administratorem <Tak / Nie>")
		Operatorzy_Parametry.Add("Czy operator widzi ceny <Tak/Nie>")
		Operatorzy_Parametry.Add("Lista dostępnych typów dokumentów (puste - wszystkie dostępne)<PW;PZ;Cennik;WZ>")

		_Sprawdzac_Wersje = False
		JK_OPT_Wielofirmowosc_Czy_Nowa = True
		_Wymus_Pobranie_Licencji = True

		' Connection setup reports failure through MyBase.Tag; a False there ends the whole
		' process before the form is shown, so Funkcje_SQL runs only after the connection is set
		' up.
		Ustal_Connection(Me, False, "KB;KP", True)
		If MyBase.Tag = False Then
			End
		End If

		Funkcje_SQL()
	End Sub

	Private Sub Form_Zebra_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		SS_Dolny.Visible = True
		SS_Gorny.Visible = True

		_Czy_Wersja_Demo = _Czy_Wersja_Demo

		JK_OPT_Wielofirmowosc(Me, True)

		Dim Form_OdpytajLogowanie = New JK_Form_Logowanie
		Form_OdpytajLogowanie.Label_Group.Text = "Logowanie do " & My.Application.Info.AssemblyName
		Form_OdpytajLogowanie.TextBox_Haslo.Focus()
		' Any result other than OK, including closing the dialog, ends the application.
		If Form_OdpytajLogowanie.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
			End
		End If

		' The operator and configuration menu items show only when the first login parameter
		' equals TAK, ignoring case and surrounding spaces.
		TSMI_Operatorzy.Visible = (Logowanie_ParamT_1.Trim.ToUpper = "TAK")
		TSMI_ZmianaHasla.Visible = True
		TSMI_Konfiguracja.Visible = (Logowanie_ParamT_1.Trim.ToUpper = "TAK")

		' Net, gross and second price columns are hidden unless the second login parameter equals
		' TAK.
		If Not Logowanie_ParamT_2.Trim.ToUpper = "TAK" Then
			DGV_Elem.Columns("DGV_Elem_CNetto").Visible = False
			DGV_Elem.Columns("DGV_Elem_CBrutto").Visible = False
			DGV_Elem.Columns("DGV_Elem_Cena2").Visible = False
		End If

		' A non-empty third login parameter is a semicolon list of allowed codes. All 13 buttons
		' are disabled, and ile drops from 13 by one for each recognised code. The list is
		' upper-cased but the items are not trimmed, so "pz;Cennik" enables PZ and Cennik, while
		' "PZ; WZ" enables only PZ.
		If Not ((Logowanie_ParamT_3 & "").Trim.ToUpper = "") Then
			RB_PZ.Enabled = False : RB_PZ.Checked = False
			RB_WZ.Enabled = False
			RB_FS.Enabled = False
			RB_PWP.Enabled = False
			RB_PW.Enabled = False
			RB_RW.Enabled = False
			RB_FZ.Enabled = False
			RB_RWS.Enabled = False
			RB_PA.Enabled = False
			RB_RO.Enabled = False
			RB_BO.Enabled = False
			RB_MM.Enabled = False
			RB_Cennik.Enabled = False

			Dim ile As Integer = 13
			Dim Logowanie_ParamT_3_tab() = (Logowanie_ParamT_3 & "").Trim.ToUpper.Split(";")
			For Each wybrany_element As String In Logowanie_ParamT_3_tab
				Select Case wybrany_element
					Case "PZ" : RB_PZ.Enabled = True : ile = ile - 1
					Case "WZ" : RB_WZ.Enabled = True : ile = ile - 1
					Case "FS" : RB_FS.Enabled = True : ile = ile - 1
					Case "PWP" : RB_PWP.Enabled = True : ile = ile - 1
					Case "PW" : RB_PW.Enabled = True : ile = ile - 1
					Case "RW" : RB_RW.Enabled = True : ile = ile - 1
					Case "FZ" : RB_FZ.Enabled = True : ile = ile - 1
					Case "RWS" : RB_RWS.Enabled = True : ile = ile - 1
					Case "PA" : RB_PA.Enabled = True : ile = ile - 1
					Case "RO" : RB_RO.Enabled = True : ile = ile - 1
					Case "BO" : RB_BO.Enabled = True : ile = ile - 1
					Case "MM" : RB_MM.Enabled = True : ile = ile - 1
					Case "CENNIK" : RB_Cennik.Enabled = True : ile = ile - 1
				End Select
			Next

			' If ile is still 13, no code matched; only an operator whose first parameter is TAK
			' may continue with every button disabled.
			If ile = 13 And Not Logowanie_ParamT_1.Trim.ToUpper = "TAK" Then
				JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Brak dostępnych typów dokumentów do drukowania!||Skontaktuj się z administratorem!||Przerywam pracę!")
				End
			End If
		End If

		' Checks the first enabled radio button in Panel1's control order, so some type is
		' selected even when the saved choice below matches nothing.
		For Each wybrany_element As Control In Panel1.Controls
			If (TypeOf wybrany_element Is RadioButton) = True Then
				Dim RadioButton As RadioButton = wybrany_element
				If RadioButton.Enabled = True Then
					RadioButton.Checked = True
					Exit For
				End If
			End If
		Next

		' With _Licencja_WersjaNr 0 this reads top (1) active database whose name equals the
		' current acronym, with quotes doubled for SQL. With e.g. 3 it reads the first three
		' active databases ordered by name, without a name filter.
		Dim Tabela As DataTable = Tabela_Select(IIf(_Licencja_WersjaNr = 0, " top (1) ", "") & IIf(_Licencja_WersjaNr > 0, " top (" & _Licencja_WersjaNr & ") ", "") & " Baz_Nazwa, Baz_Dostep, Baz_BazID", "CDN.Bazy", IIf(_Licencja_WersjaNr = 0, " Baz_Nazwa = '" & Replace(_Serwer_Baza_Akronim, "'", "''") & "' and ", "") & "Baz_Nieaktywna = 0", "Baz_Nazwa", True)

		ComboBox_Firma.DisplayMember = "Baz_Nazwa"
		ComboBox_Firma.ValueMember = "Baz_Dostep"
		ComboBox_Firma.DataSource = Tabela

		' Registry Serwer_Baza with every CDN_ removed, e.g. CDN_Test becomes Test; this text
		' names the company subfolder used below.
		ComboBox_Firma.Text = Replace(Rejestr_Odczytaj("Serwer_Baza").ToString.Trim, "CDN_", "")

		' Must follow setting the company text, since the folders and templates are resolved from
		' it.
		sprawdz_foldery()

		pom_czekaj = Rejestr_Odczytaj("Czekaj między etykietami (w milisekundach)")
		pom_sciezka_zebra = Rejestr_Odczytaj("Ścieżka do drukarki").ToString.Trim

		Pom__Load()

		Dim argumenty = My.Application.CommandLineArgs
		' Exactly three arguments run one unattended print: company name, template name and
		' numeric document ID. Any other count only shows an error, and normal start continues.
		If argumenty.Count > 0 Then
			If argumenty.Count = 3 Then
				ComboBox_Firma.Text = argumenty(0).Trim
				ComboBox_Etykieta.Text = argumenty(1)
				_EAN128_dodatkowy_DOK = Rejestr_Odczytaj("Pole podstawiane jako @@EAN128_DOK@@ (z dokumentu)").ToString.Trim

				' Val turns the ID into a number, so non-numeric text becomes 0; the configured
				' document field, when not blank, is added as column _EAN128_dodatkowy_DOK.
				Dim tabela_doki As DataTable = Tabela_Select((IIf((_EAN128_dodatkowy_DOK).Trim <> "", _EAN128_dodatkowy_DOK & " as _EAN128_dodatkowy_DOK, ", "")) & "trn_numerpelny, TrN_TypDokumentu, TrN_DataDok", "cdn.tranag", "trn_trnid = " & Val(argumenty(2)), "", False)

				If tabela_doki.Rows.Count <> 0 Then
					pom_typ_dok = tabela_doki.Rows(0)("TrN_TypDokumentu")
					TextBox_Szukaj.Text = tabela_doki.Rows(0)("trn_numerpelny")
					' The full number goes into the search box so the refreshed grid shows that
					' document, and its first row is selected for printing.
					Odswiez_DGV_Dok()
					DGV_Dok.Rows(0).Selected = True

					RB_Ilosc_Z_Reka.Checked = True
					RB_Ilosc_Z_Dok.Checked = True

					' Printing runs through the button's click handler, and End then closes the
					' application, so the rest of Load never runs in this mode.
					Button_Drukuj.PerformClick()
					End
				Else
					JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Brak dokumentu o ID = " & argumenty(2))
				End If
			Else
				JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Błędna ilość parametrów wejściowych!")
			End If
		End If

		' Only warehouses not marked inactive are listed, ordered by symbol.
		Dim Mag_Tabela As DataTable = Tabela_Select("Mag_MagId, Mag_Symbol", "cdn.Magazyny", "Mag_NieAktywny <> 1", "Mag_Symbol")
		ComboBox_Magazyn.DataSource = Mag_Tabela
		ComboBox_Magazyn.DisplayMember = "Mag_Symbol"
		ComboBox_Magazyn.ValueMember = "Mag_MagId"

		' A missing price definition only warns; loading continues.
		Dim Tabela_Ceny As DataTable = Tabela_Select("*", "cdn.defceny", " DfC_Nazwa = '" & Replace(Rejestr_Odczytaj("Cena do wydruku").ToString.Trim, "'", "''") & "'")
		If Tabela_Ceny.Rows.Count = 0 Then
			JK_Komunikat(_Tlo.Czerwone, _Ikona.Blad, "Błąd", "||Brak ceny: " & Rejestr_Odczytaj("Cena do wydruku").ToString.Trim & "|Popraw konfigurację aplikacji!")
		End If

		' The saved type name is compared with the upper-cased button names; the default xxxxx
		' matches none, which leaves the first enabled button checked.
		_Wybrany_Typ_Dokumentu = Rejestr_Odczytaj_DopiszJakNieMa("Wybrany typ dokumentu", "xxxxx").ToString.Trim.ToUpper

		For Each wybrany_element As Control In Panel1.Controls
			If (TypeOf wybrany_element Is RadioButton) = True Then
				Dim RadioButton As RadioButton = wybrany_element
				If RadioButton.Enabled = True Then
					If RadioButton.Name.ToUpper = _Wybrany_Typ_Dokumentu Then
						RadioButton.Checked = True
						Exit For
					End If
				End If
			End If
		Next

		' Called directly so the document grid is filled once during load without waiting for the
		' timer.
		Timer1_Tick(sender, e)

	End Sub

	Private Sub sprawdz_foldery()
		' Creates the label folder and the company subfolder under it; JK_LastChar with "\" is
		' applied to the base path before the company name is appended.
		If Not System.IO.Directory.Exists(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\")) Then
			System.IO.Directory.CreateDirectory(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\"))
		End If

		If Not System.IO.Directory.Exists(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim) Then
			System.IO.Directory.CreateDirectory(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim)
		End If

		' The printer type is upper-cased; GODEX looks for *.ezpx templates and every other type
		' looks for *.txt.
		_Drukarka = Rejestr_Odczytaj("Typ drukarki <ZEBRA/DATAMAX/GODEX>").ToString.Trim.ToUpper
		_Drukarka_Godex_Adres = Rejestr_Odczytaj("Adres drukarki GODEX").ToString.Trim

		Dim plik_etykiety As String() = System.IO.Directory.GetFiles(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim, IIf(_Drukarka = "GODEX", "*.ezpx", "*.txt"))
		' When the company folder has no template with that extension, a default one is copied
		' from the application folder. Any type other than ZEBRA or DATAMAX gets the GODEX file,
		' and copy errors are swallowed, so startup continues with an empty list.
		If plik_etykiety.Length = 0 Then
			Try
				If _Drukarka = "ZEBRA" Then
					FileCopy(JK_LastChar(My.Application.Info.DirectoryPath.Trim, "\") & "TORVITRO.txt", JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim & "\TORVITRO.txt")
				ElseIf _Drukarka = "DATAMAX" Then
					FileCopy(JK_LastChar(My.Application.Info.DirectoryPath.Trim, "\") & "JK_DATAMAX.txt", JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim & "\JK_DATAMAX.txt")
				Else
					FileCopy(JK_LastChar(My.Application.Info.DirectoryPath.Trim, "\") & "JK_GODEX.ezpx", JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim & "\JK_GODEX.ezpx")
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

	''' <summary>
	''' Lists the label templates of the company folder, the columns that the item search looks in,
	''' and ends loading.
	''' </summary>
	Private Sub Pom__Load()
		ComboBox_Etykieta.Items.Clear()
		For Each plik_etykiety As String In System.IO.Directory.GetFiles(JK_LastChar(Rejestr_Odczytaj("Ścieżka do etykiet").ToString.Trim, "\") & ComboBox_Firma.Text.Trim, IIf(_Drukarka = "GODEX", "*.ezpx", "*.txt"))
			ComboBox_Etykieta.Items.Add(System.IO.Path.GetFileName(plik_etykiety))
		Next
		' The first template is preselected; with none found, the combo stays empty.
		If ComboBox_Etykieta.Items.Count > 0 Then ComboBox_Etykieta.SelectedIndex = 0

		DGV_Elem_Filtrowanie.Clear()
		For Each kolumna As DataGridViewColumn In DGV_Elem.Columns
			DGV_Elem_Filtrowanie.Add(kolumna.HeaderText)
		Next

		_Load = False
	End Sub

	Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
		' Stopping first makes each start of the timer cause a single refresh.
		Timer1.Stop()
		Odswiez_DGV_Dok()
	End Sub

End Class
