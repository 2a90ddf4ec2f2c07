' Drives a single form through a chained sequence that stamps a service-issued QR code into a Word
' or Excel file, converts that file to PDF and uploads the PDF. The chain is download QR, insert
' image, convert, upload. Each stage is a timer Tick handler that disables its own timer and, on
' success, enables the next one; a failure resets the cursor and stops the chain. Registry
' settings supply the credentials and folders. Private fields carry the QR, PDF and stage flags
' between stages, so a repeated click on Generar resumes at the stage that failed instead of
' buying a new QR.
Option Explicit On
Option Infer On
Option Strict On

Imports jsHkey_registry_F40.clsHkey_registro.Tipo_hkey_hive_registro_windows
Imports System.ServiceModel

Public Class frmInicio

#Region "Variables de entorno"

    ''' <summary>
    ''' Service credentials read from the registry; Generar_archivo_PDF refuses to request a QR
    ''' while either is empty.
    ''' </summary>
    Private Config_usuario As String = ""
    Private Config_password As String = ""

    Private Directory_exe As String = ""
    Private Directory_codigo As String = ""

    ''' <summary>
    ''' Folders saved from the menu; an empty value means My Documents for the open dialog and the
    ''' source file's own folder for the PDF.
    ''' </summary>
    Private Directorio_origen_archivo As String = ""
    Private Directorio_destino_archivo_PDF As String = ""

    ''' <summary>
    ''' Full path of the selected Word or Excel file; the PDF name and the inserted-image step both
    ''' derive from it.
    ''' </summary>
    Private Path_archivo_origen As String = ""
    Private Path_archivo_destino_PDF As String = ""
    ''' <summary>
    ''' Receives the helper's processed copy of the document (the file that already holds the QR),
    ''' which is what gets converted to PDF, not the original.
    ''' </summary>
    Private Path_archivo_imagen_QR_insertada As String = ""
    ''' <summary>
    ''' Non-empty from a successful QR download until a successful upload; while set,
    ''' Generar_archivo_PDF resumes the chain instead of requesting another QR.
    ''' </summary>
    Private Codigo_QR_descargado_base64 As String = ""
    Private Documento_PDF_upload_base64 As String = ""
    ''' <summary>
    ''' Sequence number returned in SolicitudQR and sent back as ReferenciaQR with the PDF upload.
    ''' </summary>
    Private Sec_solicitud_QR_generada As Integer = 0

    Private Mensaje_error_respuesta_extraccion_XML As String = ""

    ''' <summary>
    ''' Set on each Generar click: True routes the insert and convert stages to the Word helpers,
    ''' False to the Excel ones.
    ''' </summary>
    Private Flag_anexa_QR_documento_word As Boolean = False

    Private Flag_permiso_administrador_windows As Boolean = False
    Private Flag_software_etapa_depuracion As Boolean = False

    ''' <summary>
    ''' Stage markers for resuming: both go True when a file is chosen, the first goes False once
    ''' the QR is inserted, the second once the PDF is written.
    ''' </summary>
    Private Flag_proceder_anexar_QR_documento As Boolean = False
    Private Flag_proceder_generar_documento_PDF As Boolean = False
    Private Flag_procesado_respuesta_extraccion_XML As Boolean = False
    ''' <summary>
    ''' When True, the processed copy with the QR overwrites the original source file.
    ''' </summary>
    Private Flag_guardar_QR_dentro_documento As Boolean = False

    Private Codigo_base64_picChampinon As String = ""

#End Region

#Region "Eventos del formulario"

    ''' <summary>
    ''' Order matters: the hive must be set before any setting is read, and Elimina_grafico_previo
    ''' reads the debug flag and builds Directory_codigo, which later stages and the configuration
    ''' dialog use.
    ''' </summary>
    Private Sub frmInicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Every ObtenerSetting/PonerSetting call in this form goes through jsHkey, so settings
        ' live under the current user.
        jsHkey.Indice_tipo_hkey_hive = HKEY_CURRENT_USER

        Call Establece_nivel_usuario()

        Call Elimina_grafico_previo()

        Call Carga_parametro_configuracion()

    End Sub

    ''' <summary>
    ''' Choosing a file resets all chain state, so the next Generar starts from a fresh QR download;
    ''' this happens before the dialog opens, so even a cancel discards a pending QR.
    ''' </summary>
    Private Sub btnSeleccionar_archivo_word_Click(sender As Object, e As EventArgs) Handles btnSeleccionar_archivo_word.Click

        '=========================================================================================
        'Se evalua el recurso original para convertir a PDF
        Dialogo_open.FileName = ""
        ' Only .docx and .doc are offered; the Excel handler below mirrors this flow with .xlsx
        ' and .xls.
        Dialogo_open.Filter = "Microsoft Word|*.docx;*.doc"
        If Directorio_origen_archivo <> "" Then
            Dialogo_open.InitialDirectory = Directorio_origen_archivo
        Else
            Dialogo_open.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If

        Me.btnGenerar_PDF_word.Enabled = False
        txtArchivo_word.Text = ""
        txtArchivo_PDF_word.Text = ""

        Codigo_QR_descargado_base64 = ""
        Documento_PDF_upload_base64 = ""
        Sec_solicitud_QR_generada = 0
        ' Both stage markers start True so a resumed chain begins at image insertion.
        Flag_proceder_anexar_QR_documento = True
        Flag_proceder_generar_documento_PDF = True

        ' Generar stays disabled unless a file was actually picked.
        If Dialogo_open.ShowDialog() = DialogResult.OK Then

            Path_archivo_origen = Dialogo_open.FileName
            txtArchivo_word.Text = IO.Path.GetFileName(Dialogo_open.FileName)

            Me.btnGenerar_PDF_word.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Same reset and selection as the Word handler, filling the Excel text boxes and enabling the
    ''' Excel Generar button.
    ''' </summary>
    Private Sub btnSeleccionar_archivo_excel_Click(sender As Object, e As EventArgs) Handles btnSeleccionar_archivo_excel.Click

        '=========================================================================================
        'Se evalua el recurso original para convertir a PDF
        Dialogo_open.FileName = ""
        Dialogo_open.Filter = "Microsoft Excel|*.xlsx;*.xls"
        If Directorio_origen_archivo <> "" Then
            Dialogo_open.InitialDirectory = Directorio_origen_archivo
        Else
            Dialogo_open.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End If

        Me.btnGenerar_PDF_excel.Enabled = False
        txtArchivo_excel.Text = ""
        txtArchivo_PDF_excel.Text = ""

        Codigo_QR_descargado_base64 = ""
        Documento_PDF_upload_base64 = ""
        Sec_solicitud_QR_generada = 0
        Flag_proceder_anexar_QR_documento = True
        Flag_proceder_generar_documento_PDF = True

        If Dialogo_open.ShowDialog() = DialogResult.OK Then

            Path_archivo_origen = Dialogo_open.FileName
            txtArchivo_excel.Text = IO.Path.GetFileName(Dialogo_open.FileName)

            Me.btnGenerar_PDF_excel.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' The flag passed here decides which helper classes the insert and convert stages use.
    ''' </summary>
    Private Sub btnGenerar_PDF_word_Click(sender As Object, e As EventArgs) Handles btnGenerar_PDF_word.Click

        Call Generar_archivo_PDF(True)

    End Sub

    Private Sub btnGenerar_PDF_excel_Click(sender As Object, e As EventArgs) Handles btnGenerar_PDF_excel.Click

        Call Generar_archivo_PDF(False)

    End Sub

    ''' <summary>
    ''' Only the controls are reset; the QR text, PDF text and stage flags keep their values until a
    ''' file is next selected, so the Generar buttons are disabled to avoid resuming a stale chain.
    ''' </summary>
    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click

        btnSeleccionar_archivo_word.Enabled = True
        btnSeleccionar_archivo_excel.Enabled = True
        Me.btnGenerar_PDF_word.Enabled = False
        Me.btnGenerar_PDF_excel.Enabled = False
        picDescargado.Visible = False
        Me.txtArchivo_word.Text = ""
        Me.txtArchivo_excel.Text = ""
        Me.txtArchivo_PDF_word.Text = ""
        Me.txtArchivo_PDF_excel.Text = ""
        txtSolicitud_folio.Text = ""
        txtSolicitud_nombre.Text = ""

    End Sub

    Private Sub btnSalir_Click(sender As Object, e As EventArgs) Handles btnSalir.Click

        Me.Close()

    End Sub

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Also re-run after the configuration dialog reports a change, so fields always mirror the
    ''' registry.
    ''' </summary>
    Private Sub Carga_parametro_configuracion()

        Config_usuario = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Usuario", "")
        Config_password = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Password", "")
        ' The stored text is converted with CBool; the default "False" applies when the value is
        ' absent.
        Flag_guardar_QR_dentro_documento = CBool(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Guardar QR dentro documento", "False"))
        Directorio_origen_archivo = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Directorio", "Origen Word", "")
        Directorio_destino_archivo_PDF = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Directorio", "Destino PDF", "")

    End Sub

    ''' <summary>
    ''' Builds the request body for either service call; any exception while writing leaves the
    ''' result as the empty string.
    ''' </summary>
    Private Function Crea_XML_solicitud(Flag_solicita_QR As Boolean) As String

        Dim XML_generado As String = ""

        Try

            Using ms As New IO.MemoryStream

                Using xw As New Xml.XmlTextWriter(ms, System.Text.Encoding.UTF8)

                    xw.Formatting = Xml.Formatting.Indented
                    xw.Indentation = 2
                    xw.WriteStartDocument()
                    xw.WriteStartElement("Solicitud")

                    ' True gives
                    ' <Solicitud><NuevoQR><Paciente>name</Paciente><Folio>folio</Folio></NuevoQR></Solicitud>,
                    ' both trimmed from the text boxes.
                    If Flag_solicita_QR Then

                        xw.WriteStartElement("NuevoQR")
                        xw.WriteStartElement("Paciente")
                        xw.WriteValue(txtSolicitud_nombre.Text.Trim)
                        xw.WriteEndElement()
                        xw.WriteStartElement("Folio")
                        xw.WriteValue(txtSolicitud_folio.Text.Trim)
                        xw.WriteEndElement()
                        xw.WriteEndElement()

                    Else

                        ' False sends the QR sequence number and the whole PDF as base64 text, so
                        ' both must already be filled by the earlier stages.
                        xw.WriteStartElement("NuevoPDF")
                        xw.WriteStartElement("ReferenciaQR")
                        xw.WriteValue(Sec_solicitud_QR_generada)
                        xw.WriteEndElement()
                        xw.WriteStartElement("Base64PDF")
                        xw.WriteValue(Documento_PDF_upload_base64)
                        xw.WriteEndElement()
                        xw.WriteEndElement()

                    End If

                    xw.WriteEndElement()
                    xw.WriteEndDocument()
                    ' Flush pushes the buffered writer output into the memory stream before it is
                    ' read back.
                    xw.Flush()

                    Using sr As New IO.StreamReader(ms)
                        ' After writing, the stream position is at its end; without the seek
                        ' ReadToEnd would return nothing.
                        ms.Seek(0, IO.SeekOrigin.Begin)
                        XML_generado = sr.ReadToEnd
                    End Using

                End Using

            End Using

        Catch ex As Exception

        End Try

        Return XML_generado

    End Function

    ''' <summary>
    ''' Decides whether the directory and configuration menus are allowed in this session.
    ''' </summary>
    Private Sub Establece_nivel_usuario()

        If IsWindowsVistaOrHigher() Then
            Flag_permiso_administrador_windows = IsCurrentUserAdmin()
        Else
            ' Systems older than Vista are treated as administrator without checking.
            Flag_permiso_administrador_windows = True
        End If

    End Sub

    ''' <summary>
    ''' Besides clearing old QR images, sets Directory_exe and Directory_codigo, so it must run
    ''' before anything that builds paths in the Codigo folder.
    ''' </summary>
    Private Sub Elimina_grafico_previo()

        ' The debug flag also selects the parameterless WCF client in both service stages.
        Flag_software_etapa_depuracion = CBool(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Flag etapa depuracion", "False"))

        Directory_exe = Application.StartupPath

        ' In debug mode the path is cut right after the backslash before \bin. For example,
        ' C:\proj\bin\Debug has \BIN at index 7, so Substring(0, 8) gives C:\proj\. A path
        ' with no \bin is kept whole.
        If Flag_software_etapa_depuracion Then

            Dim Posicion_bin As Short = CShort(Directory_exe.ToUpper.IndexOf(IO.Path.DirectorySeparatorChar & "BIN"))
            If Posicion_bin <> -1 Then
                Directory_exe = Directory_exe.Substring(0, Posicion_bin + 1)
            Else
                Directory_exe += IO.Path.DirectorySeparatorChar
            End If

        ElseIf Directory_exe.Substring(Directory_exe.Length - 1, 1) <> IO.Path.DirectorySeparatorChar Then

            Directory_exe += IO.Path.DirectorySeparatorChar

        End If

        ' Codigo folder under the resolved executable path; QR images are saved here with random
        ' names.
        Directory_codigo = Directory_exe + "Codigo" + IO.Path.DirectorySeparatorChar

        Try

            ' Deletes every .png left in Codigo by earlier runs; a missing folder or locked file
            ' only ends the loop silently through the empty handler.
            Dim Archivos() As String = IO.Directory.GetFiles(Directory_codigo, "*.png")
            For i As Integer = 0 To Archivos.Length - 1
                IO.File.Delete(Archivos(i))
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills status text boxes and shared fields from a &lt;Respuesta&gt; document; callers read
    ''' Flag_procesado_respuesta_extraccion_XML and Mensaje_error_respuesta_extraccion_XML
    ''' afterwards.
    ''' </summary>
    Private Sub Extraer_mensaje_respuesta_XML(XML_respuesta As String)

        ' Reset first so a stale success or message from a previous call cannot leak into this
        ' result.
        Flag_procesado_respuesta_extraccion_XML = False
        Mensaje_error_respuesta_extraccion_XML = ""

        Try

            Dim xmlDoc As New Xml.XmlDocument
            xmlDoc.LoadXml(XML_respuesta)

            ' Only a root element named Respuesta is read; anything else leaves the flag False and
            ' the message empty.
            For Each Nodo_raiz As Xml.XmlNode In xmlDoc.ChildNodes

                If Nodo_raiz.Name = "Respuesta" Then

                    For Each Nodo As Xml.XmlNode In Nodo_raiz.ChildNodes

                        Select Case Nodo.Name

                            Case "EmpresaStatus"

                                For Each Nodo_dato As Xml.XmlNode In Nodo.ChildNodes
                                    Select Case Nodo_dato.Name
                                        Case "Nombre"
                                            txtStatus_empresa.Text = Nodo_dato.InnerText
                                        Case "Status"
                                            txtStatus_condicion.Text = Nodo_dato.InnerText
                                        Case "SaldoSAAS"
                                            txtStatus_saldo.Text = Nodo_dato.InnerText
                                        ' Both names fill the same box, so when both are present
                                        ' the later one in the document wins.
                                        Case "VigenciaSAAS", "VigenciaPlan"
                                            txtStatus_vigencia.Text = Nodo_dato.InnerText
                                    End Select
                                Next

                            Case "SolicitudQR"

                                For Each Nodo_dato As Xml.XmlNode In Nodo.ChildNodes
                                    Select Case Nodo_dato.Name
                                        Case "ImagenBase64"
                                            Codigo_QR_descargado_base64 = Nodo_dato.InnerText
                                        Case "SecSolicitud"
                                            ' Non-numeric text throws here, which the handler
                                            ' below reports in a message box.
                                            Sec_solicitud_QR_generada = Integer.Parse(Nodo_dato.InnerText)
                                    End Select
                                Next

                            Case "SolicitudStatus"

                                For Each Nodo_dato As Xml.XmlNode In Nodo.ChildNodes
                                    Select Case Nodo_dato.Name
                                        Case "Procesado"
                                            ' Only the exact text "1" counts as processed; "0",
                                            ' "true" or empty leave the flag False.
                                            If Nodo_dato.InnerText = "1" Then Flag_procesado_respuesta_extraccion_XML = True
                                        Case "Error"
                                            Mensaje_error_respuesta_extraccion_XML = Nodo_dato.InnerText
                                    End Select
                                Next

                            ' The whole text of this node becomes the error message shown by the
                            ' caller.
                            Case "FallaConexion"

                                Mensaje_error_respuesta_extraccion_XML = Nodo.InnerText

                        End Select

                    Next

                End If

            Next

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Extraer mensaje respuesta XML")

        End Try

    End Sub

    ''' <summary>
    ''' Entry point for both Generar buttons: either resumes a partly done chain or validates input
    ''' and starts it with a QR download.
    ''' </summary>
    Private Sub Generar_archivo_PDF(Flag_word As Boolean)

        Flag_anexa_QR_documento_word = Flag_word

        ' A QR already downloaded means an earlier attempt stopped mid-chain; the stage flags pick
        ' where to restart, e.g. anexar False and generar True restarts at PDF conversion, both
        ' False retries only the upload.
        If Codigo_QR_descargado_base64 <> "" Then

            Me.Cursor = Cursors.WaitCursor

            If Flag_proceder_anexar_QR_documento Then
                Reloj_anexa_QR_documento.Enabled = True
            ElseIf Flag_proceder_generar_documento_PDF Then
                Reloj_generar_PDF.Enabled = True
            Else
                Reloj_upload_PDF.Enabled = True
            End If

            Exit Sub

        End If

        ' Checked only for a new download, since a resumed chain does not need the inputs again.
        If Config_usuario = "" Or Config_password = "" Then
            MsgBox("Debe especificar los datos de usuario y contraseña desde el menú Configuración", MsgBoxStyle.Exclamation, "Generar PDF")
            Exit Sub
        End If

        If txtSolicitud_nombre.Text.Trim = "" Then
            MsgBox("Debe especificar el nombre de la empresa, solicitante o contrato", MsgBoxStyle.Exclamation, "Generar PDF")
            txtSolicitud_nombre.Focus()
            Exit Sub
        End If

        If txtSolicitud_folio.Text.Trim = "" Then
            MsgBox("Debe especificar el número de solicitud, inspección o folio", MsgBoxStyle.Exclamation, "Generar PDF")
            txtSolicitud_folio.Focus()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor stays until some stage ends the chain with success or failure.
        Reloj_descarga_QR.Enabled = True

    End Sub

#End Region

#Region "Menu principal"

    ''' <summary>
    ''' Changing folders requires the admin flag; the choice is persisted so
    ''' Carga_parametro_configuracion picks it up on the next start.
    ''' </summary>
    Private Sub mnuArchivo_directorio_word_Click(sender As Object, e As EventArgs) Handles mnuArchivo_directorio_word.Click

        If Flag_permiso_administrador_windows = False Then
            MsgBox("Debe ejecutar este programa con permisos de administrador de windows", MsgBoxStyle.Information, "Directorio Origen")
            Exit Sub
        End If

        '----------------------------------------------------------------------------
        'Iniciaiza directorio selecionado
        Me.Dialogo_directorio.SelectedPath = ""
        Me.Dialogo_directorio.RootFolder = Environment.SpecialFolder.Personal

        '------------------------------------------------------------------------------
        'Habilita el nuevo directorio
        If Me.Dialogo_directorio.ShowDialog() = DialogResult.OK Then

            Me.Directorio_origen_archivo = Me.Dialogo_directorio.SelectedPath
            ' Stored under section Directorio, key Origen Word, the same key
            ' Carga_parametro_configuracion reads.
            Call jsHkey.PonerSetting(Nombre_aplicacion_global, "Directorio", "Origen Word", Directorio_origen_archivo)

            MsgBox("Directorio registrado", MsgBoxStyle.Information, "Origen Word")

        End If

    End Sub

    Private Sub mnuArchivo_directorio_PDF_Click(sender As Object, e As EventArgs) Handles mnuArchivo_directorio_PDF.Click

        If Flag_permiso_administrador_windows = False Then
            MsgBox("Debe ejecutar este programa con permisos de administrador de windows", MsgBoxStyle.Information, "Directorio Destino")
            Exit Sub
        End If

        '----------------------------------------------------------------------------
        'Iniciaiza directorio selecionado
        Me.Dialogo_directorio.SelectedPath = ""
        Me.Dialogo_directorio.RootFolder = Environment.SpecialFolder.Personal

        '------------------------------------------------------------------------------
        'Habilita el nuevo directorio
        If Me.Dialogo_directorio.ShowDialog() = DialogResult.OK Then

            Me.Directorio_destino_archivo_PDF = Me.Dialogo_directorio.SelectedPath
            Call jsHkey.PonerSetting(Nombre_aplicacion_global, "Directorio", "Destino PDF", Directorio_destino_archivo_PDF)

            MsgBox("Directorio registrado", MsgBoxStyle.Information, "PDF")

        End If

    End Sub

    ''' <summary>
    ''' Starts an elevated copy and closes this instance; when already admin nothing happens.
    ''' </summary>
    Private Sub mnuArchivo_ejecutar_permiso_administrador_Click(sender As Object, e As EventArgs) Handles mnuArchivo_ejecutar_permiso_administrador.Click

        If Flag_permiso_administrador_windows Then

            MsgBox("Ya cuenta con permisos de administrador de Windows", MsgBoxStyle.Information, "Administrador")
            Exit Sub

        End If

        Call Ejecutar_misma_aplicacion_con_permisos_administrador()
        Me.Close()

    End Sub

    Private Sub mnuArchivo_salir_Click(sender As Object, e As EventArgs) Handles mnuArchivo_salir.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Needs the admin flag; the dialog gets the Codigo folder and settings are reloaded only when
    ''' it reports an update.
    ''' </summary>
    Private Sub mnuConfiguracion_abrir_Click(sender As Object, e As EventArgs) Handles mnuConfiguracion_abrir.Click

        If Flag_permiso_administrador_windows = False Then
            MsgBox("Debe ejecutar este programa con permisos de administrador de windows", MsgBoxStyle.Information, "Configuración")
            Exit Sub
        End If

        Using frm As New frmConfiguracion

            frm.Path_directory_codigo = Me.Directory_codigo
            frm.ShowDialog()

            If frm.Flag_configuracion_actualizada Then Call Carga_parametro_configuracion()

        End Using

    End Sub


#End Region

#Region "Timers"

    ''' <summary>
    ''' First stage: requests a QR image and sequence number; on success disables file selection and
    ''' starts the insert stage.
    ''' </summary>
    Private Sub Reloj_descarga_QR_Tick(sender As Object, e As EventArgs) Handles Reloj_descarga_QR.Tick

        ' Disabling first makes the handler run once per Enable, which is how every stage in this
        ' chain fires exactly once.
        Reloj_descarga_QR.Enabled = False

        Dim Flag_solicitud_correcta As Boolean = False
        Dim Flag_error_respuesta_procesada As Boolean = False
        Dim XML_solicitud As String = Crea_XML_solicitud(True)
        Dim XML_respuesta As String = ""

        Try

            '============================================================
            'Simula petición a protóripo de certificación
            If Flag_software_etapa_depuracion Then

                ' In debug mode the client uses its parameterless constructor, which in WCF takes
                ' its endpoint from the application configuration.
                Using wcf As New wcfSubida.IwcfSubidaClient
                    Flag_solicitud_correcta = wcf.Descarga_QR_certificacion(Config_usuario, Config_password, XML_solicitud, XML_respuesta)
                End Using

            Else    'Else de etapa de depuracion

                'Llamado a servicio en producción
                Dim nuevaConexionWCF As New WSHttpBinding

                '-----------------------------------------------------------------
                'Asignar time-out al WCF para que espere por la respuesta del servidor
                nuevaConexionWCF.SendTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.OpenTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.CloseTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.ReceiveTimeout = New TimeSpan(0, 5, 0)
                ' Raises the received-message and string-length limits so large base64 payloads
                ' fit in one response.
                nuevaConexionWCF.MaxReceivedMessageSize = 20485760
                nuevaConexionWCF.ReaderQuotas.MaxStringContentLength = 20485760
                ' HTTPS transport security with no client certificate or Windows credential; the
                ' user and password go as ordinary call arguments.
                nuevaConexionWCF.Security.Mode = SecurityMode.Transport
                nuevaConexionWCF.Security.Transport.ClientCredentialType = HttpClientCredentialType.None

                Dim URL_WCF_Server As New EndpointAddress("https://www.servicio-qr.example/wcf/wcfSubida.svc")

                '------------------------------------------------------------------------------
                'Crear instancia de la conexión con el Servidor
                Using objWCFSubidaClient As New wcfSubida.IwcfSubidaClient(nuevaConexionWCF, URL_WCF_Server)

                    ' The return value reports whether the request succeeded; the response XML
                    ' comes back through XML_respuesta.
                    Flag_solicitud_correcta = objWCFSubidaClient.Descarga_QR_certificacion(Config_usuario, Config_password, XML_solicitud, XML_respuesta)

                End Using

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Descarga QR certificado")
            Flag_error_respuesta_procesada = True

        End Try


        ' Three outcomes: exception (already shown), service returned False (show extracted
        ' message, which may be empty), or True but Procesado not "1", which fails silently.
        If Not Flag_error_respuesta_procesada Then

            Call Extraer_mensaje_respuesta_XML(XML_respuesta)

            If Flag_solicitud_correcta Then
                Flag_error_respuesta_procesada = Not Flag_procesado_respuesta_extraccion_XML
            Else
                MsgBox(Mensaje_error_respuesta_extraccion_XML, MsgBoxStyle.Exclamation, "Descarga QR certificado")
                Flag_error_respuesta_procesada = True
            End If

        End If

        ' A failure leaves Codigo_QR_descargado_base64 as the parser set it, so a non-empty image
        ' from a failed reply would make the next Generar resume instead of downloading.
        If Flag_error_respuesta_procesada Then

            Me.Cursor = Cursors.Default

            Exit Sub

        End If

        ' Picking a new Word or Excel file now would clear the QR just bought. The buttons come
        ' back only through Limpiar.
        btnSeleccionar_archivo_word.Enabled = False
        btnSeleccionar_archivo_excel.Enabled = False
        Reloj_anexa_QR_documento.Enabled = True

    End Sub

    ''' <summary>
    ''' Second stage: saves the QR as PNG, has the Word or Excel helper insert it into a processed
    ''' copy of the source, then starts PDF conversion.
    ''' </summary>
    Private Sub Reloj_anexa_QR_documento_Tick(sender As Object, e As EventArgs) Handles Reloj_anexa_QR_documento.Tick

        Reloj_anexa_QR_documento.Enabled = False

        ' A 32-character GUID name avoids collisions in Codigo; these files are deleted on the
        ' next start.
        Dim Path_archivo_codigo_QR As String = Directory_codigo + Guid.NewGuid.ToString.Replace("-", "") + ".png"
        Dim Solo_nombre_archivo As String = IO.Path.GetFileNameWithoutExtension(Path_archivo_origen)

        ' E.g. source C:\docs\report.docx with no destination folder gives C:\docs\report.pdf.
        If Directorio_destino_archivo_PDF <> "" Then
            Path_archivo_destino_PDF = IO.Path.Combine(Directorio_destino_archivo_PDF, Solo_nombre_archivo + ".pdf")
        Else
            Path_archivo_destino_PDF = IO.Path.Combine(IO.Path.GetDirectoryName(Path_archivo_origen), Solo_nombre_archivo + ".pdf")
        End If

        Dim Flag_imagen_insertada As Boolean = False

        Try

            '-----------------------------------------------------------------------------------------------------
            'Convierte el código QR descargado en base64 a imagen
            Dim bytes() As Byte = Convert.FromBase64String(Codigo_QR_descargado_base64)
            ' Invalid base64 throws from the FromBase64String call just above, and an unreadable
            ' image throws here; both end in the message box below and stop the chain.
            Using ms As New IO.MemoryStream(bytes)

                ' GDI+ needs the stream of an image loaded from it for as long as that image
                ' lives, and this one closes at End Using: the picture box, which draws the QR
                ' later, gets a copy that does not need it.
                picDescargado.Image = New Bitmap(Image.FromStream(ms))
                ' The helper reads the QR from this file, not from the picture box.
                picDescargado.Image.Save(Path_archivo_codigo_QR, Imaging.ImageFormat.Png)

            End Using

            If Flag_anexa_QR_documento_word Then

                Using Word_imagen As New clsWord_imagen

                    Call Word_imagen.Carga_configuracion()

                    Word_imagen.Path_archivo_QR_insercion = Path_archivo_codigo_QR
                    Word_imagen.Path_archivo_origen_word_insercion = Path_archivo_origen
                    ' A False return without an exception stops the chain with no message; the
                    ' anexar marker stays True, so a retry reuses the same QR.
                    If Word_imagen.Anexa_imagen_archivo_word() Then

                        Flag_imagen_insertada = True
                        Path_archivo_imagen_QR_insertada = Word_imagen.Path_temporal_archivo_procesado_word

                        ' Overwrites the user's original with the copy that already holds the QR.
                        If Flag_guardar_QR_dentro_documento Then
                            IO.File.Copy(Path_archivo_imagen_QR_insertada, Path_archivo_origen, True)
                        End If

                    End If

                End Using

            Else

                Using Excel_imagen As New clsExcel_imagen

                    Call Excel_imagen.Carga_configuracion()

                    Excel_imagen.Path_archivo_QR_insercion = Path_archivo_codigo_QR
                    Excel_imagen.Path_archivo_origen_excel_insercion = Path_archivo_origen
                    If Excel_imagen.Anexa_imagen_archivo_excel() Then

                        Flag_imagen_insertada = True
                        Path_archivo_imagen_QR_insertada = Excel_imagen.Path_temporal_archivo_procesado_excel

                        If Flag_guardar_QR_dentro_documento Then
                            IO.File.Copy(Path_archivo_imagen_QR_insertada, Path_archivo_origen, True)
                        End If

                    End If

                End Using

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Anexa imagen QR")

        End Try


        ' Marking anexar done lets a later retry skip straight to conversion.
        If Flag_imagen_insertada Then

            picDescargado.Visible = True
            Flag_proceder_anexar_QR_documento = False
            Reloj_generar_PDF.Enabled = True

            Exit Sub

        End If

        ' Reached on any insertion failure; only the cursor is reset.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Third stage: converts the processed copy to PDF at Path_archivo_destino_PDF and loads the
    ''' result as base64 for upload.
    ''' </summary>
    Private Sub Reloj_generar_PDF_Tick(sender As Object, e As EventArgs) Handles Reloj_generar_PDF.Tick

        Reloj_generar_PDF.Enabled = False

        '-----------------------------------------------------------------------------------------------------
        'Genera archivo PDF
        Dim Flag_proceso_termino_satisfactoriamente As Boolean

        Try

            ' The conversion source is the processed copy set by the insert stage, so that stage
            ' must have succeeded in this chain.
            If Flag_anexa_QR_documento_word Then

                Using Word_pdf As New clsWord_pdf

                    Flag_proceso_termino_satisfactoriamente = Word_pdf.ConvertirWordAPdf(Path_archivo_imagen_QR_insertada, Path_archivo_destino_PDF)

                End Using

            Else


                Using Excel_pdf As New clsExcel_pdf

                    Flag_proceso_termino_satisfactoriamente = Excel_pdf.ConvertirExcelAPdf(Path_archivo_imagen_QR_insertada, Path_archivo_destino_PDF)

                End Using


            End If


            If Flag_proceso_termino_satisfactoriamente Then
                ' The whole PDF is held in memory as base64 text; Crea_XML_solicitud(False) embeds
                ' it in the upload request.
                Me.Documento_PDF_upload_base64 = Convert.ToBase64String(System.IO.File.ReadAllBytes(Path_archivo_destino_PDF))
            End If


        Catch exC As Exception

            MsgBox(exC.Message, MsgBoxStyle.Critical, "Generar PDF")

        End Try


        ' A False result, or an exception from conversion or reading, stops here with generar
        ' still True so a retry converts again.
        If Flag_proceso_termino_satisfactoriamente Then

            Flag_proceder_generar_documento_PDF = False
            Reloj_upload_PDF.Enabled = True

            Exit Sub

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Final stage: uploads the PDF with its QR reference, then clears the QR and PDF so the next
    ''' Generar buys a new QR.
    ''' </summary>
    Private Sub Reloj_upload_PDF_Tick(sender As Object, e As EventArgs) Handles Reloj_upload_PDF.Tick

        Reloj_upload_PDF.Enabled = False

        '===================================================================
        'Inicia conexión a WCF PDF se sube al servidor
        Dim Flag_error_respuesta_procesada As Boolean = False
        ' Uses Sec_solicitud_QR_generada and Documento_PDF_upload_base64 from the earlier stages.
        Dim XML_solicitud As String = Crea_XML_solicitud(False)
        Dim XML_respuesta As String = ""
        Dim Flag_solicitud_correcta As Boolean = False

        Try

            '============================================================
            'Simula petición a protóripo de certificación
            If Flag_software_etapa_depuracion Then

                Using wcf As New wcfSubida.IwcfSubidaClient
                    Flag_solicitud_correcta = wcf.Recibe_documento_QR_certificado(Config_usuario, Config_password, XML_solicitud, XML_respuesta)
                End Using

            Else    'Else de etapa de depuracion

                'Llamado a servicio en producción
                Dim nuevaConexionWCF As New WSHttpBinding

                '-----------------------------------------------------------------
                'Asignar time-out al WCF para que espere por la respuesta del servidor
                nuevaConexionWCF.SendTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.OpenTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.CloseTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.ReceiveTimeout = New TimeSpan(0, 5, 0)
                nuevaConexionWCF.MaxReceivedMessageSize = 20485760
                nuevaConexionWCF.ReaderQuotas.MaxStringContentLength = 20485760
                nuevaConexionWCF.Security.Mode = SecurityMode.Transport
                nuevaConexionWCF.Security.Transport.ClientCredentialType = HttpClientCredentialType.None

                Dim URL_WCF_Server As New EndpointAddress("https://www.servicio-qr.example/wcf/wcfSubida.svc")

                '------------------------------------------------------------------------------
                'Crear instancia de la conexión con el Servidor
                Using objWCFSubidaClient As New wcfSubida.IwcfSubidaClient(nuevaConexionWCF, URL_WCF_Server)

                    Flag_solicitud_correcta = objWCFSubidaClient.Recibe_documento_QR_certificado(Config_usuario, Config_password, XML_solicitud, XML_respuesta)

                End Using

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "Upload PDF")
            Flag_error_respuesta_procesada = True

        End Try


        ' Same three-way outcome as the download stage: exception, service False with message, or
        ' service True but not processed.
        If Not Flag_error_respuesta_procesada Then

            Call Extraer_mensaje_respuesta_XML(XML_respuesta)

            If Flag_solicitud_correcta Then
                Flag_error_respuesta_procesada = Not Flag_procesado_respuesta_extraccion_XML
            Else
                MsgBox(Mensaje_error_respuesta_extraccion_XML, MsgBoxStyle.Exclamation, "Upload PDF")
                Flag_error_respuesta_procesada = True
            End If

        End If

        '----------------------------------------------------------------------
        'Termina el proceso de anexar imagen QR al archivo de MS Word

        Me.Cursor = Cursors.Default

        'Si se genero algún error quedara habilitada la imagen
        If Not Flag_error_respuesta_procesada Then

            ' Clearing these ends the resume state; on failure they stay set, and with both stage
            ' markers False a retry only repeats the upload.
            Codigo_QR_descargado_base64 = ""
            Documento_PDF_upload_base64 = ""

            ' The generate button of the finished type is disabled and its PDF name shown;
            ' selecting a new file re-enables it.
            If Flag_anexa_QR_documento_word Then
                Me.btnGenerar_PDF_word.Enabled = False
                Me.txtArchivo_PDF_word.Text = IO.Path.GetFileName(Path_archivo_destino_PDF)
            Else
                Me.btnGenerar_PDF_excel.Enabled = False
                Me.txtArchivo_PDF_excel.Text = IO.Path.GetFileName(Path_archivo_destino_PDF)
            End If

            MsgBox("Documento PDF subido correctamente", MsgBoxStyle.Information, "Updad PDF")

        End If

    End Sub


#End Region

End Class
