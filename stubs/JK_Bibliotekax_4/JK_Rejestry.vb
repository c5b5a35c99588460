' Stand-in for the maker's library JK_Bibliotekax_4: the program's settings in the registry under
' HKCU\Software\<program name> (under Mono, files in ~/.mono/registry). What the Boolean argument
' means cannot be read from the callers: it is accepted and changes nothing.
Imports Microsoft.Win32

Public Module JK_Rejestry

    Private Function Klucz(Optional _Podklucz As String = "") As RegistryKey
        Dim pom_nazwa As String = IO.Path.GetFileNameWithoutExtension(Environment.GetCommandLineArgs()(0))
        Return Registry.CurrentUser.CreateSubKey("Software\" & pom_nazwa & IIf(_Podklucz = "", "", "\" & _Podklucz))
    End Function

    Public Function Rejestr_Odczytaj(_Klucz As String, Optional _Flaga As Boolean = False) As Object
        Dim pom_domyslna As String = ""
        MyApp_Par_Dodatkowe_Class.Domyslne.TryGetValue(_Klucz, pom_domyslna)
        Return Klucz().GetValue(_Klucz, JK_Nothing(pom_domyslna, ""))
    End Function

    Public Sub Rejestr_Zapisz(_Klucz As String, _Wartosc As Object, Optional _Flaga As Boolean = False)
        Klucz().SetValue(_Klucz, _Wartosc & "")
    End Sub

    Public Function Rejestr_OdczytajPath(_Podklucz As String, _Klucz As String, Optional _Flaga As Boolean = False) As String
        Return Klucz(_Podklucz).GetValue(_Klucz)
    End Function

    Public Sub Rejestr_ZapiszPath(_Podklucz As String, _Klucz As String, _Wartosc As Object, Optional _Flaga As Boolean = False)
        Klucz(_Podklucz).SetValue(_Klucz, _Wartosc & "")
    End Sub

    Public Function Rejestr_Czy_jest(_Klucz As String, Optional _Flaga As Boolean = False) As Boolean
        Return Klucz().GetValue(_Klucz) IsNot Nothing
    End Function

    Public Function Rejestr_Odczytaj_DopiszJakNieMa(_Klucz As String, _Domyslna As Object) As Object
        If Not Rejestr_Czy_jest(_Klucz) Then Rejestr_Zapisz(_Klucz, _Domyslna)
        Return Rejestr_Odczytaj(_Klucz)
    End Function

End Module
