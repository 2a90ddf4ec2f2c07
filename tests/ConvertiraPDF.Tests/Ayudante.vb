Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's modal windows as a user would: a timer, ticking inside their message
''' loops, closes each MsgBox (noting "title: text") and answers the next dialog with what the test
''' queued. Also makes the sample documents.
''' </summary>
Public Module Ayudante

    Public ReadOnly Mensajes As New List(Of String)
    Private Falla As Exception
    Private ReadOnly Respuestas As New Queue(Of Action(Of Form))
    Private ReadOnly Atendidos As New HashSet(Of Form)
    Private ReadOnly Sin_respuesta As New Dictionary(Of Form, Date)
    Private WithEvents Reloj As Timer
    ''' <summary>
    ''' The test host's folder has no \bin, so the program keeps its Codigo folder beside it.
    ''' </summary>
    Public ReadOnly Carpeta_codigo As String = IO.Path.Combine(Application.StartupPath, "Codigo")

    ''' <summary>
    ''' Empty settings but the account given and the debug stage (the client then reads App.config
    ''' and the Codigo folder is Carpeta_codigo); no messages and no answers queued.
    ''' </summary>
    Public Sub Iniciar(Optional Usuario As String = "", Optional Password As String = "")
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\" & Convertir_a_PDF.Nombre_aplicacion_global, False)
        Poner("Configuracion", "Flag etapa depuracion", "True")
        Poner("Configuracion", "Usuario", Usuario)
        Poner("Configuracion", "Password", Password)
        IO.Directory.CreateDirectory(Carpeta_codigo)
        Mensajes.Clear()
        Respuestas.Clear()
        Falla = Nothing
        Reloj?.Dispose()
        Reloj = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    Public Sub Poner(Seccion As String, Clave As String, Valor As String)
        Convertir_a_PDF.jsHkey.PonerSetting(Convertir_a_PDF.Nombre_aplicacion_global, Seccion, Clave, Valor)
    End Sub

    Public Function Leer(Seccion As String, Clave As String) As String
        Return Convertir_a_PDF.jsHkey.ObtenerSetting(Convertir_a_PDF.Nombre_aplicacion_global, Seccion, Clave, "")
    End Function

    Public Sub Responder(Accion As Action(Of Form))
        Respuestas.Enqueue(Accion)
    End Sub

    Public Sub Elegir_archivo(Dialogo As FileDialog, Path As String)
        Responder(Sub(f)
                      CType(Campo(Dialogo, "fileNameComboBox"), ComboBox).Text = Path
                      Pulsar_boton(Dialogo, "OnClickOpenSaveButton")
                  End Sub)
    End Sub

    Public Sub Elegir_carpeta(Dialogo As FolderBrowserDialog, Path As String)
        Responder(Sub(f)
                      Dialogo.SelectedPath = Path
                      f.DialogResult = DialogResult.OK
                  End Sub)
    End Sub

    Public Sub Cancelar_dialogo(Dialogo As CommonDialog)
        Responder(Sub(f) Pulsar_boton(Dialogo, "OnClickCancelButton"))
    End Sub

    ''' <summary>
    ''' A private field of the object or of a base class.
    ''' </summary>
    Public Function Campo(Objeto As Object, Nombre As String) As Object
        Return Miembro(Objeto, Function(t) t.GetField(Nombre, BindingFlags.NonPublic Or BindingFlags.Instance)).GetValue(Objeto)
    End Function

    ''' <summary>
    ''' Runs the dialog's own click handler of one of its buttons.
    ''' </summary>
    Private Sub Pulsar_boton(Dialogo As CommonDialog, Manejador As String)
        Miembro(Dialogo, Function(t) t.GetMethod(Manejador, BindingFlags.NonPublic Or BindingFlags.Instance)).Invoke(Dialogo, {Dialogo, EventArgs.Empty})
    End Sub

    Private Function Miembro(Of T As MemberInfo)(Objeto As Object, Busca As Func(Of Type, T)) As T
        Dim Tipo = Objeto.GetType()
        Do While Busca(Tipo) Is Nothing
            Tipo = Tipo.BaseType
        Loop
        Return Busca(Tipo)
    End Function

    ''' <summary>
    ''' Presses a shortcut key on the form, as the keyboard does.
    ''' </summary>
    Public Sub Pulsar(Ventana As Form, Tecla As Keys)
        Dim Mensaje = Message.Create(Ventana.Handle, &H100, New IntPtr(Tecla), IntPtr.Zero)
        GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ventana, {Mensaje, Tecla})
    End Sub

    Public Sub Pulsar_enlace(Enlace As LinkLabel)
        Dim Metodo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        Metodo.Invoke(Enlace, {New LinkLabelLinkClickedEventArgs(Enlace.Links(0))})
        Esperar(Function() True)
    End Sub

    Public Function Abrir_inicio() As Convertir_a_PDF.frmInicio
        Dim Ventana As New Convertir_a_PDF.frmInicio
        Ventana.Show()
        Application.DoEvents()
        Return Ventana
    End Function

    ''' <summary>
    ''' Pumps the message loop until Condicion holds.
    ''' </summary>
    ''' <summary>
    ''' Clicks a button or menu item; a dialog it opened must have been answered without fault.
    ''' </summary>
    Public Sub Clic(Elemento As Object)
        Elemento.PerformClick()
        Esperar(Function() True)
    End Sub

    Public Sub Esperar(Condicion As Func(Of Boolean), Optional Segundos As Integer = 90)
        Dim Limite = Date.Now.AddSeconds(Segundos)
        Do
            If Falla IsNot Nothing Then Throw New Exception("Falla al responder un diálogo", Falla)
            If Condicion() Then Exit Do
            If Date.Now > Limite Then Throw New TimeoutException("Mensajes: " & String.Join(" | ", Mensajes))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Esperar_mensaje(Texto As String)
        Esperar(Function() Mensajes.Any(Function(m) m.Contains(Texto)))
    End Sub

    Private Sub Reloj_Tick(sender As Object, e As EventArgs) Handles Reloj.Tick
        For Each Ventana In Application.OpenForms.Cast(Of Form).ToList()
            If Atendidos.Contains(Ventana) OrElse Not Ventana.Visible Then Continue For
            If Ventana.GetType().Name = "MessageBoxForm" Then
                Atendidos.Add(Ventana)
                Mensajes.Add(Ventana.Text & ": " & CStr(Campo(Ventana, "msgbox_text")))
                Ventana.Close()
            ElseIf Ventana.Modal AndAlso Respuestas.Count > 0 Then
                ' Posted, so that a MsgBox the answer opens is met by a later tick. A dialog shows
                ' the same form again on its next use.
                Atendidos.Add(Ventana)
                RemoveHandler Ventana.VisibleChanged, AddressOf Ventana_oculta
                AddHandler Ventana.VisibleChanged, AddressOf Ventana_oculta
                Dim Accion = Respuestas.Dequeue()
                Ventana.BeginInvoke(New Action(Sub()
                                                   Try
                                                       Accion(Ventana)
                                                   Catch ex As Exception
                                                       Falla = ex
                                                       Ventana.DialogResult = DialogResult.Cancel
                                                   End Try
                                               End Sub))
            ElseIf Ventana.Modal Then
                ' A dialog nobody answers is cancelled, so that a test fails rather than hangs.
                If Not Sin_respuesta.ContainsKey(Ventana) Then Sin_respuesta(Ventana) = Date.Now
                If Date.Now > Sin_respuesta(Ventana).AddSeconds(30) Then
                    Sin_respuesta.Remove(Ventana)
                    Falla = New TimeoutException("Sin respuesta: " & Ventana.Text)
                    Ventana.DialogResult = DialogResult.Cancel
                End If
            End If
        Next
    End Sub

    Private Sub Ventana_oculta(sender As Object, e As EventArgs)
        If Not CType(sender, Form).Visible Then Atendidos.Remove(CType(sender, Form))
    End Sub

    Public Function Carpeta_temporal() As String
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "pruebas_pdf", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Carpeta)
        Return Carpeta
    End Function

    ''' <summary>
    ''' From frmInicio's menu: Configuración, Seleccionar archivo, a position, then Ver Muestra Word
    ''' or Excel by the file's extension with Visualizar como PDF on. Returns the PDF made.
    ''' </summary>
    Public Function Ver_muestra(Path As String, Posicion As Func(Of Convertir_a_PDF.frmConfiguracion, RadioButton)) As String
        Iniciar()
        Dim Path_PDF = ""
        Using Ventana = Abrir_inicio()
            Responder(Sub(f)
                          Dim c = CType(f, Convertir_a_PDF.frmConfiguracion)
                          Elegir_archivo(c.Dialogo_open, Path)
                          Pulsar_enlace(c.lnkMuestra_seleccionar)
                          Posicion(c).Checked = True
                          Assert.True(c.chkVisualizar_como_PDF.Checked)
                          If Path.EndsWith(".docx") Then c.btnMuestra_word.PerformClick() Else c.btnMuestra_excel.PerformClick()
                          ' The PDF is handed to the system's viewer on the next tick.
                          Esperar(Function() Not c.Reloj_abrir_pdf.Enabled)
                          Path_PDF = CStr(Campo(c, "Archivo_PDF_destino_validacion"))
                          c.btnCancelar.PerformClick()
                      End Sub)
            Clic(Ventana.mnuConfiguracion_abrir)
        End Using
        Return Path_PDF
    End Function

    ''' <summary>
    ''' What the branch tests insert: the QR below, 50 x 60 pt, at 200 pt left and 300 pt top.
    ''' </summary>
    Public Sub Configurar(Imagen As Convertir_a_PDF.clsImagen_insercion, Posicion As Convertir_a_PDF.Tipo_posicion_imagen)
        Imagen.Path_archivo_QR_insercion = Imagen_QR(Carpeta_temporal())
        Imagen.Config_imagen_ancho_insercion = 50
        Imagen.Config_imagen_alto_insercion = 60
        Imagen.Config_imagen_left_insercion = 200
        Imagen.Config_imagen_top_insercion = 300
        Imagen.Indice_posicion_imagen_insercion = Posicion
    End Sub

    ''' <summary>
    ''' A black 40x40 PNG in place of a downloaded QR.
    ''' </summary>
    Public Function Imagen_QR(Carpeta As String) As String
        Dim Path = IO.Path.Combine(Carpeta, "qr.png")
        Using Imagen As New Drawing.Bitmap(40, 40)
            Using Grafico = Drawing.Graphics.FromImage(Imagen)
                Grafico.Clear(Drawing.Color.Black)
            End Using
            Imagen.Save(Path, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return Path
    End Function

    ''' <summary>
    ''' A two-page Letter document, with a bookmark bookmarkQR on the second page when asked.
    ''' </summary>
    Public Function Documento_word(Carpeta As String, Flag_marcador As Boolean) As String
        Dim Path = IO.Path.Combine(Carpeta, "informe.docx")
        Using Documento = WordprocessingDocument.Create(Path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim Cuerpo As New W.Body(
                New W.Paragraph(New W.Run(New W.Text("Primera página"))),
                New W.Paragraph(New W.Run(New W.Break() With {.Type = W.BreakValues.Page}), New W.Run(New W.Text("Segunda página"))))
            If Flag_marcador Then
                Cuerpo.Append(New W.Paragraph(New W.BookmarkStart() With {.Id = "0", .Name = "bookmarkQR"}, New W.BookmarkEnd() With {.Id = "0"}))
            End If
            Cuerpo.Append(New W.SectionProperties(New W.PageSize() With {.Width = 12240UI, .Height = 15840UI},
                New W.PageMargin() With {.Top = 1440, .Bottom = 1440, .Left = 1440UI, .Right = 1440UI, .Header = 720UI, .Footer = 720UI}))
            Documento.AddMainDocumentPart().Document = New W.Document(Cuerpo)
        End Using
        Return Path
    End Function

    ''' <summary>
    ''' A sheet with five filled rows over three columns, with the cell B3 named bookmarkQR when asked.
    ''' </summary>
    Public Function Libro_excel(Carpeta As String, Flag_nombre As Boolean) As String
        Dim Path = IO.Path.Combine(Carpeta, "reporte.xlsx")
        Using Paquete As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(Path))
            Dim Hoja = Paquete.Workbook.Worksheets.Add("Datos")
            For Fila = 1 To 5
                For Columna = 1 To 3
                    Hoja.Cells(Fila, Columna).Value = "Dato " & Fila & "-" & Columna
                Next
            Next
            If Flag_nombre Then Paquete.Workbook.Names.Add("bookmarkQR", Hoja.Cells("B3"))
            Paquete.Save()
        End Using
        Return Path
    End Function

    ''' <summary>
    ''' How a .doc or .xls starts: the signature of the compound file.
    ''' </summary>
    Public ReadOnly Formato_antiguo As Byte() = {&HD0, &HCF, &H11, &HE0}

    ''' <summary>
    ''' The PDF is there and holds an image.
    ''' </summary>
    Public Sub Verificar_PDF_con_imagen(Path As String)
        Assert.True(IO.File.Exists(Path), Path)
        Dim Texto = Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(Path))
        Assert.StartsWith("%PDF", Texto)
        Assert.Contains("/Subtype/Image", Texto.Replace(" ", ""))
    End Sub

End Module

''' <summary>
''' The stand-in certification server (stubs/wcfSubida) on the address of the program's
''' App.config, one for all the tests of a class: a server started anew on the same port leaves
''' the client's pooled connection to the old one hanging.
''' </summary>
Public Class Suplente
    Implements IDisposable

    Public ReadOnly Carpeta As String = Carpeta_temporal()
    Private ReadOnly Proceso As Process

    Public Sub New()
        Dim Exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wcfSubida.exe")
        Dim Argumentos = String.Format("""{0}"" Usuario=usuario Password=secreto ""Empresa=Laboratorio de prueba"" Status=Activo Saldo=100 Vigencia=31/12/2027 ""Carpeta={1}"" Direccion=http://127.0.0.1:8733/wcf/wcfSubida.svc", Exe, Carpeta)
        Proceso = Process.Start(New ProcessStartInfo("mono", Argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' It prints its first line once it listens.
        If Proceso.StandardOutput.ReadLine() Is Nothing Then Throw New InvalidOperationException("El suplente no arrancó")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proceso.HasExited Then Proceso.Kill()
        Proceso.WaitForExit()
    End Sub

End Class
