' Stand-in for the maker's library JK_Bibliotekax_4: the base form of its programs, with only the
' members that src/ calls. The screens behind the admin menu items are the library's own and are
' not rebuilt.
Public Class Form_Pusta
    Inherits Form

    Public SS_Gorny As New MenuStrip
    Public TSMI_Operatorzy As New ToolStripMenuItem("Operatorzy")
    Public TSMI_ZmianaHasla As New ToolStripMenuItem("Zmiana hasła")
    Public TSMI_Konfiguracja As New ToolStripMenuItem("Konfiguracja")
    Public SS_Dolny As New StatusStrip
    Public TSL_Status As New ToolStripStatusLabel
    Public _Form_Opcje As New Control
    Public MyApp_Par_Dodatkowe As New MyApp_Par_Dodatkowe_Class
    Public Operatorzy_Parametry As New List(Of String)

    Public Sub New()
        SS_Gorny.Items.AddRange(New ToolStripItem() {TSMI_Operatorzy, TSMI_ZmianaHasla, TSMI_Konfiguracja})
        SS_Dolny.Items.Add(TSL_Status)
        Controls.Add(SS_Gorny)
        Controls.Add(SS_Dolny)
        Controls.Add(_Form_Opcje)
    End Sub

End Class

''' <summary>
''' The program's settings with their defaults; Rejestr_Odczytaj gives the default of a setting
''' that the registry does not hold.
''' </summary>
Public Class MyApp_Par_Dodatkowe_Class

    Public Shared Domyslne As New Dictionary(Of String, String)

    Public Class Par_Dodatkowy
        Public Enum MyApp_Par_Dodatkowe_Enum_Typ_Elementow
            TextBox
            ComboBox
        End Enum
    End Class

    Public Sub AddNew(_Nazwa As String, _Domyslna As String, Optional _Opis As String = "", Optional _Typ As Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow = Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.TextBox, Optional _Elementy As String() = Nothing)
        Domyslne(_Nazwa) = _Domyslna
    End Sub

End Class
