''' <summary>
''' What clsWord_imagen and clsExcel_imagen share: the QR to insert, its size and position in
''' points, and the working copy of the source document.
''' </summary>
Public MustInherit Class clsImagen_insercion
    Implements IDisposable

    Public Property Path_archivo_QR_insercion As String = ""
    Public Property Config_imagen_ancho_insercion As Integer = 80
    Public Property Config_imagen_alto_insercion As Integer = 80
    Public Property Config_imagen_left_insercion As Integer = 100
    Public Property Config_imagen_top_insercion As Integer = 100
    Public Property Indice_posicion_imagen_insercion As Tipo_posicion_imagen = Tipo_posicion_imagen.Bookmark_QR
    Public Property Flag_emplear_imagen_flotante_insercion As Boolean = False

    ''' <summary>
    ''' Reads what frmConfiguracion saves, with the same defaults.
    ''' </summary>
    Public Sub Carga_configuracion()
        Config_imagen_ancho_insercion = CInt(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen ancho", "80"))
        Config_imagen_alto_insercion = CInt(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen alto", "80"))
        Config_imagen_left_insercion = CInt(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen left", "100"))
        Config_imagen_top_insercion = CInt(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen top", "100"))
        Indice_posicion_imagen_insercion = CType(CByte(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Indice posicion imagen", CStr(CByte(Tipo_posicion_imagen.Bookmark_QR)))), Tipo_posicion_imagen)
        Flag_emplear_imagen_flotante_insercion = CBool(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Emplear imagen flotante", "False"))
    End Sub

    ''' <summary>
    ''' Copies the source into a new folder of the temp folder, so the source itself is never
    ''' changed here. A .doc or .xls is turned into Extension_open_xml (".docx", ".xlsx") on the way.
    ''' </summary>
    Protected Function Crea_copia_trabajo(Path_origen As String, Extension_open_xml As String) As String
        Dim Directorio_trabajo = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Directorio_trabajo)
        If IO.Path.GetExtension(Path_origen).ToLower = Extension_open_xml Then
            Dim Path_copia = IO.Path.Combine(Directorio_trabajo, IO.Path.GetFileName(Path_origen))
            IO.File.Copy(Path_origen, Path_copia)
            Return Path_copia
        End If
        Return Convertir_con_LibreOffice(Path_origen, Extension_open_xml.TrimStart("."c), Directorio_trabajo)
    End Function

    ''' <summary>
    ''' The finished working copy in the source's format: a .doc or .xls source gets it back from
    ''' LibreOffice beside the copy, so the copy can replace the source.
    ''' </summary>
    Protected Function Copia_en_formato_origen(Path_origen As String, Path_copia As String) As String
        Dim Extension_origen = IO.Path.GetExtension(Path_origen).ToLower
        If Extension_origen = IO.Path.GetExtension(Path_copia).ToLower Then Return Path_copia
        Return Convertir_con_LibreOffice(Path_copia, Extension_origen.TrimStart("."c), IO.Path.GetDirectoryName(Path_copia))
    End Function

    ''' <summary>
    ''' The working copy stays after disposal: the caller converts it afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
