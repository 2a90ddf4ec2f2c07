Imports OfficeOpenXml

''' <summary>
''' Puts the QR as a picture on the first worksheet of a working copy of an Excel workbook, with
''' EPPlus. LibreOffice, which makes the PDF here, does not show a page-header picture of an
''' .xlsx, so the header and footer positions place it on the sheet, in a new first row or below
''' the used range.
''' </summary>
Public Class clsExcel_imagen
    Inherits clsImagen_insercion

    Public Property Path_archivo_origen_excel_insercion As String = ""
    Public Property Path_temporal_archivo_procesado_excel As String = ""

    Public Function Anexa_imagen_archivo_excel() As Boolean
        Dim Path_copia = Crea_copia_trabajo(Path_archivo_origen_excel_insercion, ".xlsx")

        Using Paquete As New ExcelPackage(New IO.FileInfo(Path_copia))
            Dim Hoja = Paquete.Workbook.Worksheets(1)
            ' EPPlus counts rows without a height of their own at 15 pt unless the sheet's default
            ' height is given to it, while LibreOffice and Excel draw them at that default.
            Dim Formato = Hoja.WorksheetXml.GetElementsByTagName("sheetFormatPr").OfType(Of Xml.XmlElement).FirstOrDefault()
            If Formato IsNot Nothing AndAlso Formato.HasAttribute("defaultRowHeight") Then
                Hoja.DefaultRowHeight = Double.Parse(Formato.GetAttribute("defaultRowHeight"), Globalization.CultureInfo.InvariantCulture)
            End If
            ' Added from the file, so it stays a PNG; a name of its own, as the sheet may already
            ' hold a QR from an earlier run.
            Dim Imagen = Hoja.Drawings.AddPicture("QR " & Guid.NewGuid().ToString("N"), New IO.FileInfo(Path_archivo_QR_insercion))
            Dim Ancho = Pixeles(Config_imagen_ancho_insercion), Alto = Pixeles(Config_imagen_alto_insercion)

            Select Case Indice_posicion_imagen_insercion
                Case Tipo_posicion_imagen.Posicion_libre
                    Imagen.SetPosition(Pixeles(Config_imagen_top_insercion), Pixeles(Config_imagen_left_insercion))

                Case Tipo_posicion_imagen.Bookmark_QR
                    Dim Nombre As ExcelNamedRange = Nothing
                    If Paquete.Workbook.Names.ContainsKey("bookmarkQR") Then
                        Nombre = Paquete.Workbook.Names("bookmarkQR")
                    ElseIf Hoja.Names.ContainsKey("bookmarkQR") Then
                        Nombre = Hoja.Names("bookmarkQR")
                    End If
                    If Nombre Is Nothing Then Throw New Exception("El libro no tiene la celda con nombre bookmarkQR")
                    Imagen.SetPosition(Nombre.Start.Row - 1, 0, Nombre.Start.Column - 1, 0)

                Case Else
                    Dim Ultima_fila = 0, Ultima_columna = 1
                    If Hoja.Dimension IsNot Nothing Then
                        Ultima_fila = Hoja.Dimension.End.Row
                        Ultima_columna = Hoja.Dimension.End.Column
                    End If

                    Dim Ancho_usado = 0
                    For Columna = 1 To Ultima_columna
                        ' The same width in pixels that EPPlus reckons when it places a drawing.
                        Ancho_usado += CInt(Decimal.Truncate(((256 * CDec(Hoja.Column(Columna).Width) + Decimal.Truncate(128 / Paquete.Workbook.MaxFontWidth)) / 256) * Paquete.Workbook.MaxFontWidth))
                    Next

                    Dim Izquierda As Integer
                    Select Case Indice_posicion_imagen_insercion
                        Case Tipo_posicion_imagen.Encabezado_izquierdo, Tipo_posicion_imagen.Pie_pagina_izquierdo : Izquierda = 0
                        Case Tipo_posicion_imagen.Encabezado_centrado, Tipo_posicion_imagen.Pie_pagina_centrado : Izquierda = (Ancho_usado - Ancho) \ 2
                        Case Else : Izquierda = Ancho_usado - Ancho
                    End Select

                    ' Encabezado: in a new first row as tall as the QR, above the sheet's content;
                    ' Pie_pagina: just below the last used row.
                    Dim Arriba = 0
                    If Indice_posicion_imagen_insercion <= Tipo_posicion_imagen.Encabezado_derecho Then
                        Hoja.InsertRow(1, 1)
                        Hoja.Row(1).Height = Config_imagen_alto_insercion
                    Else
                        For Fila = 1 To Ultima_fila
                            Arriba += CInt(Hoja.Row(Fila).Height / 0.75)
                        Next
                    End If
                    Imagen.SetPosition(Arriba, Math.Max(0, Izquierda))
            End Select

            Imagen.SetSize(Ancho, Alto)
            Paquete.Save()
        End Using

        Path_temporal_archivo_procesado_excel = Copia_en_formato_origen(Path_archivo_origen_excel_insercion, Path_copia)
        Return True
    End Function

    ''' <summary>
    ''' Points to pixels at 96 dpi, the unit of EPPlus.
    ''' </summary>
    Private Shared Function Pixeles(Puntos As Integer) As Integer
        Return CInt(Puntos * 96 / 72)
    End Function

End Class
