Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

''' <summary>
''' Puts the QR into a working copy of a Word document with the Open XML SDK.
''' </summary>
Public Class clsWord_imagen
    Inherits clsImagen_insercion

    ''' <summary>
    ''' Open XML drawing sizes and offsets are in EMUs, 12700 per point, so the default 80-point QR
    ''' is 80 × 12700 = 1,016,000 EMU a side.
    ''' </summary>
    Private Const EMU_por_punto As Long = 12700
    ''' <summary>
    ''' The last drawing id handed out. Crea_propiedades increments it before use, so the first new
    ''' picture gets 1001 unless the document already holds a higher id.
    ''' </summary>
    Private Id_grafico As UInteger = 1000

    ''' <summary>
    ''' Configured points times EMU_por_punto. The Integer is widened to Long, so the product cannot
    ''' overflow Integer.
    ''' </summary>
    Private ReadOnly Property Ancho As Long
        Get
            Return Config_imagen_ancho_insercion * EMU_por_punto
        End Get
    End Property

    Private ReadOnly Property Alto As Long
        Get
            Return Config_imagen_alto_insercion * EMU_por_punto
        End Get
    End Property

    Public Property Path_archivo_origen_word_insercion As String = ""
    ''' <summary>
    ''' Set at the end of Anexa_imagen_archivo_word to the finished file: the working copy itself,
    ''' or its conversion back to .doc beside it.
    ''' </summary>
    Public Property Path_temporal_archivo_procesado_word As String = ""

    ''' <summary>
    ''' Copies the source, edits the copy in place, then converts it back to the source format. It
    ''' returns True whenever it completes; failures, such as a missing bookmark, come out as
    ''' exceptions instead.
    ''' </summary>
    Public Function Anexa_imagen_archivo_word() As Boolean
        Dim Path_copia = Crea_copia_trabajo(Path_archivo_origen_word_insercion, ".docx")

        Using Documento = WordprocessingDocument.Open(Path_copia, True)
            Dim Principal = Documento.MainDocumentPart
            Dim Cuerpo = Principal.Document.Body
            ' Picture ids are unique in a document: the new ones follow any it already holds, such as
            ' a QR from an earlier run.
            Dim Raices As New List(Of OpenXmlElement) From {Principal.Document}
            ' Drawings in headers and footers count too, because the ids must be unique across the
            ' whole document, not per part.
            Raices.AddRange(Principal.HeaderParts.Select(Function(p) p.Header))
            Raices.AddRange(Principal.FooterParts.Select(Function(p) p.Footer))
            For Each Propiedades In Raices.SelectMany(Function(r) r.Descendants(Of DW.DocProperties)())
                ' Keeps the highest id found. For example, with ids 3 and 1005 present, Id_grafico
                ' becomes 1005 and the next picture gets 1006.
                Id_grafico = System.Math.Max(Id_grafico, Propiedades.Id.Value)
            Next

            Select Case Indice_posicion_imagen_insercion
                Case Tipo_posicion_imagen.Bookmark_QR
                    ' Only the body is searched, so a bookmarkQR placed in a header or footer is
                    ' not found; the first match in document order wins.
                    Dim Marcador = Cuerpo.Descendants(Of W.BookmarkStart).FirstOrDefault(Function(b) b.Name = "bookmarkQR")
                    If Marcador Is Nothing Then Throw New Exception("El documento no tiene el marcador bookmarkQR")
                    ' The run becomes the bookmark start's next sibling, so the QR sits inline
                    ' where the bookmark begins; its image belongs to the main part because the
                    ' drawing is in the body.
                    Marcador.InsertAfterSelf(New W.Run(New W.Drawing(Crea_inline(Agrega_imagen(Principal)))))

                Case Tipo_posicion_imagen.Posicion_libre
                    ' Left and Top from the top-left corner of the first page, in front of the text.
                    Dim Horizontal As New DW.HorizontalPosition(New DW.PositionOffset(CStr(Config_imagen_left_insercion * EMU_por_punto))) With {.RelativeFrom = DW.HorizontalRelativePositionValues.Page}
                    ' Offsets are written as text in EMU. For example, top 100 pt gives "1270000",
                    ' measured from the page edge.
                    Dim Vertical As New DW.VerticalPosition(New DW.PositionOffset(CStr(Config_imagen_top_insercion * EMU_por_punto))) With {.RelativeFrom = DW.VerticalRelativePositionValues.Page}
                    ' The first paragraph in document order, which may lie inside a table. A body
                    ' with no paragraph gets an empty one at its start to hold the anchor.
                    Dim Parrafo = Cuerpo.Descendants(Of W.Paragraph).FirstOrDefault()
                    If Parrafo Is Nothing Then Parrafo = Cuerpo.PrependChild(New W.Paragraph())
                    ' The position is taken from the page, so where the run falls in the paragraph
                    ' does not move the picture.
                    Parrafo.AppendChild(New W.Run(New W.Drawing(Crea_anchor(Agrega_imagen(Principal), Horizontal, Vertical))))

                Case Else
                    Call Anexa_imagen_encabezado_pie(Principal)
            End Select

            ' Saves the main document XML. Header and footer parts were saved in
            ' Anexa_imagen_encabezado_pie.
            Principal.Document.Save()
        End Using

        ' Runs after the Using has closed the package, so the copy is complete on disk before
        ' LibreOffice may read it back for a .doc source.
        Path_temporal_archivo_procesado_word = Copia_en_formato_origen(Path_archivo_origen_word_insercion, Path_copia)
        Return True
    End Function

    ''' <summary>
    ''' The QR goes into the header or footer of each section, made where the section has none of
    ''' its own and none to inherit: inline in an aligned paragraph, or floating aligned to the
    ''' margin, from the top of that paragraph down in a header and up from it in a footer.
    ''' </summary>
    Private Sub Anexa_imagen_encabezado_pie(Principal As MainDocumentPart)
        ' Relies on enum order: the three header values are 0 to 2, so anything up to
        ' Encabezado_derecho means header. Posicion_libre and Bookmark_QR never reach here.
        Dim Flag_encabezado = Indice_posicion_imagen_insercion <= Tipo_posicion_imagen.Encabezado_derecho
        Dim Alineacion As String
        ' The same word serves both DW.HorizontalAlignment for a floating QR and
        ' W.JustificationValues for the paragraph.
        Select Case Indice_posicion_imagen_insercion
            Case Tipo_posicion_imagen.Encabezado_izquierdo, Tipo_posicion_imagen.Pie_pagina_izquierdo : Alineacion = "left"
            Case Tipo_posicion_imagen.Encabezado_centrado, Tipo_posicion_imagen.Pie_pagina_centrado : Alineacion = "center"
            Case Else : Alineacion = "right"
        End Select

        Dim Cuerpo = Principal.Document.Body
        ' Finds every sectPr in document order: those inside paragraph properties that end earlier
        ' sections, and the body's final one. A body with none gets one appended, so the new
        ' reference has somewhere to go.
        Dim Secciones = Cuerpo.Descendants(Of W.SectionProperties).ToList()
        If Secciones.Count = 0 Then Secciones.Add(Cuerpo.AppendChild(New W.SectionProperties()))

        Dim Partes As New List(Of OpenXmlPart)
        For Each Seccion In Secciones
            ' Only the default reference, typed Default or untyped, is used; first-page and
            ' even-page headers get no QR. DirectCast gives both branches of If one result type.
            Dim Referencia As W.HeaderFooterReferenceType = If(Flag_encabezado,
                DirectCast(Seccion.Elements(Of W.HeaderReference).FirstOrDefault(Function(r) r.Type Is Nothing OrElse r.Type.Value = W.HeaderFooterValues.Default), W.HeaderFooterReferenceType),
                Seccion.Elements(Of W.FooterReference).FirstOrDefault(Function(r) r.Type Is Nothing OrElse r.Type.Value = W.HeaderFooterValues.Default))

            If Referencia IsNot Nothing Then
                Dim Parte = Principal.GetPartById(Referencia.Id)
                ' Several sections can point to the same part; listing it once keeps that part to
                ' a single QR.
                If Not Partes.Contains(Parte) Then Partes.Add(Parte)
            ElseIf Seccion Is Secciones(0) Then
                ' Later sections without a reference inherit this one.
                Dim Parte As OpenXmlPart
                If Flag_encabezado Then
                    Dim Encabezado = Principal.AddNewPart(Of HeaderPart)()
                    Encabezado.Header = New W.Header()
                    ' Prepended because reference elements come first in a sectPr; the id is the
                    ' new part's relationship id from the main part.
                    Seccion.PrependChild(New W.HeaderReference() With {.Type = W.HeaderFooterValues.Default, .Id = Principal.GetIdOfPart(Encabezado)})
                    Parte = Encabezado
                Else
                    Dim Pie = Principal.AddNewPart(Of FooterPart)()
                    Pie.Footer = New W.Footer()
                    Seccion.PrependChild(New W.FooterReference() With {.Type = W.HeaderFooterValues.Default, .Id = Principal.GetIdOfPart(Pie)})
                    Parte = Pie
                End If
                Partes.Add(Parte)
            End If
        Next

        ' Each part gets its own image part, since a relationship id only resolves inside the part
        ' that owns it.
        For Each Parte In Partes
            Dim Grafico As OpenXmlElement
            If Flag_emplear_imagen_flotante_insercion Then
                ' Floating: aligned horizontally to the margin. Vertically the offset is 0 in a
                ' header; in a footer it is minus the QR's height, so an 80 pt QR gets "-1016000"
                ' and sits above the paragraph.
                Grafico = Crea_anchor(Agrega_imagen(Parte),
                    New DW.HorizontalPosition(New DW.HorizontalAlignment(Alineacion)) With {.RelativeFrom = DW.HorizontalRelativePositionValues.Margin},
                    New DW.VerticalPosition(New DW.PositionOffset(If(Flag_encabezado, "0", CStr(-Alto)))) With {.RelativeFrom = DW.VerticalRelativePositionValues.Paragraph})
            Else
                Grafico = Crea_inline(Agrega_imagen(Parte))
            End If
            ' The justification places an inline QR; the paragraph is appended after the part's
            ' existing content.
            Dim Parrafo As New W.Paragraph(New W.ParagraphProperties(New W.Justification() With {.Val = New W.JustificationValues(Alineacion)}), New W.Run(New W.Drawing(Grafico)))
            Parte.RootElement.AppendChild(Parrafo)
            ' Writes this part's XML now; the caller saves only the main document.
            Parte.RootElement.Save()
        Next
    End Sub

    ''' <summary>
    ''' Adds the QR PNG to the part and returns its relationship id.
    ''' </summary>
    Private Function Agrega_imagen(Parte As OpenXmlPart) As String
        ' A child of the given part (main, header or footer) with a fixed PNG content type; the QR
        ' file's bytes are copied in unchanged.
        Dim Imagen = Parte.AddNewPart(Of ImagePart)("image/png", Nothing)
        Using Flujo = IO.File.OpenRead(Path_archivo_QR_insercion)
            Imagen.FeedData(Flujo)
        End Using
        Return Parte.GetIdOfPart(Imagen)
    End Function

    ''' <summary>
    ''' The picture's own non-visual id is 0; the id kept unique is the one on DocProperties from
    ''' Crea_propiedades. Extents repeat the size that the inline's or anchor's Extent gives.
    ''' </summary>
    Private Function Crea_grafico(Id_relacion As String) As A.Graphic
        Return New A.Graphic(New A.GraphicData(
            New PIC.Picture(
                New PIC.NonVisualPictureProperties(New PIC.NonVisualDrawingProperties() With {.Id = 0UI, .Name = "QR.png"}, New PIC.NonVisualPictureDrawingProperties()),
                New PIC.BlipFill(New A.Blip() With {.Embed = Id_relacion}, New A.Stretch(New A.FillRectangle())),
                New PIC.ShapeProperties(
                    New A.Transform2D(New A.Offset() With {.X = 0L, .Y = 0L}, New A.Extents() With {.Cx = Ancho, .Cy = Alto}),
                    New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
            ) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"})
    End Function

    Private Function Crea_propiedades() As DW.DocProperties
        ' Incremented before use, so every inline or anchored picture gets a fresh id, and its
        ' name carries that id, such as "QR 1001".
        Id_grafico += 1UI
        Return New DW.DocProperties() With {.Id = Id_grafico, .Name = "QR " & Id_grafico}
    End Function

    ''' <summary>
    ''' Inline: laid out in the text line like a character, with no wrap distance and its aspect
    ''' ratio locked.
    ''' </summary>
    Private Function Crea_inline(Id_relacion As String) As DW.Inline
        Return New DW.Inline(
            New DW.Extent() With {.Cx = Ancho, .Cy = Alto},
            New DW.EffectExtent() With {.LeftEdge = 0L, .TopEdge = 0L, .RightEdge = 0L, .BottomEdge = 0L},
            Crea_propiedades(),
            New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks() With {.NoChangeAspect = True}),
            Crea_grafico(Id_relacion)) With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI}
    End Function

    ''' <summary>
    ''' SimplePos False makes the Horizontal and Vertical positions count instead of SimplePosition.
    ''' WrapNone with BehindDoc False keeps the QR in front of the text without pushing it.
    ''' RelativeHeight sets its stacking order among floating objects.
    ''' </summary>
    Private Function Crea_anchor(Id_relacion As String, Horizontal As DW.HorizontalPosition, Vertical As DW.VerticalPosition) As DW.Anchor
        Return New DW.Anchor(
            New DW.SimplePosition() With {.X = 0L, .Y = 0L},
            Horizontal, Vertical,
            New DW.Extent() With {.Cx = Ancho, .Cy = Alto},
            New DW.EffectExtent() With {.LeftEdge = 0L, .TopEdge = 0L, .RightEdge = 0L, .BottomEdge = 0L},
            New DW.WrapNone(),
            Crea_propiedades(),
            New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks() With {.NoChangeAspect = True}),
            Crea_grafico(Id_relacion)) With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI,
                .SimplePos = False, .RelativeHeight = 251658240UI, .BehindDoc = False, .Locked = False, .LayoutInCell = True, .AllowOverlap = True}
    End Function

End Class
