Imports System.Security.Principal

Module mdlGlobal

    ''' <summary>
    ''' Every setting of the program is kept under this name.
    ''' </summary>
    Public Const Nombre_aplicacion_global As String = "Convertir a PDF"

    Public jsHkey As New jsHkey_registry_F40.clsHkey_registro

    ''' <summary>
    ''' Windows NT 6.0 (Vista) or later.
    ''' </summary>
    Public Function IsWindowsVistaOrHigher() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
    End Function

    Public Function IsCurrentUserAdmin() As Boolean
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Starts this program again, asking Windows for administrator rights. A refused start is
    ''' ignored.
    ''' </summary>
    Public Sub Ejecutar_misma_aplicacion_con_permisos_administrador()
        Dim Proceso As New ProcessStartInfo(Application.ExecutablePath) With {.UseShellExecute = True, .Verb = "runas"}
        Try
            Process.Start(Proceso)
        Catch ex As Exception
        End Try
    End Sub

End Module
