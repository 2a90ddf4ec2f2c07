' Stand-in for the maker's registry library jsHkey_registry_F40, which is not to be had here.
' Written from the program's calls alone: it keeps each setting as a string value under
' Software\<application>\<section> of the chosen hive (under Mono the registry lives in files
' below $HOME/.mono/registry).
Imports Microsoft.Win32

Namespace jsHkey_registry_F40

    Public Class clsHkey_registro

        Public Enum Tipo_hkey_hive_registro_windows
            HKEY_CLASSES_ROOT = RegistryHive.ClassesRoot
            HKEY_CURRENT_USER = RegistryHive.CurrentUser
            HKEY_LOCAL_MACHINE = RegistryHive.LocalMachine
            HKEY_USERS = RegistryHive.Users
        End Enum

        ''' <summary>
        ''' The hive that every later read and write uses.
        ''' </summary>
        Public Property Indice_tipo_hkey_hive As Tipo_hkey_hive_registro_windows = Tipo_hkey_hive_registro_windows.HKEY_CURRENT_USER

        Public Function ObtenerSetting(Aplicacion As String, Seccion As String, Clave As String, Predeterminado As String) As String
            Using Llave As RegistryKey = Hive().OpenSubKey(Ruta(Aplicacion, Seccion))
                Dim Valor As Object = If(Llave Is Nothing, Nothing, Llave.GetValue(Clave))
                If Valor Is Nothing Then Return Predeterminado
                Return Valor.ToString()
            End Using
        End Function

        Public Sub PonerSetting(Aplicacion As String, Seccion As String, Clave As String, Valor As String)
            Using Llave As RegistryKey = Hive().CreateSubKey(Ruta(Aplicacion, Seccion))
                Llave.SetValue(Clave, Valor)
            End Using
        End Sub

        Private Function Hive() As RegistryKey
            Return RegistryKey.OpenBaseKey(CType(Indice_tipo_hkey_hive, RegistryHive), RegistryView.Default)
        End Function

        Private Shared Function Ruta(Aplicacion As String, Seccion As String) As String
            Return "Software\" & Aplicacion & "\" & Seccion
        End Function

    End Class

End Namespace
