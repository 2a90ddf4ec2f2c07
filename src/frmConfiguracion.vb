' Edits the stored conversion settings: connection credentials, the QR image size and offset,
' where the QR is placed, and whether it is kept inside the document or inserted as a floating
' image. Carga_configuracion fills the controls from jsHkey when the form loads.
' Valida_parametro_configuracion parses the controls into the QR_* fields and
' Indice_posicion_imagen, and both Accept and the two preview buttons depend on that. The preview
' buttons save the current QR picture to a temporary PNG and insert it into a chosen Word or Excel
' sample. They then open the result, either directly or as a converted PDF. Flag_arranque mutes
' some control events until the form has painted once.
Imports Convertir_a_PDF.mdlEnumeracion

Public Class frmConfiguracion
    ''' <summary>
    ''' Set only after a successful Accept has written every setting; callers read it through
    ''' Flag_configuracion_actualizada.
    ''' </summary>
    Dim Flag_registro_actualizado As Boolean = False
    ''' <summary>
    ''' Holds whichever sample file was picked in lnkMuestra_seleccionar, whether a Word or an Excel
    ''' file, so the Excel preview reads it too.
    ''' </summary>
    Dim Path_archivo_original_word As String = ""
    ''' <summary>
    ''' Prefix for the temporary QR PNG; it is concatenated with no separator added, so it must
    ''' already end with one.
    ''' </summary>
    Dim Directory_codigo As String = ""
    ''' <summary>
    ''' Handed from a preview handler to Reloj_abrir_pdf_Tick, which opens it.
    ''' </summary>
    Dim Archivo_PDF_destino_validacion As String = ""
    ''' <summary>
    ''' Filled as a side effect of Valida_parametro_configuracion; they hold usable values only
    ''' after a call that returned True.
    ''' </summary>
    Dim QR_ancho As Integer = 0, QR_alto As Integer = 0, QR_left As Integer = 0, QR_top As Integer = 0
    ''' <summary>
    ''' Keeps its previous value when no position option is checked, because the validation If chain
    ''' assigns nothing in that case.
    ''' </summary>
    Dim Indice_posicion_imagen As Tipo_posicion_imagen = Tipo_posicion_imagen.Bookmark_QR

    ''' <summary>
    ''' True until the first Paint starts Reloj_arranque and its first tick clears it; while True,
    ''' the option and show-password handlers ignore their events.
    ''' </summary>
    Dim Flag_arranque As Boolean = True

    ''' <summary>
    ''' Must be assigned before either preview button is used, or the temporary PNG path starts with
    ''' an empty prefix.
    ''' </summary>
    Public WriteOnly Property Path_directory_codigo As String
        Set(value As String)
            Directory_codigo = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller tell, after the dialog closes, whether the settings were saved (True) or the
    ''' form was cancelled (False).
    ''' </summary>
    Public ReadOnly Property Flag_configuracion_actualizada As Boolean
        Get
            Return Flag_registro_actualizado
        End Get
    End Property

    Private Sub frmConfiguracion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Carga_configuracion()
    End Sub

    Private Sub frmConfiguracion_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paint can fire many times, but the timer is only enabled while the flag is still set,
        ' and its tick turns both off.
        If Flag_arranque Then
            Reloj_arranque.Enabled = True
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Credentials are checked first, then the QR parameters; the first failing field gets
        ' focus and nothing is written.
        If txtConexion_usuario.Text.Trim = "" Then
            MsgBox("Falta especificar la clave del usuario", vbExclamation, "Aceptar")
            txtConexion_usuario.Focus()
        ElseIf txtConexion_password.Text.Trim = "" Then
            MsgBox("Falta especificar la contraseña del usuario", vbExclamation, "Aceptar")
            txtConexion_password.Focus()
        Else
            ' This call also refreshes QR_ancho, QR_alto, QR_left, QR_top and
            ' Indice_posicion_imagen, which the writes below store.
            If Valida_parametro_configuracion() Then
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Usuario", txtConexion_usuario.Text.Trim)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Password", txtConexion_password.Text.Trim)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen ancho", QR_ancho)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen alto", QR_alto)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen left", QR_left)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen top", QR_top)
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Indice posicion imagen", Indice_posicion_imagen)

                ' Str gives the text form of the Boolean; Carga_configuracion reads it back with
                ' CBool.
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Guardar QR dentro documento", Str(chkGuarda_QR_documento.Checked))
                jsHkey.PonerSetting(Nombre_aplicacion_global, "Configuracion", "Emplear imagen flotante", chkEmplear_imagen_flotante.Checked)

                ' Set before Close, so the caller sees True once the dialog has returned.
                Flag_registro_actualizado = True
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a sample Word document with the QR image inserted under the current settings, then
    ''' opens it as .doc(x) or as a PDF.
    ''' </summary>
    Private Sub btnMuestra_word_Click(sender As Object, e As EventArgs) Handles btnMuestra_word.Click
        'Primer filtro:
        If Not Valida_parametro_configuracion() Then Exit Sub

        ' The GUID without dashes is 32 hex characters, so the file is Directory_codigo plus those
        ' characters plus ".png", unique for each click.
        Dim Archivo_temporal_QR = Directory_codigo & Guid.NewGuid().ToString().Replace("-", "") & ".png"

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Saves a copy of the displayed picture rather than the PictureBox image itself, and
            ' disposes the copy once the PNG is written.
            Using Imagen_QR As New Drawing.Bitmap(picQR.Image)
                Imagen_QR.Save(Archivo_temporal_QR, Drawing.Imaging.ImageFormat.Png)
            End Using

            Using Word_imagen As New clsWord_imagen()
                'Datos de la imagen que se va a insertar:
                Word_imagen.Path_archivo_QR_insercion = Archivo_temporal_QR

                'El archivo que se va a utilizar como plantilla:
                Word_imagen.Path_archivo_origen_word_insercion = Path_archivo_original_word

                'Configuración de la inserción de la imagen:
                Word_imagen.Config_imagen_alto_insercion = Me.QR_alto
                Word_imagen.Config_imagen_ancho_insercion = Me.QR_ancho
                Word_imagen.Config_imagen_left_insercion = Me.QR_left
                Word_imagen.Config_imagen_top_insercion = Me.QR_top

                Word_imagen.Indice_posicion_imagen_insercion = Indice_posicion_imagen
                Word_imagen.Flag_emplear_imagen_flotante_insercion = chkEmplear_imagen_flotante.Checked

                ' Every property above must be set before this call; a False result skips the
                ' viewing step quietly, and only exceptions reach the message box.
                If Word_imagen.Anexa_imagen_archivo_word Then
                    'Si se creó satisfactoriamente, se realiza la conversión del archivo a PDF:
                    '------------------------------------------------------------------------------------------
                    Dim Path_archivo_procesado_word = Word_imagen.Path_temporal_archivo_procesado_word
                    ' The PDF sits next to the processed document with its extension swapped, for
                    ' example "abc.docx" becomes "abc.pdf".
                    Dim Path_archivo_procesado_pdf = System.IO.Path.ChangeExtension(Path_archivo_procesado_word, ".pdf")

                    If chkVisualizar_como_PDF.Checked Then
                        Using Word_pdf As New clsWord_pdf()
                            If Word_pdf.ConvertirWordAPdf(Path_archivo_procesado_word, Path_archivo_procesado_pdf) Then
                                Archivo_PDF_destino_validacion = Path_archivo_procesado_pdf
                                ' The PDF is opened from the timer tick instead of here, so it
                                ' happens after this handler has returned and Word_pdf has been
                                ' disposed.
                                Reloj_abrir_pdf.Enabled = True
                                ' Leaves with the wait cursor still showing; Reloj_abrir_pdf_Tick
                                ' restores it. A failed conversion instead falls through to the
                                ' reset below.
                                Exit Sub
                            End If
                        End Using
                    Else
                        Process.Start(Path_archivo_procesado_word)
                        '------------------------------------------------------------------------------------------
                    End If
                End If
            End Using
        Catch ex As Exception
            ' Any failure while saving the PNG, inserting the image or converting the file ends
            ' here, and the cursor is then reset below.
            MsgBox(ex.Message, vbCritical, "Muestra visualizar")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as the Word preview, but through clsExcel_imagen and clsExcel_pdf, and it uses the
    ''' sample path kept in Path_archivo_original_word.
    ''' </summary>
    Private Sub btnMuestra_excel_Click(sender As Object, e As EventArgs) Handles btnMuestra_excel.Click
        'Primer filtro:
        If Not Valida_parametro_configuracion() Then Exit Sub

        Dim Archivo_temporal_QR = Directory_codigo & Guid.NewGuid().ToString().Replace("-", "") & ".png"

        Me.Cursor = Cursors.WaitCursor
        Try
            Using Imagen_QR As New Drawing.Bitmap(picQR.Image)
                Imagen_QR.Save(Archivo_temporal_QR, Drawing.Imaging.ImageFormat.Png)
            End Using

            Using Excel_imagen As New clsExcel_imagen()
                'Datos de la imagen que se va a insertar:
                Excel_imagen.Path_archivo_QR_insercion = Archivo_temporal_QR

                'El archivo que se va a utilizar como plantilla:
                Excel_imagen.Path_archivo_origen_excel_insercion = Path_archivo_original_word

                'Configuración de la inserción de la imagen:
                Excel_imagen.Config_imagen_alto_insercion = Me.QR_alto
                Excel_imagen.Config_imagen_ancho_insercion = Me.QR_ancho
                Excel_imagen.Config_imagen_left_insercion = Me.QR_left
                Excel_imagen.Config_imagen_top_insercion = Me.QR_top

                Excel_imagen.Indice_posicion_imagen_insercion = Indice_posicion_imagen
                Excel_imagen.Flag_emplear_imagen_flotante_insercion = chkEmplear_imagen_flotante.Checked

                If Excel_imagen.Anexa_imagen_archivo_excel Then
                    'Si se creó satisfactoriamente, se realiza la conversión del archivo a PDF:
                    '------------------------------------------------------------------------------------------
                    Dim Path_archivo_procesado_excel = Excel_imagen.Path_temporal_archivo_procesado_excel
                    Dim Path_archivo_procesado_pdf = System.IO.Path.ChangeExtension(Path_archivo_procesado_excel, ".pdf")

                    If chkVisualizar_como_PDF.Checked Then
                        Using Excel_pdf As New clsExcel_pdf()
                            If Excel_pdf.ConvertirExcelAPdf(Path_archivo_procesado_excel, Path_archivo_procesado_pdf) Then
                                Archivo_PDF_destino_validacion = Path_archivo_procesado_pdf
                                Reloj_abrir_pdf.Enabled = True
                                ' As in the Word preview, the cursor reset is left to
                                ' Reloj_abrir_pdf_Tick.
                                Exit Sub
                            End If
                        End Using
                    Else
                        Process.Start(Path_archivo_procesado_excel)
                        '------------------------------------------------------------------------------------------
                    End If
                End If
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Muestra visualizar")
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores the same size and offset defaults Carga_configuracion uses when nothing is stored;
    ''' checking the free-position option also disables the floating-image checkbox through
    ''' optPosicion_CheckedChanged once startup is over.
    ''' </summary>
    Private Sub btnPredefinido_Click(sender As Object, e As EventArgs) Handles btnPredefinido.Click
        txtQR_ancho.Text = "80"
        txtQR_alto.Text = "80"
        txtQR_left.Text = "100"
        txtQR_top.Text = "100"
        optPosicion_libre.Checked = True
    End Sub

    ''' <summary>
    ''' Fills every control from stored settings, falling back to the defaults given as last
    ''' arguments when a key is missing.
    ''' </summary>
    Private Sub Carga_configuracion()
        txtConexion_usuario.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Usuario", "")
        txtConexion_password.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Password", "")
        txtQR_ancho.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen ancho", "80")
        txtQR_alto.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen alto", "80")
        txtQR_left.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen left", "100")
        txtQR_top.Text = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Imagen top", "100")

        chkGuarda_QR_documento.Checked = CBool(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Guardar QR dentro documento", "False"))
        chkEmplear_imagen_flotante.Checked = CBool(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Emplear imagen flotante", "False"))
        ' Enabled by default, then disabled below only for the free and bookmark positions,
        ' matching the rule in optPosicion_CheckedChanged.
        chkEmplear_imagen_flotante.Enabled = True

        ' A stored value that fits no Case leaves every position option unchecked, and validation
        ' then keeps Indice_posicion_imagen at its prior value.
        Select Case CByte(jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Configuracion", "Indice posicion imagen", Tipo_posicion_imagen.Bookmark_QR))
            Case Tipo_posicion_imagen.Encabezado_centrado : optPosicion_encabezado_centrado.Checked = True
            Case Tipo_posicion_imagen.Encabezado_derecho : optPosicion_encabezado_derecho.Checked = True
            Case Tipo_posicion_imagen.Encabezado_izquierdo : optPosicion_encabezado_izquierdo.Checked = True
            Case Tipo_posicion_imagen.Pie_pagina_centrado : optPosicion_piePagina_centrado.Checked = True
            Case Tipo_posicion_imagen.Pie_pagina_derecho : optPosicion_piePagina_derecho.Checked = True
            Case Tipo_posicion_imagen.Pie_pagina_izquierdo : optPosicion_piePagina_izquierdo.Checked = True
            Case Tipo_posicion_imagen.Posicion_libre
                optPosicion_libre.Checked = True
                chkEmplear_imagen_flotante.Enabled = False
            Case Tipo_posicion_imagen.Bookmark_QR
                optPosicion_marcador_QR.Checked = True
                chkEmplear_imagen_flotante.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Toggles masking only after startup; PasswordChar Nothing means no mask character, so the
    ''' text shows in plain form.
    ''' </summary>
    Private Sub chkMostrar_password_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrar_password.CheckedChanged
        If Not Flag_arranque Then
            If chkMostrar_password.Checked Then
                txtConexion_password.PasswordChar = Nothing
            Else
                txtConexion_password.PasswordChar = "*"c
            End If
        End If
    End Sub

    Private Sub lnkMuestra_seleccionar_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkMuestra_seleccionar.LinkClicked
        Dim Directory_archivo_original_word As String = Nothing
        ' The last directory stored under "Directorio"/"Origen Word" is used as the starting
        ' folder; Nothing passed as the default is then tested against "".
        Directory_archivo_original_word = jsHkey.ObtenerSetting(Nombre_aplicacion_global, "Directorio", "Origen Word", Directory_archivo_original_word)
        Dialogo_open.FileName = ""
        Dialogo_open.Filter = "Microsoft Word|*.docx;*.doc|Microsoft Excel|*.xlsx;*.xls"
        If Directory_archivo_original_word = "" Then
            Dialogo_open.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Else
            Dialogo_open.InitialDirectory = Directory_archivo_original_word
        End If
        ' Both preview buttons are disabled before the dialog opens, so a cancelled dialog leaves
        ' them off until a file is picked again.
        btnMuestra_word.Enabled = False
        btnMuestra_excel.Enabled = False
        If Dialogo_open.ShowDialog = Windows.Forms.DialogResult.OK Then
            Path_archivo_original_word = Dialogo_open.FileName
            txtMuestra.Text = System.IO.Path.GetFileName(Dialogo_open.FileName)

            ' The lowercase extension decides which preview is offered; "Report.DOCX" enables the
            ' Word button, and any other extension enables neither.
            Select Case System.IO.Path.GetExtension(Dialogo_open.FileName).ToLower
                Case ".docx", ".doc"
                    btnMuestra_word.Enabled = True
                Case ".xlsx", ".xls"
                    btnMuestra_excel.Enabled = True
            End Select
        End If
    End Sub

    Private Sub mnuArchivo_aceptar_Click(sender As Object, e As EventArgs) Handles mnuArchivo_aceptar.Click
        ' Runs the same validation and save path as the Accept button.
        Call btnAceptar_Click(btnAceptar, New EventArgs)
    End Sub

    Private Sub mnuArchivo_cancelar_Click(sender As Object, e As EventArgs) Handles mnuArchivo_cancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the floating-image checkbox in step with the chosen position: allowed for header and
    ''' footer positions, disabled for free and bookmark positions.
    ''' </summary>
    Private Sub optPosicion_CheckedChanged(sender As Object, e As EventArgs) _
        Handles optPosicion_libre.CheckedChanged, optPosicion_marcador_QR.CheckedChanged,
                optPosicion_encabezado_centrado.CheckedChanged, optPosicion_encabezado_derecho.CheckedChanged, optPosicion_encabezado_izquierdo.CheckedChanged,
                optPosicion_piePagina_centrado.CheckedChanged, optPosicion_piePagina_derecho.CheckedChanged, optPosicion_piePagina_izquierdo.CheckedChanged

        If Not Flag_arranque Then
            ' Each change raises an event on both the old and the new option; only the newly
            ' checked one is acted on.
            If sender.checked Then
                ' Matches on the control Name at run time, so renaming an option button in the
                ' designer requires the same change here.
                Select Case sender.name
                    Case "optPosicion_encabezado_centrado",
                         "optPosicion_encabezado_derecho",
                         "optPosicion_encabezado_izquierdo",
                         "optPosicion_piePagina_centrado",
                         "optPosicion_piePagina_derecho",
                         "optPosicion_piePagina_izquierdo"
                        chkEmplear_imagen_flotante.Enabled = True

                    Case "optPosicion_libre",
                         "optPosicion_marcador_QR"
                        chkEmplear_imagen_flotante.Enabled = False
                End Select
            End If
        End If
    End Sub

    Private Sub Reloj_arranque_Tick(sender As Object, e As EventArgs) Handles Reloj_arranque.Tick
        ' A one-shot timer: its first tick stops it and ends the startup period for good.
        Reloj_arranque.Enabled = False
        Flag_arranque = False
    End Sub

    Private Sub Reloj_abrir_pdf_Tick(sender As Object, e As EventArgs) Handles Reloj_abrir_pdf.Tick
        ' Stopped at once so the file opens only once per conversion; the cursor left as the wait
        ' cursor by the preview handler is restored here.
        Reloj_abrir_pdf.Enabled = False
        Me.Cursor = Cursors.Default
        Try
            Process.Start(Archivo_PDF_destino_validacion)
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Abrir PDF destino")
        End Try
    End Sub

#Region "Funciones particulares"
    'Funciones particulares:
    '###################################################################################################################
    Private Function Valida_parametro_configuracion() As Boolean
        ' Each of the four values must be present, parse as an Integer and be greater than zero;
        ' the first failure shows a message, focuses that box and returns False.
        If txtQR_ancho.Text.Trim = "" Then
            MsgBox("Falta especificar el ancho de la imagen QR", vbExclamation, "Aceptar")
            txtQR_ancho.Focus()
            Return False
        Else
            ' TryParse writes straight into the field, so a failed parse leaves QR_ancho at 0
            ' until the next successful validation.
            If Not Integer.TryParse(txtQR_ancho.Text, QR_ancho) Then
                MsgBox("El ancho de la imagen QR no tiene formato numérico entero", vbExclamation, "Aceptar")
                txtQR_ancho.Focus()
                Return False
            Else
                If QR_ancho <= 0 Then
                    MsgBox("El ancho de la imagen QR debe ser mayor a cero", vbExclamation, "Aceptar")
                    txtQR_ancho.Focus()
                    Return False
                End If
            End If
        End If

        If txtQR_alto.Text.Trim = "" Then
            MsgBox("Falta especificar la altura de la imagen QR", vbExclamation, "Aceptar")
            txtQR_alto.Focus()
            Return False
        Else
            If Not Integer.TryParse(txtQR_alto.Text, QR_alto) Then
                MsgBox("La altura de la imagen QR no tiene formato numérico entero", vbExclamation, "Aceptar")
                txtQR_alto.Focus()
                Return False
            Else
                If QR_alto <= 0 Then
                    MsgBox("La altura de la imagen QR debe ser mayor a cero", vbExclamation, "Aceptar")
                    txtQR_alto.Focus()
                    Return False
                End If
            End If
        End If

        If txtQR_left.Text.Trim = "" Then
            MsgBox("Falta especificar la posición izquierda de la imagen QR", vbExclamation, "Aceptar")
            txtQR_left.Focus()
            Return False
        Else
            If Not Integer.TryParse(txtQR_left.Text, QR_left) Then
                MsgBox("La posición izquierda de la imagen QR no tiene formato numérico entero", vbExclamation, "Aceptar")
                txtQR_left.Focus()
                Return False
            Else
                ' Offsets follow the same rule as sizes, so a left offset of 0 is rejected even
                ' though it is a whole number.
                If QR_left <= 0 Then
                    MsgBox("La posición izquierda de la imagen QR debe ser mayor a cero", vbExclamation, "Aceptar")
                    txtQR_left.Focus()
                    Return False
                End If
            End If
        End If

        If txtQR_top.Text.Trim = "" Then
            MsgBox("Falta especificar la posición arriba de la imagen QR", vbExclamation, "Aceptar")
            txtQR_top.Focus()
            Return False
        Else
            If Not Integer.TryParse(txtQR_top.Text, QR_top) Then
                MsgBox("La posición arriba de la imagen QR no tiene formato numérico entero", vbExclamation, "Aceptar")
                txtQR_top.Focus()
                Return False
            Else
                If QR_top <= 0 Then
                    MsgBox("La posición arriba de la imagen QR debe ser mayor a cero", vbExclamation, "Aceptar")
                    txtQR_top.Focus()
                    Return False
                End If
            End If
        End If

        ' Maps the single checked option to its enum value; the order only matters if more than
        ' one were checked, and then the first match wins.
        If optPosicion_encabezado_centrado.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Encabezado_centrado
        ElseIf optPosicion_encabezado_derecho.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Encabezado_derecho
        ElseIf optPosicion_encabezado_izquierdo.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Encabezado_izquierdo
        ElseIf optPosicion_piePagina_centrado.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Pie_pagina_centrado
        ElseIf optPosicion_piePagina_derecho.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Pie_pagina_derecho
        ElseIf optPosicion_piePagina_izquierdo.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Pie_pagina_izquierdo
        ElseIf optPosicion_libre.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Posicion_libre
        ElseIf optPosicion_marcador_QR.Checked = True Then
            Indice_posicion_imagen = Tipo_posicion_imagen.Bookmark_QR
        End If

        ' Returning True means the four QR fields and Indice_posicion_imagen now reflect the form
        ' contents.
        Return True
    End Function
    '###################################################################################################################
#End Region
End Class
