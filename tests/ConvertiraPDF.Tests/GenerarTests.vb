Imports DocumentFormat.OpenXml.Packaging
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing

''' <summary>
''' "Descarga QR y Generar PDF": frmInicio against the stand-in certification server.
''' </summary>
Public Class GenerarTests
    Implements IClassFixture(Of Suplente)

    ''' <summary>
    ''' The one server xUnit shares across this class's tests; uploaded PDFs land in its Carpeta,
    ''' named by the window's purchase sequence.
    ''' </summary>
    Private ReadOnly Servidor As Suplente

    Public Sub New(Servidor As Suplente)
        Me.Servidor = Servidor
    End Sub

    ''' <summary>
    ''' Fills the request name and folio, shows the tab that matches the extension, and picks the
    ''' file. Any path that does not end in .docx, .xls included, goes to the Excel tab.
    ''' </summary>
    Private Function Abrir(Path As String, Folio As String) As frmInicio
        Dim Ventana = Abrir_inicio()
        Ventana.txtSolicitud_nombre.Text = "Laboratorio Central"
        Ventana.txtSolicitud_folio.Text = Folio
        Dim Word = Path.EndsWith(".docx")
        Ventana.TabControl1.SelectedTab = If(Word, Ventana.Tab_word, Ventana.Tab_excel)
        ' Queued before the click: the open dialog is modal, so PerformClick blocks until a timer
        ' tick in Ayudante answers it from the queue.
        Elegir_archivo(Ventana.Dialogo_open, Path)
        Clic(If(Word, Ventana.btnSeleccionar_archivo_word, Ventana.btnSeleccionar_archivo_excel))
        Return Ventana
    End Function

    ''' <summary>
    ''' Clicks the generate button and waits until the chain of timers has stopped.
    ''' </summary>
    Private Sub Generar(Ventana As frmInicio, Boton As Button)
        Clic(Boton)
        ' Both conditions must hold on the same poll, because the stages hand off through these
        ' four timers. Esperar fails after 90 seconds, or as soon as a queued dialog answer threw.
        Esperar(Function() Ventana.Cursor.Equals(Cursors.Default) AndAlso
                    Not {Ventana.Reloj_descarga_QR, Ventana.Reloj_anexa_QR_documento, Ventana.Reloj_generar_PDF, Ventana.Reloj_upload_PDF}.Any(Function(r) r.Enabled))
    End Sub

    ''' <summary>
    ''' The PDF the stand-in keeps for the QR the window bought.
    ''' </summary>
    Private Function Recibido(Ventana As frmInicio) As Byte()
        ' The file name is the window's private Sec_solicitud_QR_generada plus .pdf, so the read
        ' fails if no QR was bought.
        Return IO.File.ReadAllBytes(IO.Path.Combine(Servidor.Carpeta, CStr(Campo(Ventana, "Sec_solicitud_QR_generada")) & ".pdf"))
    End Function

    <Fact>
    Public Sub Word_compra_el_QR_lo_pone_hace_el_PDF_en_el_destino_y_lo_sube()
        Iniciar("usuario", "secreto")
        Dim Destino = Carpeta_temporal()
        Poner("Directorio", "Destino PDF", Destino)
        Dim Documento = Documento_word(Carpeta_temporal(), True)
        Using Ventana = Abrir(Documento, "F-100")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)

            ' Exactly one MsgBox may appear; any other message fails this equality.
            Assert.Equal({"Updad PDF: Documento PDF subido correctamente"}, Mensajes)
            ' Only the balance is matched loosely, because every purchase by any test in this
            ' class lowers it on the shared server.
            Assert.Matches("^Laboratorio de prueba,Activo,\d+,31/12/2027$", String.Join(",", Ventana.txtStatus_empresa.Text, Ventana.txtStatus_condicion.Text, Ventana.txtStatus_saldo.Text, Ventana.txtStatus_vigencia.Text))
            Assert.True(Ventana.picDescargado.Visible)
            Assert.Equal("informe.pdf", Ventana.txtArchivo_PDF_word.Text)
            Assert.False(Ventana.btnGenerar_PDF_word.Enabled)

            Dim PDF = IO.Path.Combine(Destino, "informe.pdf")
            Verificar_PDF_con_imagen(PDF)
            ' The bytes the server received equal the PDF written locally.
            Assert.Equal(IO.File.ReadAllBytes(PDF), Recibido(Ventana))
        End Using
        ' The window is disposed by now. Iniciar cleared Guardar QR dentro documento, so the QR
        ' went only into the working copy and the source holds no inline picture.
        Using Origen = WordprocessingDocument.Open(Documento, False)
            Assert.Empty(Origen.MainDocumentPart.Document.Descendants(Of DW.Inline))
        End Using
    End Sub

    <Fact>
    Public Sub Excel_guarda_el_QR_en_el_origen_y_deja_el_PDF_a_su_lado()
        Iniciar("usuario", "secreto")
        ' With this setting, the QR is written back into the source book.
        Poner("Configuracion", "Guardar QR dentro documento", "True")
        Dim Carpeta = Carpeta_temporal()
        Dim Libro = Convertir_con_LibreOffice(Libro_excel(Carpeta, True), "xls", Carpeta)
        ' The bytes from before processing, kept to show later that the source changed.
        Dim Antes = IO.File.ReadAllBytes(Libro)
        Using Ventana = Abrir(Libro, "F-200")
            Generar(Ventana, Ventana.btnGenerar_PDF_excel)

            Assert.Equal({"Updad PDF: Documento PDF subido correctamente"}, Mensajes)
            Assert.Equal("reporte.pdf", Ventana.txtArchivo_PDF_excel.Text)
            Assert.False(Ventana.btnGenerar_PDF_excel.Enabled)
            ' Only the Excel tab's PDF box is filled.
            Assert.Equal("", Ventana.txtArchivo_PDF_word.Text)

            ' No Destino PDF is set, so the PDF lands beside the source with its base name.
            Dim PDF = IO.Path.ChangeExtension(Libro, ".pdf")
            Verificar_PDF_con_imagen(PDF)
            Assert.Equal(IO.File.ReadAllBytes(PDF), Recibido(Ventana))
        End Using
        ' Still an .xls, now with the QR.
        Dim Guardado = IO.File.ReadAllBytes(Libro)
        ' The first four bytes are still the compound-file signature, so the source was saved back
        ' as an .xls.
        Assert.Equal(Formato_antiguo, Guardado.Take(4).ToArray())
        Assert.NotEqual(Antes, Guardado)
        ' The .xls is converted into another folder so that EPPlus, which reads .xlsx, can count
        ' its drawings.
        Using Origen As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(Convertir_con_LibreOffice(Libro, "xlsx", Carpeta_temporal())))
            Assert.Single(Origen.Workbook.Worksheets(1).Drawings)
        End Using
    End Sub

    <Fact>
    Public Sub Faltan_datos_o_la_contrasena_es_mala_y_nada_se_compra()
        Dim Documento = Documento_word(Carpeta_temporal(), True)
        ' Without an account, generating must stop at the settings check with one message.
        Iniciar()
        Using Ventana = Abrir(Documento, "F-300")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
        End Using
        Assert.Equal({"Generar PDF: Debe especificar los datos de usuario y contraseña desde el menú Configuración"}, Mensajes)
        Iniciar("usuario", "secreto")
        ' An empty folio and a blank name: the first click reports the name, so whitespace counts
        ' as missing. Once the name is fixed, the second click reports the folio; Mensajes keeps
        ' both because Iniciar is not called between them.
        Using Ventana = Abrir(Documento, "")
            Ventana.txtSolicitud_nombre.Text = " "
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            Ventana.txtSolicitud_nombre.Text = "Laboratorio Central"
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
        End Using
        Assert.Equal({"Generar PDF: Debe especificar el nombre de la empresa, solicitante o contrato",
                      "Generar PDF: Debe especificar el número de solicitud, inspección o folio"}, Mensajes)

        Dim Saldo As Integer
        Using Ventana = Abrir(Documento, "F-301")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            Saldo = CInt(Ventana.txtStatus_saldo.Text)
        End Using
        ' A wrong password fails at login, and the button stays enabled for a retry.
        Iniciar("usuario", "mala")
        Using Ventana = Abrir(Documento, "F-302")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            Assert.Equal({"Descarga QR certificado: Usuario o contraseña incorrectos"}, Mensajes)
            Assert.True(Ventana.btnGenerar_PDF_word.Enabled)
        End Using
        Iniciar("usuario", "secreto")
        Using Ventana = Abrir(Documento, "F-303")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            Assert.Equal(Saldo - 1, CInt(Ventana.txtStatus_saldo.Text))
        End Using
    End Sub

    ''' <summary>
    ''' The QR is bought once: each retry resumes at the stage that failed.
    ''' </summary>
    <Fact>
    Public Sub Un_paso_que_falla_se_reanuda_sin_comprar_otro_QR()
        Iniciar("usuario", "secreto")
        Dim Destino = Carpeta_temporal()
        Poner("Directorio", "Destino PDF", Destino)
        Dim Carpeta = Carpeta_temporal()
        Using Ventana = Abrir(Documento_word(Carpeta, False), "F-400")
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            ' The QR is already bought when insertion fails on the document without a bookmark.
            Assert.Equal({"Anexa imagen QR: El documento no tiene el marcador bookmarkQR"}, Mensajes)
            ' Kept as text to show later that no second QR is charged.
            Dim Saldo = Ventana.txtStatus_saldo.Text
            ' Picking another file would drop the QR just bought.
            Assert.False(Ventana.btnSeleccionar_archivo_word.Enabled OrElse Ventana.btnSeleccionar_archivo_excel.Enabled)

            ' Rewriting the same path with the bookmark lets insertion succeed on retry. Deleting
            ' Destino makes the next stage, PDF generation, fail instead.
            Documento_word(Carpeta, True)
            IO.Directory.Delete(Destino)
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            ' Exactly one new message, from the PDF stage.
            Assert.Equal(2, Mensajes.Count)
            Assert.StartsWith("Generar PDF: ", Mensajes(1))

            IO.Directory.CreateDirectory(Destino)
            Generar(Ventana, Ventana.btnGenerar_PDF_word)
            Assert.Equal("Updad PDF: Documento PDF subido correctamente", Mensajes.Last())
            Assert.Equal(Saldo, Ventana.txtStatus_saldo.Text)
            Verificar_PDF_con_imagen(IO.Path.Combine(Destino, "informe.pdf"))
            Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(Destino, "informe.pdf")), Recibido(Ventana))
        End Using
    End Sub

End Class
