Option Explicit On
Option Infer On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInicio
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInicio))
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.Dialogo_open = New System.Windows.Forms.OpenFileDialog()
        Me.btnSalir = New System.Windows.Forms.Button()
        Me.txtArchivo_PDF_word = New System.Windows.Forms.TextBox()
        Me.btnGenerar_PDF_word = New System.Windows.Forms.Button()
        Me.txtArchivo_word = New System.Windows.Forms.TextBox()
        Me.btnSeleccionar_archivo_word = New System.Windows.Forms.Button()
        Me.mcrContrato = New System.Windows.Forms.GroupBox()
        Me.txtStatus_saldo = New System.Windows.Forms.TextBox()
        Me.lblStatus_saldo = New System.Windows.Forms.Label()
        Me.txtStatus_vigencia = New System.Windows.Forms.TextBox()
        Me.lblStatus_vigencia = New System.Windows.Forms.Label()
        Me.txtStatus_condicion = New System.Windows.Forms.TextBox()
        Me.lblStatus_condicion = New System.Windows.Forms.Label()
        Me.txtStatus_empresa = New System.Windows.Forms.TextBox()
        Me.lblStatus_empresa = New System.Windows.Forms.Label()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuArchivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_directorio_word = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_directorio_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_item0 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArchivo_ejecutar_permiso_administrador = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchivo_item1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArchivo_salir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfiguracion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfiguracion_abrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.picQR = New System.Windows.Forms.PictureBox()
        Me.Dialogo_directorio = New System.Windows.Forms.FolderBrowserDialog()
        Me.mcrDocumento = New System.Windows.Forms.GroupBox()
        Me.txtSolicitud_folio = New System.Windows.Forms.TextBox()
        Me.lblSolicitud_folio = New System.Windows.Forms.Label()
        Me.txtSolicitud_nombre = New System.Windows.Forms.TextBox()
        Me.lblSolicitud_nombre = New System.Windows.Forms.Label()
        Me.Reloj_descarga_QR = New System.Windows.Forms.Timer(Me.components)
        Me.Reloj_generar_PDF = New System.Windows.Forms.Timer(Me.components)
        Me.Reloj_anexa_QR_documento = New System.Windows.Forms.Timer(Me.components)
        Me.Reloj_upload_PDF = New System.Windows.Forms.Timer(Me.components)
        Me.picDescargado = New System.Windows.Forms.PictureBox()
        Me.btnLimpiar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_word = New System.Windows.Forms.TabPage()
        Me.Tab_excel = New System.Windows.Forms.TabPage()
        Me.txtArchivo_PDF_excel = New System.Windows.Forms.TextBox()
        Me.btnSeleccionar_archivo_excel = New System.Windows.Forms.Button()
        Me.txtArchivo_excel = New System.Windows.Forms.TextBox()
        Me.btnGenerar_PDF_excel = New System.Windows.Forms.Button()
        Me.picChampinon = New System.Windows.Forms.PictureBox()
        Me.mcrContrato.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        CType(Me.picQR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mcrDocumento.SuspendLayout()
        CType(Me.picDescargado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Tab_word.SuspendLayout()
        Me.Tab_excel.SuspendLayout()
        CType(Me.picChampinon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Location = New System.Drawing.Point(100, 34)
        Me.lblTitulo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(326, 26)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Convertir Word / Excel a PDF"
        '
        'Dialogo_open
        '
        Me.Dialogo_open.FileName = "OpenFileDialog1"
        '
        'btnSalir
        '
        Me.btnSalir.Location = New System.Drawing.Point(218, 460)
        Me.btnSalir.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(80, 29)
        Me.btnSalir.TabIndex = 2
        Me.btnSalir.Text = "Salir"
        Me.btnSalir.UseVisualStyleBackColor = True
        '
        'txtArchivo_PDF_word
        '
        Me.txtArchivo_PDF_word.Location = New System.Drawing.Point(199, 54)
        Me.txtArchivo_PDF_word.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArchivo_PDF_word.Name = "txtArchivo_PDF_word"
        Me.txtArchivo_PDF_word.ReadOnly = True
        Me.txtArchivo_PDF_word.Size = New System.Drawing.Size(258, 20)
        Me.txtArchivo_PDF_word.TabIndex = 3
        '
        'btnGenerar_PDF_word
        '
        Me.btnGenerar_PDF_word.Enabled = False
        Me.btnGenerar_PDF_word.Location = New System.Drawing.Point(5, 49)
        Me.btnGenerar_PDF_word.Margin = New System.Windows.Forms.Padding(2)
        Me.btnGenerar_PDF_word.Name = "btnGenerar_PDF_word"
        Me.btnGenerar_PDF_word.Size = New System.Drawing.Size(172, 28)
        Me.btnGenerar_PDF_word.TabIndex = 2
        Me.btnGenerar_PDF_word.Text = "Descarga QR y Generar PDF"
        Me.btnGenerar_PDF_word.UseVisualStyleBackColor = True
        '
        'txtArchivo_word
        '
        Me.txtArchivo_word.Location = New System.Drawing.Point(199, 20)
        Me.txtArchivo_word.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArchivo_word.Name = "txtArchivo_word"
        Me.txtArchivo_word.ReadOnly = True
        Me.txtArchivo_word.Size = New System.Drawing.Size(258, 20)
        Me.txtArchivo_word.TabIndex = 1
        '
        'btnSeleccionar_archivo_word
        '
        Me.btnSeleccionar_archivo_word.Location = New System.Drawing.Point(5, 15)
        Me.btnSeleccionar_archivo_word.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSeleccionar_archivo_word.Name = "btnSeleccionar_archivo_word"
        Me.btnSeleccionar_archivo_word.Size = New System.Drawing.Size(172, 28)
        Me.btnSeleccionar_archivo_word.TabIndex = 0
        Me.btnSeleccionar_archivo_word.Text = "Seleccionar archivo Word"
        Me.btnSeleccionar_archivo_word.UseVisualStyleBackColor = True
        '
        'mcrContrato
        '
        Me.mcrContrato.BackColor = System.Drawing.SystemColors.Control
        Me.mcrContrato.Controls.Add(Me.txtStatus_saldo)
        Me.mcrContrato.Controls.Add(Me.lblStatus_saldo)
        Me.mcrContrato.Controls.Add(Me.txtStatus_vigencia)
        Me.mcrContrato.Controls.Add(Me.lblStatus_vigencia)
        Me.mcrContrato.Controls.Add(Me.txtStatus_condicion)
        Me.mcrContrato.Controls.Add(Me.lblStatus_condicion)
        Me.mcrContrato.Controls.Add(Me.txtStatus_empresa)
        Me.mcrContrato.Controls.Add(Me.lblStatus_empresa)
        Me.mcrContrato.Location = New System.Drawing.Point(16, 72)
        Me.mcrContrato.Margin = New System.Windows.Forms.Padding(2)
        Me.mcrContrato.Name = "mcrContrato"
        Me.mcrContrato.Padding = New System.Windows.Forms.Padding(2)
        Me.mcrContrato.Size = New System.Drawing.Size(477, 109)
        Me.mcrContrato.TabIndex = 5
        Me.mcrContrato.TabStop = False
        Me.mcrContrato.Text = "Estatus del Contrato"
        '
        'txtStatus_saldo
        '
        Me.txtStatus_saldo.Location = New System.Drawing.Point(271, 71)
        Me.txtStatus_saldo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtStatus_saldo.Name = "txtStatus_saldo"
        Me.txtStatus_saldo.ReadOnly = True
        Me.txtStatus_saldo.Size = New System.Drawing.Size(73, 20)
        Me.txtStatus_saldo.TabIndex = 7
        Me.txtStatus_saldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStatus_saldo
        '
        Me.lblStatus_saldo.AutoSize = True
        Me.lblStatus_saldo.Location = New System.Drawing.Point(223, 73)
        Me.lblStatus_saldo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus_saldo.Name = "lblStatus_saldo"
        Me.lblStatus_saldo.Size = New System.Drawing.Size(34, 13)
        Me.lblStatus_saldo.TabIndex = 6
        Me.lblStatus_saldo.Text = "Saldo"
        '
        'txtStatus_vigencia
        '
        Me.txtStatus_vigencia.Location = New System.Drawing.Point(65, 71)
        Me.txtStatus_vigencia.Margin = New System.Windows.Forms.Padding(2)
        Me.txtStatus_vigencia.Name = "txtStatus_vigencia"
        Me.txtStatus_vigencia.ReadOnly = True
        Me.txtStatus_vigencia.Size = New System.Drawing.Size(115, 20)
        Me.txtStatus_vigencia.TabIndex = 5
        Me.txtStatus_vigencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStatus_vigencia
        '
        Me.lblStatus_vigencia.AutoSize = True
        Me.lblStatus_vigencia.Location = New System.Drawing.Point(5, 73)
        Me.lblStatus_vigencia.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus_vigencia.Name = "lblStatus_vigencia"
        Me.lblStatus_vigencia.Size = New System.Drawing.Size(48, 13)
        Me.lblStatus_vigencia.TabIndex = 4
        Me.lblStatus_vigencia.Text = "Vigencia"
        '
        'txtStatus_condicion
        '
        Me.txtStatus_condicion.Location = New System.Drawing.Point(65, 48)
        Me.txtStatus_condicion.Margin = New System.Windows.Forms.Padding(2)
        Me.txtStatus_condicion.Name = "txtStatus_condicion"
        Me.txtStatus_condicion.ReadOnly = True
        Me.txtStatus_condicion.Size = New System.Drawing.Size(386, 20)
        Me.txtStatus_condicion.TabIndex = 3
        '
        'lblStatus_condicion
        '
        Me.lblStatus_condicion.AutoSize = True
        Me.lblStatus_condicion.Location = New System.Drawing.Point(5, 50)
        Me.lblStatus_condicion.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus_condicion.Name = "lblStatus_condicion"
        Me.lblStatus_condicion.Size = New System.Drawing.Size(42, 13)
        Me.lblStatus_condicion.TabIndex = 2
        Me.lblStatus_condicion.Text = "Estatus"
        '
        'txtStatus_empresa
        '
        Me.txtStatus_empresa.Location = New System.Drawing.Point(65, 25)
        Me.txtStatus_empresa.Margin = New System.Windows.Forms.Padding(2)
        Me.txtStatus_empresa.Name = "txtStatus_empresa"
        Me.txtStatus_empresa.ReadOnly = True
        Me.txtStatus_empresa.Size = New System.Drawing.Size(386, 20)
        Me.txtStatus_empresa.TabIndex = 1
        '
        'lblStatus_empresa
        '
        Me.lblStatus_empresa.AutoSize = True
        Me.lblStatus_empresa.Location = New System.Drawing.Point(5, 28)
        Me.lblStatus_empresa.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStatus_empresa.Name = "lblStatus_empresa"
        Me.lblStatus_empresa.Size = New System.Drawing.Size(48, 13)
        Me.lblStatus_empresa.TabIndex = 0
        Me.lblStatus_empresa.Text = "Empresa"
        '
        'mnuMain
        '
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo, Me.mnuConfiguracion})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(511, 24)
        Me.mnuMain.TabIndex = 6
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuArchivo
        '
        Me.mnuArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo_directorio_word, Me.mnuArchivo_directorio_PDF, Me.mnuArchivo_item0, Me.mnuArchivo_ejecutar_permiso_administrador, Me.mnuArchivo_item1, Me.mnuArchivo_salir})
        Me.mnuArchivo.Name = "mnuArchivo"
        Me.mnuArchivo.Size = New System.Drawing.Size(60, 20)
        Me.mnuArchivo.Text = "&Archivo"
        '
        'mnuArchivo_directorio_word
        '
        Me.mnuArchivo_directorio_word.Name = "mnuArchivo_directorio_word"
        Me.mnuArchivo_directorio_word.Size = New System.Drawing.Size(351, 22)
        Me.mnuArchivo_directorio_word.Text = "Seleccionar directorio &origen archivo"
        '
        'mnuArchivo_directorio_PDF
        '
        Me.mnuArchivo_directorio_PDF.Name = "mnuArchivo_directorio_PDF"
        Me.mnuArchivo_directorio_PDF.Size = New System.Drawing.Size(351, 22)
        Me.mnuArchivo_directorio_PDF.Text = "Seleccionar directorio destino archivo &PDF"
        '
        'mnuArchivo_item0
        '
        Me.mnuArchivo_item0.Name = "mnuArchivo_item0"
        Me.mnuArchivo_item0.Size = New System.Drawing.Size(348, 6)
        '
        'mnuArchivo_ejecutar_permiso_administrador
        '
        Me.mnuArchivo_ejecutar_permiso_administrador.Name = "mnuArchivo_ejecutar_permiso_administrador"
        Me.mnuArchivo_ejecutar_permiso_administrador.Size = New System.Drawing.Size(351, 22)
        Me.mnuArchivo_ejecutar_permiso_administrador.Text = "Ejecutar con permisos de administrador de Windows"
        '
        'mnuArchivo_item1
        '
        Me.mnuArchivo_item1.Name = "mnuArchivo_item1"
        Me.mnuArchivo_item1.Size = New System.Drawing.Size(348, 6)
        '
        'mnuArchivo_salir
        '
        Me.mnuArchivo_salir.Name = "mnuArchivo_salir"
        Me.mnuArchivo_salir.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuArchivo_salir.Size = New System.Drawing.Size(351, 22)
        Me.mnuArchivo_salir.Text = "&Salir"
        '
        'mnuConfiguracion
        '
        Me.mnuConfiguracion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfiguracion_abrir})
        Me.mnuConfiguracion.Name = "mnuConfiguracion"
        Me.mnuConfiguracion.Size = New System.Drawing.Size(95, 20)
        Me.mnuConfiguracion.Text = "&Configuración"
        '
        'mnuConfiguracion_abrir
        '
        Me.mnuConfiguracion_abrir.Name = "mnuConfiguracion_abrir"
        Me.mnuConfiguracion_abrir.Size = New System.Drawing.Size(256, 22)
        Me.mnuConfiguracion_abrir.Text = "Abrir parámetros de configuración"
        '
        'picQR
        '
        Me.picQR.Image = CType(resources.GetObject("picQR.Image"), System.Drawing.Image)
        Me.picQR.Location = New System.Drawing.Point(16, 439)
        Me.picQR.Margin = New System.Windows.Forms.Padding(2)
        Me.picQR.Name = "picQR"
        Me.picQR.Size = New System.Drawing.Size(84, 72)
        Me.picQR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQR.TabIndex = 7
        Me.picQR.TabStop = False
        Me.picQR.Visible = False
        '
        'mcrDocumento
        '
        Me.mcrDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.mcrDocumento.Controls.Add(Me.txtSolicitud_folio)
        Me.mcrDocumento.Controls.Add(Me.lblSolicitud_folio)
        Me.mcrDocumento.Controls.Add(Me.txtSolicitud_nombre)
        Me.mcrDocumento.Controls.Add(Me.lblSolicitud_nombre)
        Me.mcrDocumento.Location = New System.Drawing.Point(16, 195)
        Me.mcrDocumento.Margin = New System.Windows.Forms.Padding(2)
        Me.mcrDocumento.Name = "mcrDocumento"
        Me.mcrDocumento.Padding = New System.Windows.Forms.Padding(2)
        Me.mcrDocumento.Size = New System.Drawing.Size(477, 84)
        Me.mcrDocumento.TabIndex = 8
        Me.mcrDocumento.TabStop = False
        Me.mcrDocumento.Text = "Datos de documento certificado"
        '
        'txtSolicitud_folio
        '
        Me.txtSolicitud_folio.Location = New System.Drawing.Point(202, 51)
        Me.txtSolicitud_folio.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSolicitud_folio.MaxLength = 50
        Me.txtSolicitud_folio.Name = "txtSolicitud_folio"
        Me.txtSolicitud_folio.Size = New System.Drawing.Size(258, 20)
        Me.txtSolicitud_folio.TabIndex = 3
        '
        'lblSolicitud_folio
        '
        Me.lblSolicitud_folio.AutoSize = True
        Me.lblSolicitud_folio.Location = New System.Drawing.Point(5, 54)
        Me.lblSolicitud_folio.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSolicitud_folio.Name = "lblSolicitud_folio"
        Me.lblSolicitud_folio.Size = New System.Drawing.Size(188, 13)
        Me.lblSolicitud_folio.TabIndex = 2
        Me.lblSolicitud_folio.Text = "Número de solicitud, inspección o folio"
        '
        'txtSolicitud_nombre
        '
        Me.txtSolicitud_nombre.Location = New System.Drawing.Point(202, 23)
        Me.txtSolicitud_nombre.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSolicitud_nombre.MaxLength = 50
        Me.txtSolicitud_nombre.Name = "txtSolicitud_nombre"
        Me.txtSolicitud_nombre.Size = New System.Drawing.Size(258, 20)
        Me.txtSolicitud_nombre.TabIndex = 1
        '
        'lblSolicitud_nombre
        '
        Me.lblSolicitud_nombre.AutoSize = True
        Me.lblSolicitud_nombre.Location = New System.Drawing.Point(5, 25)
        Me.lblSolicitud_nombre.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSolicitud_nombre.Name = "lblSolicitud_nombre"
        Me.lblSolicitud_nombre.Size = New System.Drawing.Size(191, 13)
        Me.lblSolicitud_nombre.TabIndex = 0
        Me.lblSolicitud_nombre.Text = "Nombre empresa, solicitante o contrato"
        '
        'Reloj_descarga_QR
        '
        Me.Reloj_descarga_QR.Interval = 300
        '
        'Reloj_generar_PDF
        '
        Me.Reloj_generar_PDF.Interval = 300
        '
        'Reloj_anexa_QR_documento
        '
        Me.Reloj_anexa_QR_documento.Interval = 300
        '
        'Reloj_upload_PDF
        '
        Me.Reloj_upload_PDF.Interval = 300
        '
        'picDescargado
        '
        Me.picDescargado.BackColor = System.Drawing.Color.White
        Me.picDescargado.Location = New System.Drawing.Point(105, 439)
        Me.picDescargado.Margin = New System.Windows.Forms.Padding(2)
        Me.picDescargado.Name = "picDescargado"
        Me.picDescargado.Size = New System.Drawing.Size(75, 72)
        Me.picDescargado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDescargado.TabIndex = 9
        Me.picDescargado.TabStop = False
        Me.picDescargado.Visible = False
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Location = New System.Drawing.Point(352, 460)
        Me.btnLimpiar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(80, 29)
        Me.btnLimpiar.TabIndex = 10
        Me.btnLimpiar.Text = "Limpiar"
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_word)
        Me.TabControl1.Controls.Add(Me.Tab_excel)
        Me.TabControl1.Location = New System.Drawing.Point(12, 298)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(477, 116)
        Me.TabControl1.TabIndex = 11
        '
        'Tab_word
        '
        Me.Tab_word.Controls.Add(Me.txtArchivo_PDF_word)
        Me.Tab_word.Controls.Add(Me.btnSeleccionar_archivo_word)
        Me.Tab_word.Controls.Add(Me.btnGenerar_PDF_word)
        Me.Tab_word.Controls.Add(Me.txtArchivo_word)
        Me.Tab_word.Location = New System.Drawing.Point(4, 22)
        Me.Tab_word.Name = "Tab_word"
        Me.Tab_word.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_word.Size = New System.Drawing.Size(469, 90)
        Me.Tab_word.TabIndex = 0
        Me.Tab_word.Text = "Archivo Word"
        Me.Tab_word.UseVisualStyleBackColor = True
        '
        'Tab_excel
        '
        Me.Tab_excel.Controls.Add(Me.txtArchivo_PDF_excel)
        Me.Tab_excel.Controls.Add(Me.btnSeleccionar_archivo_excel)
        Me.Tab_excel.Controls.Add(Me.txtArchivo_excel)
        Me.Tab_excel.Controls.Add(Me.btnGenerar_PDF_excel)
        Me.Tab_excel.Location = New System.Drawing.Point(4, 22)
        Me.Tab_excel.Name = "Tab_excel"
        Me.Tab_excel.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_excel.Size = New System.Drawing.Size(469, 90)
        Me.Tab_excel.TabIndex = 1
        Me.Tab_excel.Text = "Archivo Excel"
        Me.Tab_excel.UseVisualStyleBackColor = True
        '
        'txtArchivo_PDF_excel
        '
        Me.txtArchivo_PDF_excel.Location = New System.Drawing.Point(199, 53)
        Me.txtArchivo_PDF_excel.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArchivo_PDF_excel.Name = "txtArchivo_PDF_excel"
        Me.txtArchivo_PDF_excel.ReadOnly = True
        Me.txtArchivo_PDF_excel.Size = New System.Drawing.Size(258, 20)
        Me.txtArchivo_PDF_excel.TabIndex = 15
        '
        'btnSeleccionar_archivo_excel
        '
        Me.btnSeleccionar_archivo_excel.Location = New System.Drawing.Point(5, 14)
        Me.btnSeleccionar_archivo_excel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSeleccionar_archivo_excel.Name = "btnSeleccionar_archivo_excel"
        Me.btnSeleccionar_archivo_excel.Size = New System.Drawing.Size(172, 28)
        Me.btnSeleccionar_archivo_excel.TabIndex = 12
        Me.btnSeleccionar_archivo_excel.Text = "Seleccionar archivo Excel"
        Me.btnSeleccionar_archivo_excel.UseVisualStyleBackColor = True
        '
        'txtArchivo_excel
        '
        Me.txtArchivo_excel.Location = New System.Drawing.Point(199, 19)
        Me.txtArchivo_excel.Margin = New System.Windows.Forms.Padding(2)
        Me.txtArchivo_excel.Name = "txtArchivo_excel"
        Me.txtArchivo_excel.ReadOnly = True
        Me.txtArchivo_excel.Size = New System.Drawing.Size(258, 20)
        Me.txtArchivo_excel.TabIndex = 13
        '
        'btnGenerar_PDF_excel
        '
        Me.btnGenerar_PDF_excel.Enabled = False
        Me.btnGenerar_PDF_excel.Location = New System.Drawing.Point(5, 48)
        Me.btnGenerar_PDF_excel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnGenerar_PDF_excel.Name = "btnGenerar_PDF_excel"
        Me.btnGenerar_PDF_excel.Size = New System.Drawing.Size(172, 28)
        Me.btnGenerar_PDF_excel.TabIndex = 14
        Me.btnGenerar_PDF_excel.Text = "Descarga QR y Generar PDF"
        Me.btnGenerar_PDF_excel.UseVisualStyleBackColor = True
        '
        'picChampinon
        '
        Me.picChampinon.Image = CType(resources.GetObject("picChampinon.Image"), System.Drawing.Image)
        Me.picChampinon.Location = New System.Drawing.Point(439, 421)
        Me.picChampinon.Name = "picChampinon"
        Me.picChampinon.Size = New System.Drawing.Size(72, 68)
        Me.picChampinon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picChampinon.TabIndex = 12
        Me.picChampinon.TabStop = False
        Me.picChampinon.Visible = False
        '
        'frmInicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(511, 529)
        Me.Controls.Add(Me.picChampinon)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.picDescargado)
        Me.Controls.Add(Me.mcrDocumento)
        Me.Controls.Add(Me.picQR)
        Me.Controls.Add(Me.mcrContrato)
        Me.Controls.Add(Me.btnSalir)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmInicio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Laboratorio QR"
        Me.mcrContrato.ResumeLayout(False)
        Me.mcrContrato.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.picQR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mcrDocumento.ResumeLayout(False)
        Me.mcrDocumento.PerformLayout()
        CType(Me.picDescargado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_word.ResumeLayout(False)
        Me.Tab_word.PerformLayout()
        Me.Tab_excel.ResumeLayout(False)
        Me.Tab_excel.PerformLayout()
        CType(Me.picChampinon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitulo As Label
    Friend WithEvents Dialogo_open As OpenFileDialog
    Friend WithEvents btnSalir As Button
    Friend WithEvents mcrContrato As GroupBox
    Friend WithEvents lblStatus_empresa As Label
    Friend WithEvents txtStatus_saldo As TextBox
    Friend WithEvents lblStatus_saldo As Label
    Friend WithEvents txtStatus_vigencia As TextBox
    Friend WithEvents lblStatus_vigencia As Label
    Friend WithEvents txtStatus_condicion As TextBox
    Friend WithEvents lblStatus_condicion As Label
    Friend WithEvents txtStatus_empresa As TextBox
    Friend WithEvents mnuMain As MenuStrip
    Friend WithEvents mnuArchivo As ToolStripMenuItem
    Friend WithEvents mnuArchivo_directorio_word As ToolStripMenuItem
    Friend WithEvents mnuArchivo_directorio_PDF As ToolStripMenuItem
    Friend WithEvents mnuArchivo_item0 As ToolStripSeparator
    Friend WithEvents mnuArchivo_salir As ToolStripMenuItem
    Friend WithEvents btnSeleccionar_archivo_word As Button
    Friend WithEvents mnuArchivo_ejecutar_permiso_administrador As ToolStripMenuItem
    Friend WithEvents mnuArchivo_item1 As ToolStripSeparator
    Friend WithEvents txtArchivo_word As TextBox
    Friend WithEvents picQR As PictureBox
    Friend WithEvents Dialogo_directorio As FolderBrowserDialog
    Friend WithEvents txtArchivo_PDF_word As TextBox
    Friend WithEvents btnGenerar_PDF_word As Button
    Friend WithEvents mcrDocumento As GroupBox
    Friend WithEvents txtSolicitud_folio As TextBox
    Friend WithEvents lblSolicitud_folio As Label
    Friend WithEvents txtSolicitud_nombre As TextBox
    Friend WithEvents lblSolicitud_nombre As Label
    Friend WithEvents Reloj_descarga_QR As Timer
    Friend WithEvents Reloj_generar_PDF As Timer
    Friend WithEvents Reloj_anexa_QR_documento As Timer
    Friend WithEvents Reloj_upload_PDF As Timer
    Friend WithEvents picDescargado As PictureBox
    Friend WithEvents btnLimpiar As Button
    Friend WithEvents mnuConfiguracion As ToolStripMenuItem
    Friend WithEvents mnuConfiguracion_abrir As ToolStripMenuItem
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents Tab_word As TabPage
    Friend WithEvents Tab_excel As TabPage
    Friend WithEvents txtArchivo_PDF_excel As TextBox
    Friend WithEvents btnSeleccionar_archivo_excel As Button
    Friend WithEvents txtArchivo_excel As TextBox
    Friend WithEvents btnGenerar_PDF_excel As Button
    Friend WithEvents picChampinon As PictureBox
End Class
