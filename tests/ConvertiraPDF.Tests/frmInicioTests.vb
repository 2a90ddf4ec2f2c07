
''' <summary>
''' Exercises the start window: its startup removal of .png files from Carpeta_codigo, Word and
''' Excel file selection, clearing, closing, saving folders from the menu and the administrator
''' entry. Each test prepares settings and folders and opens the window with Abrir_inicio. The
''' dialog's answer is preset with Elegir_archivo, Cancelar_dialogo, Elegir_carpeta or Responder
''' before the click that shows it. The test then checks controls, stored settings and Mensajes.
''' </summary>
Public Class frmInicioTests

    <Fact>
    Public Sub Inicio_borra_los_png_de_Codigo_y_lee_la_carpeta_origen()
        Iniciar()
        Dim Origen = Carpeta_temporal()
        Poner("Directorio", "Origen Word", Origen)
        ' A leftover png placed before opening must be gone once the window has started.
        IO.File.WriteAllBytes(IO.Path.Combine(Carpeta_codigo, "anterior.png"), {0})
        Using Ventana = Abrir_inicio()
            Assert.Empty(IO.Directory.GetFiles(Carpeta_codigo, "*.png"))
            Dim Carpeta_inicial = ""
            ' The handler only records the dialog's starting folder and cancels, so no file is
            ' chosen.
            Responder(Sub(f)
                          Carpeta_inicial = Ventana.Dialogo_open.InitialDirectory
                          f.DialogResult = DialogResult.Cancel
                      End Sub)
            Clic(Ventana.btnSeleccionar_archivo_word)
            Assert.Equal(Origen, Carpeta_inicial)
        End Using
    End Sub

    <Fact>
    Public Sub Seleccionar_archivo_word_y_excel_habilita_generar_y_cancelar_lo_limpia()
        Iniciar()
        Dim Carpeta = Carpeta_temporal()
        Dim Documento = Documento_word(Carpeta, True), Libro = Libro_excel(Carpeta, True)
        Using Ventana = Abrir_inicio()
            Elegir_archivo(Ventana.Dialogo_open, Documento)
            Clic(Ventana.btnSeleccionar_archivo_word)
            ' Only the file name is shown, and a chosen file enables generation.
            Assert.Equal("informe.docx", Ventana.txtArchivo_word.Text)
            Assert.True(Ventana.btnGenerar_PDF_word.Enabled)

            ' Cancelling a later selection clears the earlier choice and disables generation
            ' again.
            Cancelar_dialogo(Ventana.Dialogo_open)
            Clic(Ventana.btnSeleccionar_archivo_word)
            Assert.Equal("", Ventana.txtArchivo_word.Text)
            Assert.False(Ventana.btnGenerar_PDF_word.Enabled)

            Ventana.TabControl1.SelectedTab = Ventana.Tab_excel
            Elegir_archivo(Ventana.Dialogo_open, Libro)
            Clic(Ventana.btnSeleccionar_archivo_excel)
            Assert.Equal("reporte.xlsx", Ventana.txtArchivo_excel.Text)
            Assert.True(Ventana.btnGenerar_PDF_excel.Enabled)

            Cancelar_dialogo(Ventana.Dialogo_open)
            Clic(Ventana.btnSeleccionar_archivo_excel)
            Assert.Equal("", Ventana.txtArchivo_excel.Text)
            Assert.False(Ventana.btnGenerar_PDF_excel.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Limpiar_vacia_la_pantalla_y_Salir_cierra_con_boton_y_F8()
        Iniciar()
        Using Ventana = Abrir_inicio()
            Ventana.txtSolicitud_nombre.Text = "Cliente"
            Ventana.txtSolicitud_folio.Text = "F-1"
            Ventana.txtArchivo_word.Text = "informe.docx"
            ' Generation is enabled by hand so that Limpiar has something to turn off.
            Ventana.btnGenerar_PDF_word.Enabled = True
            Clic(Ventana.btnLimpiar)
            Assert.Equal("", Ventana.txtSolicitud_nombre.Text & Ventana.txtSolicitud_folio.Text & Ventana.txtArchivo_word.Text)
            Assert.False(Ventana.btnGenerar_PDF_word.Enabled)

            Clic(Ventana.btnSalir)
            ' Closing may not be immediate, so the test waits, with a limit of 5, until the window
            ' is disposed.
            Esperar(Function() Ventana.IsDisposed, 5)
        End Using
        ' A fresh window is opened because the first one is already disposed.
        Using Ventana = Abrir_inicio()
            Pulsar(Ventana, Keys.F8)
            Esperar(Function() Ventana.IsDisposed, 5)
        End Using
    End Sub

    <Fact>
    Public Sub Menu_directorios_guarda_origen_y_destino()
        Iniciar()
        Dim Origen = Carpeta_temporal(), Destino = Carpeta_temporal()
        Using Ventana = Abrir_inicio()
            Elegir_carpeta(Ventana.Dialogo_directorio, Origen)
            Clic(Ventana.mnuArchivo_directorio_word)
            Elegir_carpeta(Ventana.Dialogo_directorio, Destino)
            Clic(Ventana.mnuArchivo_directorio_PDF)
        End Using
        ' Both folders are read after the window is disposed, so they must have been written to
        ' storage, not only held by the form.
        Assert.Equal(Origen, Leer("Directorio", "Origen Word"))
        Assert.Equal(Destino, Leer("Directorio", "Destino PDF"))
        ' Each folder save gives one confirmation, in the order of the clicks.
        Assert.Equal({"Origen Word: Directorio registrado", "PDF: Directorio registrado"}, Mensajes)
    End Sub

    <Fact>
    Public Sub Ejecutar_como_administrador_avisa_que_ya_lo_es()
        Iniciar()
        Using Ventana = Abrir_inicio()
            Clic(Ventana.mnuArchivo_ejecutar_permiso_administrador)
            ' This passes only when the running process is seen as already having administrator
            ' rights; the window then stays open.
            Assert.Equal({"Administrador: Ya cuenta con permisos de administrador de Windows"}, Mensajes)
            Assert.False(Ventana.IsDisposed)
        End Using
    End Sub

End Class
