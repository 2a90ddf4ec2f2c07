Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing

''' <summary>
''' These tests drive clsWord_imagen and clsWord_pdf directly, without a window, except for the
''' sample test that goes through the configuration form.
''' </summary>
Public Class WordTests

    ''' <summary>
    ''' Inserts the QR at Posicion into a working copy of Origen and makes its PDF beside it.
    ''' </summary>
    Private Function Procesar(Origen As String, Posicion As Tipo_posicion_imagen, Optional Flotante As Boolean = False) As String
        ' Configurar sets a 50 x 60 pt picture at 200 pt left and 300 pt top. The Using disposes
        ' the inserter only after the PDF is checked.
        Using Word As New clsWord_imagen
            Word.Path_archivo_origen_word_insercion = Origen
            Configurar(Word, Posicion)
            Word.Flag_emplear_imagen_flotante_insercion = Flotante
            Assert.True(Word.Anexa_imagen_archivo_word())
            Dim Procesado = Word.Path_temporal_archivo_procesado_word
            ' The inserter works on a copy and never writes to the source path.
            Assert.NotEqual(Origen, Procesado)
            Using Pdf As New clsWord_pdf
                Assert.True(Pdf.ConvertirWordAPdf(Procesado, IO.Path.ChangeExtension(Procesado, ".pdf")))
            End Using
            Verificar_PDF_con_imagen(IO.Path.ChangeExtension(Procesado, ".pdf"))
            Return Procesado
        End Using
    End Function

    <Fact>
    Public Sub Ver_muestra_Word_desde_la_configuracion_hace_el_PDF_con_el_QR()
        Dim Path_PDF = Ver_muestra(Documento_word(Carpeta_temporal(), True), Function(c) c.optPosicion_encabezado_centrado)
        Verificar_PDF_con_imagen(Path_PDF)
        ' The .docx beside the returned PDF is the processed copy; its single header holds a
        ' single inline picture.
        Using Procesado = WordprocessingDocument.Open(IO.Path.ChangeExtension(Path_PDF, ".docx"), False)
            Assert.Single(Procesado.MainDocumentPart.HeaderParts.Single().Header.Descendants(Of DW.Inline))
        End Using
    End Sub

    <Fact>
    Public Sub Marcador_recibe_el_QR_en_linea_y_sin_marcador_avisa()
        Dim Procesado = Procesar(Documento_word(Carpeta_temporal(), True), Tipo_posicion_imagen.Bookmark_QR)
        Using Documento = WordprocessingDocument.Open(Procesado, False)
            Dim Marcador = Documento.MainDocumentPart.Document.Body.Descendants(Of W.BookmarkStart).Single()
            Dim Extension = Marcador.NextSibling(Of W.Run)().Descendants(Of DW.Inline).Single().Extent
            ' At 12700 EMU per point, 50 pt gives 635000 EMU wide and 60 pt gives 762000 EMU tall,
            ' in the run right after the bookmark start.
            Assert.Equal({50L * 12700, 60L * 12700}, {Extension.Cx.Value, Extension.Cy.Value})
        End Using
        ' A document that already holds a QR, as its source does once Guardar QR dentro documento has
        ' saved it there, takes another with an id of its own.
        Using Documento = WordprocessingDocument.Open(Procesar(Procesado, Tipo_posicion_imagen.Bookmark_QR), False)
            Dim Ids = Documento.MainDocumentPart.Document.Descendants(Of DW.DocProperties).Select(Function(d) d.Id.Value).ToList()
            Assert.Equal(2, Ids.Count)
            Assert.Equal(2, Ids.Distinct().Count())
        End Using

        Dim Sin_marcador = Documento_word(Carpeta_temporal(), False)
        ' Without the bookmark, the exception's message names bookmarkQR.
        Dim Falla = Assert.ThrowsAny(Of Exception)(Sub() Procesar(Sin_marcador, Tipo_posicion_imagen.Bookmark_QR))
        Assert.Contains("bookmarkQR", Falla.Message)
    End Sub

    <Fact>
    Public Sub Encabezado_y_pie_alinean_el_QR_en_linea_o_flotante()
        ' Each position is paired with the justification keyword its paragraph and anchor must
        ' carry.
        Dim Casos = {Tuple.Create(Tipo_posicion_imagen.Encabezado_izquierdo, "left"), Tuple.Create(Tipo_posicion_imagen.Encabezado_centrado, "center"),
                     Tuple.Create(Tipo_posicion_imagen.Encabezado_derecho, "right"), Tuple.Create(Tipo_posicion_imagen.Pie_pagina_izquierdo, "left"),
                     Tuple.Create(Tipo_posicion_imagen.Pie_pagina_centrado, "center"), Tuple.Create(Tipo_posicion_imagen.Pie_pagina_derecho, "right")}
        Dim Origen = Documento_word(Carpeta_temporal(), True)
        For Each Caso In Casos
            For Each Flotante In {False, True}
                Dim Procesado = Procesar(Origen, Caso.Item1, Flotante)
                Using Documento = WordprocessingDocument.Open(Procesado, False)
                    Dim Principal = Documento.MainDocumentPart
                    ' Every value up to Encabezado_derecho counts as a header position, so the
                    ' three header members must sort before the footer ones.
                    Dim Encabezado = Caso.Item1 <= Tipo_posicion_imagen.Encabezado_derecho
                    Dim Parte = If(Encabezado, CType(Principal.HeaderParts.Single(), OpenXmlPart), Principal.FooterParts.Single())
                    Dim Referencia = If(Encabezado, CType(Principal.Document.Body.Descendants(Of W.HeaderReference).Single(), W.HeaderFooterReferenceType),
                                        Principal.Document.Body.Descendants(Of W.FooterReference).Single())
                    ' The body's reference resolves to that same part by relationship id, so the
                    ' section really uses it.
                    Assert.Same(Parte, Principal.GetPartById(Referencia.Id))

                    Dim Parrafo = Parte.RootElement.Descendants(Of W.Paragraph).Single()
                    Assert.Equal(Caso.Item2, Parrafo.ParagraphProperties.Justification.Val.InnerText)
                    If Flotante Then
                        ' A floating picture is aligned by the same keyword, measured from the
                        ' margin.
                        Dim Posicion = Parrafo.Descendants(Of DW.Anchor).Single().HorizontalPosition
                        Assert.Equal(Caso.Item2, Posicion.HorizontalAlignment.Text)
                        Assert.Equal(DW.HorizontalRelativePositionValues.Margin, Posicion.RelativeFrom.Value)
                    Else
                        Assert.Single(Parrafo.Descendants(Of DW.Inline))
                    End If
                End Using
            Next
        Next
    End Sub

    <Fact>
    Public Sub Posicion_libre_flota_desde_la_esquina_de_la_primera_pagina()
        Dim Procesado = Procesar(Documento_word(Carpeta_temporal(), True), Tipo_posicion_imagen.Posicion_libre)
        Using Documento = WordprocessingDocument.Open(Procesado, False)
            Dim Cuerpo = Documento.MainDocumentPart.Document.Body
            ' The anchor sits in the first body paragraph, so it is on page one of the two-page
            ' sample.
            Dim Anclaje = Cuerpo.Elements(Of W.Paragraph).First().Descendants(Of DW.Anchor).Single()
            Assert.Equal(DW.HorizontalRelativePositionValues.Page, Anclaje.HorizontalPosition.RelativeFrom.Value)
            Assert.Equal(DW.VerticalRelativePositionValues.Page, Anclaje.VerticalPosition.RelativeFrom.Value)
            ' 200 pt times 12700 is 2540000 EMU; 300 pt is 3810000 EMU, both from the page edge.
            Assert.Equal(CStr(200 * 12700), Anclaje.HorizontalPosition.PositionOffset.Text)
            Assert.Equal(CStr(300 * 12700), Anclaje.VerticalPosition.PositionOffset.Text)
            ' The picture stays in front of the text.
            Assert.False(Anclaje.BehindDoc.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Un_doc_se_convierte_y_el_origen_no_cambia()
        Dim Carpeta = Carpeta_temporal()
        ' LibreOffice turns the sample into an old-format .doc in the same folder.
        Dim Documento = Convertir_con_LibreOffice(Documento_word(Carpeta, True), "doc", Carpeta)
        Dim Antes = IO.File.ReadAllBytes(Documento)
        Dim Procesado = Procesar(Documento, Tipo_posicion_imagen.Bookmark_QR)
        ' The processed copy keeps the .doc extension and signature, while the source bytes stay
        ' as they were.
        Assert.Equal(".doc", IO.Path.GetExtension(Procesado))
        Assert.Equal(Formato_antiguo, IO.File.ReadAllBytes(Procesado).Take(4).ToArray())
        Assert.Equal(Antes, IO.File.ReadAllBytes(Documento))
        ' The .docx beside the processed .doc is checked for the single inline picture.
        Using Convertido = WordprocessingDocument.Open(IO.Path.ChangeExtension(Procesado, ".docx"), False)
            Assert.Single(Convertido.MainDocumentPart.Document.Body.Descendants(Of DW.Inline))
        End Using
    End Sub

End Class
