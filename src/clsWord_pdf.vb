''' <summary>
''' Hands a document path to Convertir_documento_a_PDF for PDF conversion; Dispose frees nothing.
''' </summary>
Public Class clsWord_pdf
    Implements IDisposable

    Public Function ConvertirWordAPdf(Path_origen As String, Path_destino As String) As Boolean
        Return Convertir_documento_a_PDF(Path_origen, Path_destino)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
