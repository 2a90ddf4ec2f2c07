<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracion))
        Me.mcrConexion = New System.Windows.Forms.GroupBox()
        Me.chkMostrar_password = New System.Windows.Forms.CheckBox()
        Me.txtConexion_password = New System.Windows.Forms.TextBox()
        Me.lblConexion_password = New System.Windows.Forms.Label()
        Me.txtConexion_usuario = New System.Windows.Forms.TextBox()
        Me.lblConexion_usuario = New System.Windows.Forms.Label()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuArchivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_aceptar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_cancelar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mcrImagen = New System.Windows.Forms.GroupBox()
        Me.chkGuarda_QR_documento = New System.Windows.Forms.CheckBox()
        Me.txtQR_top = New System.Windows.Forms.TextBox()
        Me.lblQR_top = New System.Windows.Forms.Label()
        Me.txtQR_left = New System.Windows.Forms.TextBox()
        Me.lblQR_left = New System.Windows.Forms.Label()
        Me.txtQR_alto = New System.Windows.Forms.TextBox()
        Me.lblQR_alto = New System.Windows.Forms.Label()
        Me.txtQR_ancho = New System.Windows.Forms.TextBox()
        Me.lblQR_ancho = New System.Windows.Forms.Label()
        Me.mcrPosicion_imagen = New System.Windows.Forms.GroupBox()
        Me.chkEmplear_imagen_flotante = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optPosicion_marcador_QR = New System.Windows.Forms.RadioButton()
        Me.optPosicion_libre = New System.Windows.Forms.RadioButton()
        Me.optPosicion_piePagina_derecho = New System.Windows.Forms.RadioButton()
        Me.optPosicion_piePagina_centrado = New System.Windows.Forms.RadioButton()
        Me.optPosicion_piePagina_izquierdo = New System.Windows.Forms.RadioButton()
        Me.optPosicion_encabezado_derecho = New System.Windows.Forms.RadioButton()
        Me.optPosicion_encabezado_centrado = New System.Windows.Forms.RadioButton()
        Me.optPosicion_encabezado_izquierdo = New System.Windows.Forms.RadioButton()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnPredefinido = New System.Windows.Forms.Button()
        Me.mcrMuestra = New System.Windows.Forms.GroupBox()
        Me.chkVisualizar_como_PDF = New System.Windows.Forms.CheckBox()
        Me.btnMuestra_excel = New System.Windows.Forms.Button()
        Me.btnMuestra_word = New System.Windows.Forms.Button()
        Me.txtMuestra = New System.Windows.Forms.TextBox()
        Me.lnkMuestra_seleccionar = New System.Windows.Forms.LinkLabel()
        Me.Dialogo_open = New System.Windows.Forms.OpenFileDialog()
        Me.picQR = New System.Windows.Forms.PictureBox()
        Me.Reloj_arranque = New System.Windows.Forms.Timer(Me.components)
        Me.Reloj_abrir_pdf = New System.Windows.Forms.Timer(Me.components)
        Me.mcrConexion.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.mcrImagen.SuspendLayout()
        Me.mcrPosicion_imagen.SuspendLayout()
        Me.mcrMuestra.SuspendLayout()
        CType(Me.picQR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mcrConexion
        '
        Me.mcrConexion.BackColor = System.Drawing.SystemColors.Control
        Me.mcrConexion.Controls.Add(Me.chkMostrar_password)
        Me.mcrConexion.Controls.Add(Me.txtConexion_password)
        Me.mcrConexion.Controls.Add(Me.lblConexion_password)
        Me.mcrConexion.Controls.Add(Me.txtConexion_usuario)
        Me.mcrConexion.Controls.Add(Me.lblConexion_usuario)
        Me.mcrConexion.Location = New System.Drawing.Point(20, 40)
        Me.mcrConexion.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrConexion.Name = "mcrConexion"
        Me.mcrConexion.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrConexion.Size = New System.Drawing.Size(258, 100)
        Me.mcrConexion.TabIndex = 0
        Me.mcrConexion.TabStop = False
        Me.mcrConexion.Text = "Datos de Conexión"
        '
        'chkMostrar_password
        '
        Me.chkMostrar_password.AutoSize = True
        Me.chkMostrar_password.Location = New System.Drawing.Point(90, 72)
        Me.chkMostrar_password.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkMostrar_password.Name = "chkMostrar_password"
        Me.chkMostrar_password.Size = New System.Drawing.Size(117, 17)
        Me.chkMostrar_password.TabIndex = 4
        Me.chkMostrar_password.Text = "Mostrar contraseña"
        Me.chkMostrar_password.UseVisualStyleBackColor = True
        '
        'txtConexion_password
        '
        Me.txtConexion_password.Location = New System.Drawing.Point(90, 48)
        Me.txtConexion_password.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtConexion_password.MaxLength = 25
        Me.txtConexion_password.Name = "txtConexion_password"
        Me.txtConexion_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConexion_password.Size = New System.Drawing.Size(151, 20)
        Me.txtConexion_password.TabIndex = 3
        '
        'lblConexion_password
        '
        Me.lblConexion_password.AutoSize = True
        Me.lblConexion_password.Location = New System.Drawing.Point(13, 50)
        Me.lblConexion_password.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblConexion_password.Name = "lblConexion_password"
        Me.lblConexion_password.Size = New System.Drawing.Size(64, 13)
        Me.lblConexion_password.TabIndex = 2
        Me.lblConexion_password.Text = "Contraseña:"
        '
        'txtConexion_usuario
        '
        Me.txtConexion_usuario.Location = New System.Drawing.Point(90, 25)
        Me.txtConexion_usuario.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtConexion_usuario.MaxLength = 25
        Me.txtConexion_usuario.Name = "txtConexion_usuario"
        Me.txtConexion_usuario.Size = New System.Drawing.Size(151, 20)
        Me.txtConexion_usuario.TabIndex = 1
        '
        'lblConexion_usuario
        '
        Me.lblConexion_usuario.AutoSize = True
        Me.lblConexion_usuario.Location = New System.Drawing.Point(13, 28)
        Me.lblConexion_usuario.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblConexion_usuario.Name = "lblConexion_usuario"
        Me.lblConexion_usuario.Size = New System.Drawing.Size(46, 13)
        Me.lblConexion_usuario.TabIndex = 0
        Me.lblConexion_usuario.Text = "Usuario:"
        '
        'mnuMain
        '
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(668, 24)
        Me.mnuMain.TabIndex = 1
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuArchivo
        '
        Me.mnuArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo_aceptar, Me.mnuArchivo_cancelar})
        Me.mnuArchivo.Name = "mnuArchivo"
        Me.mnuArchivo.Size = New System.Drawing.Size(60, 20)
        Me.mnuArchivo.Text = "&Archivo"
        '
        'mnuArchivo_aceptar
        '
        Me.mnuArchivo_aceptar.Name = "mnuArchivo_aceptar"
        Me.mnuArchivo_aceptar.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuArchivo_aceptar.Size = New System.Drawing.Size(139, 22)
        Me.mnuArchivo_aceptar.Text = "&Aceptar"
        '
        'mnuArchivo_cancelar
        '
        Me.mnuArchivo_cancelar.Name = "mnuArchivo_cancelar"
        Me.mnuArchivo_cancelar.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuArchivo_cancelar.Size = New System.Drawing.Size(139, 22)
        Me.mnuArchivo_cancelar.Text = "&Cancelar"
        '
        'mcrImagen
        '
        Me.mcrImagen.BackColor = System.Drawing.SystemColors.Control
        Me.mcrImagen.Controls.Add(Me.chkGuarda_QR_documento)
        Me.mcrImagen.Controls.Add(Me.txtQR_top)
        Me.mcrImagen.Controls.Add(Me.lblQR_top)
        Me.mcrImagen.Controls.Add(Me.txtQR_left)
        Me.mcrImagen.Controls.Add(Me.lblQR_left)
        Me.mcrImagen.Controls.Add(Me.txtQR_alto)
        Me.mcrImagen.Controls.Add(Me.lblQR_alto)
        Me.mcrImagen.Controls.Add(Me.txtQR_ancho)
        Me.mcrImagen.Controls.Add(Me.lblQR_ancho)
        Me.mcrImagen.Location = New System.Drawing.Point(304, 40)
        Me.mcrImagen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrImagen.Name = "mcrImagen"
        Me.mcrImagen.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrImagen.Size = New System.Drawing.Size(205, 159)
        Me.mcrImagen.TabIndex = 2
        Me.mcrImagen.TabStop = False
        Me.mcrImagen.Text = "Tamaño de la imagen QR"
        '
        'chkGuarda_QR_documento
        '
        Me.chkGuarda_QR_documento.Location = New System.Drawing.Point(17, 118)
        Me.chkGuarda_QR_documento.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkGuarda_QR_documento.Name = "chkGuarda_QR_documento"
        Me.chkGuarda_QR_documento.Size = New System.Drawing.Size(176, 37)
        Me.chkGuarda_QR_documento.TabIndex = 9
        Me.chkGuarda_QR_documento.Text = "Guardar QR dentro documento Word / Excel"
        Me.chkGuarda_QR_documento.UseVisualStyleBackColor = True
        '
        'txtQR_top
        '
        Me.txtQR_top.Location = New System.Drawing.Point(118, 92)
        Me.txtQR_top.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtQR_top.MaxLength = 4
        Me.txtQR_top.Name = "txtQR_top"
        Me.txtQR_top.Size = New System.Drawing.Size(76, 20)
        Me.txtQR_top.TabIndex = 7
        Me.txtQR_top.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblQR_top
        '
        Me.lblQR_top.AutoSize = True
        Me.lblQR_top.Location = New System.Drawing.Point(15, 94)
        Me.lblQR_top.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblQR_top.Name = "lblQR_top"
        Me.lblQR_top.Size = New System.Drawing.Size(85, 13)
        Me.lblQR_top.TabIndex = 6
        Me.lblQR_top.Text = "Posición Vertical"
        '
        'txtQR_left
        '
        Me.txtQR_left.Location = New System.Drawing.Point(118, 69)
        Me.txtQR_left.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtQR_left.MaxLength = 4
        Me.txtQR_left.Name = "txtQR_left"
        Me.txtQR_left.Size = New System.Drawing.Size(76, 20)
        Me.txtQR_left.TabIndex = 5
        Me.txtQR_left.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblQR_left
        '
        Me.lblQR_left.AutoSize = True
        Me.lblQR_left.Location = New System.Drawing.Point(15, 72)
        Me.lblQR_left.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblQR_left.Name = "lblQR_left"
        Me.lblQR_left.Size = New System.Drawing.Size(97, 13)
        Me.lblQR_left.TabIndex = 4
        Me.lblQR_left.Text = "Posición Horizontal"
        '
        'txtQR_alto
        '
        Me.txtQR_alto.Location = New System.Drawing.Point(118, 46)
        Me.txtQR_alto.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtQR_alto.MaxLength = 4
        Me.txtQR_alto.Name = "txtQR_alto"
        Me.txtQR_alto.Size = New System.Drawing.Size(76, 20)
        Me.txtQR_alto.TabIndex = 3
        Me.txtQR_alto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblQR_alto
        '
        Me.lblQR_alto.AutoSize = True
        Me.lblQR_alto.Location = New System.Drawing.Point(15, 49)
        Me.lblQR_alto.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblQR_alto.Name = "lblQR_alto"
        Me.lblQR_alto.Size = New System.Drawing.Size(25, 13)
        Me.lblQR_alto.TabIndex = 2
        Me.lblQR_alto.Text = "Alto"
        '
        'txtQR_ancho
        '
        Me.txtQR_ancho.Location = New System.Drawing.Point(118, 24)
        Me.txtQR_ancho.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtQR_ancho.MaxLength = 4
        Me.txtQR_ancho.Name = "txtQR_ancho"
        Me.txtQR_ancho.Size = New System.Drawing.Size(76, 20)
        Me.txtQR_ancho.TabIndex = 1
        Me.txtQR_ancho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblQR_ancho
        '
        Me.lblQR_ancho.AutoSize = True
        Me.lblQR_ancho.Location = New System.Drawing.Point(15, 26)
        Me.lblQR_ancho.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblQR_ancho.Name = "lblQR_ancho"
        Me.lblQR_ancho.Size = New System.Drawing.Size(38, 13)
        Me.lblQR_ancho.TabIndex = 0
        Me.lblQR_ancho.Text = "Ancho"
        '
        'mcrPosicion_imagen
        '
        Me.mcrPosicion_imagen.BackColor = System.Drawing.SystemColors.Control
        Me.mcrPosicion_imagen.Controls.Add(Me.chkEmplear_imagen_flotante)
        Me.mcrPosicion_imagen.Controls.Add(Me.Label1)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_marcador_QR)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_libre)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_piePagina_derecho)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_piePagina_centrado)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_piePagina_izquierdo)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_encabezado_derecho)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_encabezado_centrado)
        Me.mcrPosicion_imagen.Controls.Add(Me.optPosicion_encabezado_izquierdo)
        Me.mcrPosicion_imagen.Location = New System.Drawing.Point(20, 180)
        Me.mcrPosicion_imagen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrPosicion_imagen.Name = "mcrPosicion_imagen"
        Me.mcrPosicion_imagen.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.mcrPosicion_imagen.Size = New System.Drawing.Size(219, 236)
        Me.mcrPosicion_imagen.TabIndex = 3
        Me.mcrPosicion_imagen.TabStop = False
        Me.mcrPosicion_imagen.Text = "Posición en el Documento"
        '
        'chkEmplear_imagen_flotante
        '
        Me.chkEmplear_imagen_flotante.AutoSize = True
        Me.chkEmplear_imagen_flotante.Enabled = False
        Me.chkEmplear_imagen_flotante.Location = New System.Drawing.Point(15, 214)
        Me.chkEmplear_imagen_flotante.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkEmplear_imagen_flotante.Name = "chkEmplear_imagen_flotante"
        Me.chkEmplear_imagen_flotante.Size = New System.Drawing.Size(139, 17)
        Me.chkEmplear_imagen_flotante.TabIndex = 15
        Me.chkEmplear_imagen_flotante.Text = "Emplear imagen flotante"
        Me.chkEmplear_imagen_flotante.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 188)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "(Debe llamarse: bookmarkQR)"
        '
        'optPosicion_marcador_QR
        '
        Me.optPosicion_marcador_QR.AutoSize = True
        Me.optPosicion_marcador_QR.Checked = True
        Me.optPosicion_marcador_QR.Location = New System.Drawing.Point(15, 170)
        Me.optPosicion_marcador_QR.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_marcador_QR.Name = "optPosicion_marcador_QR"
        Me.optPosicion_marcador_QR.Size = New System.Drawing.Size(153, 17)
        Me.optPosicion_marcador_QR.TabIndex = 13
        Me.optPosicion_marcador_QR.TabStop = True
        Me.optPosicion_marcador_QR.Text = "En un marcador específico"
        Me.optPosicion_marcador_QR.UseVisualStyleBackColor = True
        '
        'optPosicion_libre
        '
        Me.optPosicion_libre.AutoSize = True
        Me.optPosicion_libre.Location = New System.Drawing.Point(15, 150)
        Me.optPosicion_libre.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_libre.Name = "optPosicion_libre"
        Me.optPosicion_libre.Size = New System.Drawing.Size(87, 17)
        Me.optPosicion_libre.TabIndex = 12
        Me.optPosicion_libre.Text = "Posición libre"
        Me.optPosicion_libre.UseVisualStyleBackColor = True
        '
        'optPosicion_piePagina_derecho
        '
        Me.optPosicion_piePagina_derecho.AutoSize = True
        Me.optPosicion_piePagina_derecho.Location = New System.Drawing.Point(15, 129)
        Me.optPosicion_piePagina_derecho.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_piePagina_derecho.Name = "optPosicion_piePagina_derecho"
        Me.optPosicion_piePagina_derecho.Size = New System.Drawing.Size(132, 17)
        Me.optPosicion_piePagina_derecho.TabIndex = 11
        Me.optPosicion_piePagina_derecho.Text = "Pie de página derecho"
        Me.optPosicion_piePagina_derecho.UseVisualStyleBackColor = True
        '
        'optPosicion_piePagina_centrado
        '
        Me.optPosicion_piePagina_centrado.AutoSize = True
        Me.optPosicion_piePagina_centrado.Location = New System.Drawing.Point(15, 108)
        Me.optPosicion_piePagina_centrado.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_piePagina_centrado.Name = "optPosicion_piePagina_centrado"
        Me.optPosicion_piePagina_centrado.Size = New System.Drawing.Size(135, 17)
        Me.optPosicion_piePagina_centrado.TabIndex = 10
        Me.optPosicion_piePagina_centrado.Text = "Pie de página centrado"
        Me.optPosicion_piePagina_centrado.UseVisualStyleBackColor = True
        '
        'optPosicion_piePagina_izquierdo
        '
        Me.optPosicion_piePagina_izquierdo.AutoSize = True
        Me.optPosicion_piePagina_izquierdo.Location = New System.Drawing.Point(15, 87)
        Me.optPosicion_piePagina_izquierdo.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_piePagina_izquierdo.Name = "optPosicion_piePagina_izquierdo"
        Me.optPosicion_piePagina_izquierdo.Size = New System.Drawing.Size(135, 17)
        Me.optPosicion_piePagina_izquierdo.TabIndex = 9
        Me.optPosicion_piePagina_izquierdo.Text = "Pie de página izquierdo"
        Me.optPosicion_piePagina_izquierdo.UseVisualStyleBackColor = True
        '
        'optPosicion_encabezado_derecho
        '
        Me.optPosicion_encabezado_derecho.AutoSize = True
        Me.optPosicion_encabezado_derecho.Location = New System.Drawing.Point(15, 65)
        Me.optPosicion_encabezado_derecho.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_encabezado_derecho.Name = "optPosicion_encabezado_derecho"
        Me.optPosicion_encabezado_derecho.Size = New System.Drawing.Size(127, 17)
        Me.optPosicion_encabezado_derecho.TabIndex = 8
        Me.optPosicion_encabezado_derecho.Text = "Encabezado derecho"
        Me.optPosicion_encabezado_derecho.UseVisualStyleBackColor = True
        '
        'optPosicion_encabezado_centrado
        '
        Me.optPosicion_encabezado_centrado.AutoSize = True
        Me.optPosicion_encabezado_centrado.Location = New System.Drawing.Point(15, 44)
        Me.optPosicion_encabezado_centrado.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_encabezado_centrado.Name = "optPosicion_encabezado_centrado"
        Me.optPosicion_encabezado_centrado.Size = New System.Drawing.Size(130, 17)
        Me.optPosicion_encabezado_centrado.TabIndex = 7
        Me.optPosicion_encabezado_centrado.Text = "Encabezado centrado"
        Me.optPosicion_encabezado_centrado.UseVisualStyleBackColor = True
        '
        'optPosicion_encabezado_izquierdo
        '
        Me.optPosicion_encabezado_izquierdo.AutoSize = True
        Me.optPosicion_encabezado_izquierdo.Location = New System.Drawing.Point(15, 24)
        Me.optPosicion_encabezado_izquierdo.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.optPosicion_encabezado_izquierdo.Name = "optPosicion_encabezado_izquierdo"
        Me.optPosicion_encabezado_izquierdo.Size = New System.Drawing.Size(130, 17)
        Me.optPosicion_encabezado_izquierdo.TabIndex = 6
        Me.optPosicion_encabezado_izquierdo.Text = "Encabezado izquierdo"
        Me.optPosicion_encabezado_izquierdo.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(550, 40)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(88, 25)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(550, 82)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(88, 25)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnPredefinido
        '
        Me.btnPredefinido.Location = New System.Drawing.Point(550, 125)
        Me.btnPredefinido.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnPredefinido.Name = "btnPredefinido"
        Me.btnPredefinido.Size = New System.Drawing.Size(88, 25)
        Me.btnPredefinido.TabIndex = 7
        Me.btnPredefinido.Text = "Predefinido"
        Me.btnPredefinido.UseVisualStyleBackColor = True
        '
        'mcrMuestra
        '
        Me.mcrMuestra.BackColor = System.Drawing.SystemColors.Control
        Me.mcrMuestra.Controls.Add(Me.chkVisualizar_como_PDF)
        Me.mcrMuestra.Controls.Add(Me.btnMuestra_excel)
        Me.mcrMuestra.Controls.Add(Me.btnMuestra_word)
        Me.mcrMuestra.Controls.Add(Me.txtMuestra)
        Me.mcrMuestra.Controls.Add(Me.lnkMuestra_seleccionar)
        Me.mcrMuestra.Location = New System.Drawing.Point(304, 225)
        Me.mcrMuestra.Name = "mcrMuestra"
        Me.mcrMuestra.Size = New System.Drawing.Size(205, 158)
        Me.mcrMuestra.TabIndex = 13
        Me.mcrMuestra.TabStop = False
        Me.mcrMuestra.Text = "Visualizar muestra"
        '
        'chkVisualizar_como_PDF
        '
        Me.chkVisualizar_como_PDF.AutoSize = True
        Me.chkVisualizar_como_PDF.Checked = True
        Me.chkVisualizar_como_PDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVisualizar_como_PDF.Location = New System.Drawing.Point(19, 135)
        Me.chkVisualizar_como_PDF.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkVisualizar_como_PDF.Name = "chkVisualizar_como_PDF"
        Me.chkVisualizar_como_PDF.Size = New System.Drawing.Size(123, 17)
        Me.chkVisualizar_como_PDF.TabIndex = 8
        Me.chkVisualizar_como_PDF.Text = "Visualizar como PDF"
        Me.chkVisualizar_como_PDF.UseVisualStyleBackColor = True
        '
        'btnMuestra_excel
        '
        Me.btnMuestra_excel.Enabled = False
        Me.btnMuestra_excel.Location = New System.Drawing.Point(18, 100)
        Me.btnMuestra_excel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnMuestra_excel.Name = "btnMuestra_excel"
        Me.btnMuestra_excel.Size = New System.Drawing.Size(166, 25)
        Me.btnMuestra_excel.TabIndex = 7
        Me.btnMuestra_excel.Text = "Ver Muestra Excel"
        Me.btnMuestra_excel.UseVisualStyleBackColor = True
        '
        'btnMuestra_word
        '
        Me.btnMuestra_word.Enabled = False
        Me.btnMuestra_word.Location = New System.Drawing.Point(18, 66)
        Me.btnMuestra_word.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btnMuestra_word.Name = "btnMuestra_word"
        Me.btnMuestra_word.Size = New System.Drawing.Size(166, 25)
        Me.btnMuestra_word.TabIndex = 6
        Me.btnMuestra_word.Text = "Ver Muestra Word"
        Me.btnMuestra_word.UseVisualStyleBackColor = True
        '
        'txtMuestra
        '
        Me.txtMuestra.Location = New System.Drawing.Point(19, 44)
        Me.txtMuestra.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtMuestra.MaxLength = 0
        Me.txtMuestra.Name = "txtMuestra"
        Me.txtMuestra.ReadOnly = True
        Me.txtMuestra.Size = New System.Drawing.Size(166, 20)
        Me.txtMuestra.TabIndex = 2
        '
        'lnkMuestra_seleccionar
        '
        Me.lnkMuestra_seleccionar.AutoSize = True
        Me.lnkMuestra_seleccionar.Location = New System.Drawing.Point(16, 24)
        Me.lnkMuestra_seleccionar.Name = "lnkMuestra_seleccionar"
        Me.lnkMuestra_seleccionar.Size = New System.Drawing.Size(101, 13)
        Me.lnkMuestra_seleccionar.TabIndex = 1
        Me.lnkMuestra_seleccionar.TabStop = True
        Me.lnkMuestra_seleccionar.Text = "Seleccionar archivo"
        '
        'Dialogo_open
        '
        Me.Dialogo_open.FileName = "OpenFileDialog1"
        '
        'picQR
        '
        Me.picQR.Image = CType(resources.GetObject("picQR.Image"), System.Drawing.Image)
        Me.picQR.Location = New System.Drawing.Point(554, 190)
        Me.picQR.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.picQR.Name = "picQR"
        Me.picQR.Size = New System.Drawing.Size(84, 72)
        Me.picQR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQR.TabIndex = 14
        Me.picQR.TabStop = False
        Me.picQR.Visible = False
        '
        'Reloj_arranque
        '
        '
        'Reloj_abrir_pdf
        '
        Me.Reloj_abrir_pdf.Interval = 500
        '
        'frmConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(668, 425)
        Me.Controls.Add(Me.picQR)
        Me.Controls.Add(Me.mcrMuestra)
        Me.Controls.Add(Me.btnPredefinido)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.mcrPosicion_imagen)
        Me.Controls.Add(Me.mcrImagen)
        Me.Controls.Add(Me.mcrConexion)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmConfiguracion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        Me.mcrConexion.ResumeLayout(False)
        Me.mcrConexion.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.mcrImagen.ResumeLayout(False)
        Me.mcrImagen.PerformLayout()
        Me.mcrPosicion_imagen.ResumeLayout(False)
        Me.mcrPosicion_imagen.PerformLayout()
        Me.mcrMuestra.ResumeLayout(False)
        Me.mcrMuestra.PerformLayout()
        CType(Me.picQR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mcrConexion As GroupBox
    Friend WithEvents mnuMain As MenuStrip
    Friend WithEvents mnuArchivo As ToolStripMenuItem
    Friend WithEvents mnuArchivo_aceptar As ToolStripMenuItem
    Friend WithEvents mnuArchivo_cancelar As ToolStripMenuItem
    Friend WithEvents txtConexion_password As TextBox
    Friend WithEvents lblConexion_password As Label
    Friend WithEvents txtConexion_usuario As TextBox
    Friend WithEvents lblConexion_usuario As Label
    Friend WithEvents mcrImagen As GroupBox
    Friend WithEvents txtQR_top As TextBox
    Friend WithEvents lblQR_top As Label
    Friend WithEvents txtQR_left As TextBox
    Friend WithEvents lblQR_left As Label
    Friend WithEvents txtQR_alto As TextBox
    Friend WithEvents lblQR_alto As Label
    Friend WithEvents txtQR_ancho As TextBox
    Friend WithEvents lblQR_ancho As Label
    Friend WithEvents mcrPosicion_imagen As GroupBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnPredefinido As Button
    Friend WithEvents mcrMuestra As GroupBox
    Friend WithEvents lnkMuestra_seleccionar As LinkLabel
    Friend WithEvents btnMuestra_word As Button
    Friend WithEvents txtMuestra As TextBox
    Friend WithEvents Dialogo_open As OpenFileDialog
    Friend WithEvents picQR As PictureBox
    Friend WithEvents btnMuestra_excel As Button
    Friend WithEvents chkMostrar_password As CheckBox
    Friend WithEvents Reloj_arranque As Timer
    Friend WithEvents Reloj_abrir_pdf As Timer
    Friend WithEvents chkVisualizar_como_PDF As CheckBox
    Friend WithEvents optPosicion_piePagina_derecho As RadioButton
    Friend WithEvents optPosicion_piePagina_centrado As RadioButton
    Friend WithEvents optPosicion_piePagina_izquierdo As RadioButton
    Friend WithEvents optPosicion_encabezado_derecho As RadioButton
    Friend WithEvents optPosicion_encabezado_centrado As RadioButton
    Friend WithEvents optPosicion_encabezado_izquierdo As RadioButton
    Friend WithEvents optPosicion_libre As RadioButton
    Friend WithEvents chkGuarda_QR_documento As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents optPosicion_marcador_QR As RadioButton
    Friend WithEvents chkEmplear_imagen_flotante As CheckBox
End Class
