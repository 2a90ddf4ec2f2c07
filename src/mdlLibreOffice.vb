''' <summary>
''' LibreOffice (soffice) converts the documents here, in place of Microsoft Office.
''' </summary>
Module mdlLibreOffice

    ''' <summary>
    ''' Converts Path_origen to Formato ("pdf", "docx", "xlsx", "doc", "xls") and returns the path the result
    ''' takes in Directorio_salida: the source's name with the new extension. It is there only if
    ''' the conversion worked.
    ''' </summary>
    Public Function Convertir_con_LibreOffice(Path_origen As String, Formato As String, Directorio_salida As String) As String
        Dim Argumentos = String.Format("--headless --convert-to {0} --outdir ""{1}"" ""{2}""", Formato, Directorio_salida, Path_origen)
        Using Proceso = Process.Start(New ProcessStartInfo("soffice", Argumentos) With {.UseShellExecute = False, .CreateNoWindow = True})
            Proceso.WaitForExit()
        End Using
        Return IO.Path.Combine(Directorio_salida, IO.Path.GetFileNameWithoutExtension(Path_origen) & "." & Formato)
    End Function

    ''' <summary>
    ''' The PDF ends at Path_destino, replacing a file there. True only when it is there.
    ''' </summary>
    Public Function Convertir_documento_a_PDF(Path_origen As String, Path_destino As String) As Boolean
        Dim Path_PDF = Convertir_con_LibreOffice(Path_origen, "pdf", IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")))
        If Not IO.File.Exists(Path_PDF) Then Return False
        IO.File.Delete(Path_destino)
        IO.File.Move(Path_PDF, Path_destino)
        Return IO.File.Exists(Path_destino)
    End Function

End Module
