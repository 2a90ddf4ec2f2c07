Imports OfficeOpenXml

Public Class ExcelTests

    Private Const EMU_por_pixel As Integer = 9525

    ''' <summary>
    ''' Inserts a 50x60 pt QR at Posicion into a working copy of Origen, makes its PDF beside it and
    ''' returns the processed copy, in the format of Origen.
    ''' </summary>
    Private Function Procesar(Origen As String, Posicion As Tipo_posicion_imagen) As String
        Using Excel As New clsExcel_imagen
            Excel.Path_archivo_origen_excel_insercion = Origen
            Configurar(Excel, Posicion)
            Assert.True(Excel.Anexa_imagen_archivo_excel())
            Dim Procesado = Excel.Path_temporal_archivo_procesado_excel
            Assert.Equal(IO.Path.GetExtension(Origen), IO.Path.GetExtension(Procesado))
            Using Pdf As New clsExcel_pdf
                Assert.True(Pdf.ConvertirExcelAPdf(Procesado, IO.Path.ChangeExtension(Procesado, ".pdf")))
            End Using
            Verificar_PDF_con_imagen(IO.Path.ChangeExtension(Procesado, ".pdf"))
            Return Procesado
        End Using
    End Function

    ''' <summary>
    ''' Where the picture of the processed copy's .xlsx starts: row, row offset, column, column offset
    ''' in pixels.
    ''' </summary>
    Private Function Desde(Procesado As String) As Integer()
        Using Paquete As New ExcelPackage(New IO.FileInfo(IO.Path.ChangeExtension(Procesado, ".xlsx")))
            Dim Inicio = Paquete.Workbook.Worksheets(1).Drawings.Single().From
            Return {Inicio.Row, Inicio.RowOff \ EMU_por_pixel, Inicio.Column, Inicio.ColumnOff \ EMU_por_pixel}
        End Using
    End Function

    <Fact>
    Public Sub Ver_muestra_Excel_desde_la_configuracion_hace_el_PDF_con_el_QR()
        Dim Path_PDF = Ver_muestra(Libro_excel(Carpeta_temporal(), True), Function(c) c.optPosicion_marcador_QR)
        Verificar_PDF_con_imagen(Path_PDF)
        Assert.Equal({2, 0, 1, 0}, Desde(Path_PDF))
    End Sub

    ''' <summary>
    ''' The sample sheet has default sizes: columns of 64 px, rows of 20 px; its used range is A1:C5.
    ''' The picture is 67 x 80 px.
    ''' </summary>
    <Fact>
    Public Sub Cada_posicion_coloca_el_QR_en_la_hoja()
        Dim Origen = Libro_excel(Carpeta_temporal(), True)
        ' 200 pt = 267 px from the left: column E (64 * 4 = 256) plus 11; 300 pt = 400 px: row 21.
        Assert.Equal({20, 0, 4, 11}, Desde(Procesar(Origen, Tipo_posicion_imagen.Posicion_libre)))
        Assert.Equal({2, 0, 1, 0}, Desde(Procesar(Origen, Tipo_posicion_imagen.Bookmark_QR)))
        ' A book that already holds a QR, as its source does once Guardar QR dentro documento has
        ' saved it there, takes another.
        Using Paquete As New ExcelPackage(New IO.FileInfo(Procesar(Procesar(Origen, Tipo_posicion_imagen.Bookmark_QR), Tipo_posicion_imagen.Pie_pagina_izquierdo)))
            Assert.Equal(2, Paquete.Workbook.Worksheets(1).Drawings.Count)
        End Using
        ' Across the 192 px of A:C: left 0, centred (192 - 67) / 2 = 62, right 192 - 67 = 125.
        Assert.Equal({0, 0, 0, 0}, Desde(Procesar(Origen, Tipo_posicion_imagen.Encabezado_izquierdo)))
        Assert.Equal({0, 0, 0, 62}, Desde(Procesar(Origen, Tipo_posicion_imagen.Encabezado_centrado)))
        Assert.Equal({0, 0, 1, 61}, Desde(Procesar(Origen, Tipo_posicion_imagen.Encabezado_derecho)))
        Assert.Equal({5, 0, 0, 0}, Desde(Procesar(Origen, Tipo_posicion_imagen.Pie_pagina_izquierdo)))
        Assert.Equal({5, 0, 0, 62}, Desde(Procesar(Origen, Tipo_posicion_imagen.Pie_pagina_centrado)))
        Assert.Equal({5, 0, 1, 61}, Desde(Procesar(Origen, Tipo_posicion_imagen.Pie_pagina_derecho)))

        ' An .xls whose three rows are 12.8 pt, LibreOffice's default as Excel 97-2003's: 17 px each.
        Dim Csv = IO.Path.Combine(Carpeta_temporal(), "antiguo.csv")
        IO.File.WriteAllText(Csv, "Dato 1-1,Dato 1-2" & vbLf & "Dato 2-1,Dato 2-2" & vbLf & "Dato 3-1,Dato 3-2" & vbLf)
        Dim Antiguo = Convertir_con_LibreOffice(Csv, "xls", IO.Path.GetDirectoryName(Csv))
        ' The 80 px picture from row 4 to 4 rows (68 px) plus 12 px further.
        Using Paquete As New ExcelPackage(New IO.FileInfo(IO.Path.ChangeExtension(Procesar(Antiguo, Tipo_posicion_imagen.Pie_pagina_izquierdo), ".xlsx")))
            Dim Imagen = Paquete.Workbook.Worksheets(1).Drawings.Single()
            Assert.Equal({3, 0, 7, 12}, {Imagen.From.Row, Imagen.From.RowOff \ EMU_por_pixel, Imagen.To.Row, Imagen.To.RowOff \ EMU_por_pixel})
        End Using
        ' A new first row, as tall as the QR, holds it above the content.
        Dim Procesado = Procesar(Antiguo, Tipo_posicion_imagen.Encabezado_izquierdo)
        Assert.Equal({0, 0, 0, 0}, Desde(Procesado))
        Using Paquete As New ExcelPackage(New IO.FileInfo(IO.Path.ChangeExtension(Procesado, ".xlsx")))
            Dim Hoja = Paquete.Workbook.Worksheets(1)
            Assert.Equal(60.0, Hoja.Row(1).Height)
            Assert.Null(Hoja.Cells("A1").Value)
            Assert.Equal("Dato 1-1", Hoja.Cells("A2").Value)
        End Using
    End Sub

    <Fact>
    Public Sub Sin_nombre_bookmarkQR_avisa()
        Dim Falla = Assert.ThrowsAny(Of Exception)(Sub() Procesar(Libro_excel(Carpeta_temporal(), False), Tipo_posicion_imagen.Bookmark_QR))
        Assert.Contains("bookmarkQR", Falla.Message)
    End Sub

    <Fact>
    Public Sub Un_xls_se_convierte_y_el_origen_no_cambia()
        Dim Carpeta = Carpeta_temporal()
        Dim Libro = Convertir_con_LibreOffice(Libro_excel(Carpeta, True), "xls", Carpeta)
        Dim Antes = IO.File.ReadAllBytes(Libro)
        Dim Procesado = Procesar(Libro, Tipo_posicion_imagen.Bookmark_QR)
        Assert.Equal({2, 0, 1, 0}, Desde(Procesado))
        Assert.Equal(Antes, IO.File.ReadAllBytes(Libro))
        Assert.Equal(Formato_antiguo, IO.File.ReadAllBytes(Procesado).Take(4).ToArray())
    End Sub

End Class
