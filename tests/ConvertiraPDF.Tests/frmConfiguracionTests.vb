
''' <summary>
''' Drives the configuration dialog through its controls and checks what it shows, what it rejects
''' and what it writes back to the Configuracion settings section. Some tests open it from the start
''' window's menu: a handler registered beforehand reads and edits the dialog's controls, then
''' closes it with F4, the Cancel button or F8. Other tests open it alone through
''' Abrir_configuracion. Results are checked through the stored settings, private fields of the
''' start window read by name, and the collected Mensajes list, which is cleared before each case
''' that counts messages.
''' </summary>
Public Class frmConfiguracionTests

    ''' <summary>
    ''' The dialog on its own, once its start timer has let the option handlers act.
    ''' </summary>
    Private Function Abrir_configuracion() As frmConfiguracion
        Dim Ventana As New frmConfiguracion
        Ventana.Show()
        ' Flag_arranque is read by name, so renaming that field in the form breaks this wait.
        ' Reading controls before the flag clears could see option states the start handlers have
        ' not yet set.
        Esperar(Function() Not CBool(Campo(Ventana, "Flag_arranque")))
        Return Ventana
    End Function

    <Fact>
    Public Sub Abrir_desde_el_menu_muestra_lo_guardado_y_F4_guarda_y_recarga()
        ' Ancho, top, position and floating image are stored below, but alto and left are left
        ' unset, so the dialog has to fill them from its defaults.
        Iniciar("usuario", "secreto")
        Poner("Configuracion", "Imagen ancho", "50")
        Poner("Configuracion", "Imagen top", "90")
        Poner("Configuracion", "Indice posicion imagen", CStr(CByte(Tipo_posicion_imagen.Encabezado_derecho)))
        Poner("Configuracion", "Emplear imagen flotante", "True")
        Dim Mostrado = ""
        Using Ventana = Abrir_inicio()
            ' The handler is registered before the menu click, because the dialog opened by that
            ' click is the form handed in as f.
            Responder(Sub(f)
                          Dim c = CType(f, frmConfiguracion)
                          Mostrado = String.Join(",", c.txtConexion_usuario.Text, c.txtConexion_password.Text, c.txtQR_ancho.Text, c.txtQR_alto.Text, c.txtQR_top.Text,
                                                 c.optPosicion_encabezado_derecho.Checked, c.chkEmplear_imagen_flotante.Checked, c.chkEmplear_imagen_flotante.Enabled)
                          c.txtConexion_usuario.Text = "otro"
                          c.txtQR_alto.Text = "120"
                          c.optPosicion_libre.Checked = True
                          c.chkGuarda_QR_documento.Checked = True
                          ' F4 saves the edits; the asserts after the click show that the start
                          ' window also reloads them into its own fields.
                          Pulsar(c, Keys.F4)
                      End Sub)
            Clic(Ventana.mnuConfiguracion_abrir)
            ' Checking the box inside the dialog has to reach the start window's field, so saving
            ' reloads the configuration there too.
            Assert.True(CBool(Campo(Ventana, "Flag_guardar_QR_dentro_documento")))
            Assert.Equal("otro", Campo(Ventana, "Config_usuario"))
        End Using
        ' Alto was never stored, so it shows the default 80, the same value Predefinido fills,
        ' while ancho 50 and top 90 come from storage. The last two True values say the floating
        ' box is checked and enabled, because a header position is selected.
        Assert.Equal("usuario,secreto,50,80,90,True,True,True", Mostrado)
        ' The edited alto 120 and the free position are saved, the untouched values are kept, and
        ' the unset left is written as the default 100.
        Assert.Equal({"otro", "secreto", "50", "120", "100", "90", CStr(CByte(Tipo_posicion_imagen.Posicion_libre)), "True"},
                     {"Usuario", "Password", "Imagen ancho", "Imagen alto", "Imagen left", "Imagen top", "Indice posicion imagen", "Emplear imagen flotante"}.Select(Function(k) Leer("Configuracion", k)))
        Assert.True(CBool(Leer("Configuracion", "Guardar QR dentro documento")))
        ' No message is expected, so a valid save passes validation silently.
        Assert.Empty(Mensajes)
    End Sub

    <Fact>
    Public Sub Aceptar_rechaza_cada_dato_vacio_no_numerico_o_no_positivo()
        Iniciar()
        Using Ventana = Abrir_configuracion()
            ' Each case holds the box to spoil, the text to put in it and the one message Aceptar
            ' must give; a user of a single space has to count as missing.
            Dim Casos As New List(Of Tuple(Of TextBox, String, String)) From {
                Tuple.Create(Ventana.txtConexion_usuario, " ", "Falta especificar la clave del usuario"),
                Tuple.Create(Ventana.txtConexion_password, "", "Falta especificar la contraseña del usuario")}
            ' Each image box yields three cases (empty, the non-integer 1a and zero), giving
            ' twelve image cases plus the two login cases, fourteen in all.
            For Each Campo_imagen In {Tuple.Create(Ventana.txtQR_ancho, "el ancho", "El ancho"), Tuple.Create(Ventana.txtQR_alto, "la altura", "La altura"),
                                      Tuple.Create(Ventana.txtQR_left, "la posición izquierda", "La posición izquierda"), Tuple.Create(Ventana.txtQR_top, "la posición arriba", "La posición arriba")}
                Casos.Add(Tuple.Create(Campo_imagen.Item1, "", "Falta especificar " & Campo_imagen.Item2 & " de la imagen QR"))
                Casos.Add(Tuple.Create(Campo_imagen.Item1, "1a", Campo_imagen.Item3 & " de la imagen QR no tiene formato numérico entero"))
                Casos.Add(Tuple.Create(Campo_imagen.Item1, "0", Campo_imagen.Item3 & " de la imagen QR debe ser mayor a cero"))
            Next

            For Each Caso In Casos
                ' Every field is reset to a valid value before one is spoiled, so only that field
                ' can fail and each message names exactly one cause.
                Ventana.txtConexion_usuario.Text = "usuario"
                Ventana.txtConexion_password.Text = "secreto"
                Ventana.btnPredefinido.PerformClick()
                Caso.Item1.Text = Caso.Item2
                Mensajes.Clear()
                Clic(Ventana.btnAceptar)
                Assert.Equal({"Aceptar: " & Caso.Item3}, Mensajes)
                ' A rejected Aceptar must keep the dialog open.
                Assert.False(Ventana.IsDisposed)
            Next
        End Using
        ' Nothing was ever accepted, so the image width setting stays empty.
        Assert.Equal("", Leer("Configuracion", "Imagen ancho"))
    End Sub

    <Fact>
    Public Sub Cancelar_con_boton_y_menu_cierra_sin_guardar()
        Iniciar("usuario", "secreto")
        Using Ventana = Abrir_inicio()
            Responder(Sub(f)
                          CType(f, frmConfiguracion).txtConexion_usuario.Text = "otro"
                          ' The first opening closes with the Cancel button and the second with
                          ' F8; both must drop the edited user.
                          CType(f, frmConfiguracion).btnCancelar.PerformClick()
                      End Sub)
            Clic(Ventana.mnuConfiguracion_abrir)
            Responder(Sub(f)
                          CType(f, frmConfiguracion).txtConexion_usuario.Text = "otro"
                          Pulsar(f, Keys.F8)
                      End Sub)
            Clic(Ventana.mnuConfiguracion_abrir)
            Assert.Equal("usuario", Campo(Ventana, "Config_usuario"))
        End Using
        Assert.Equal("usuario", Leer("Configuracion", "Usuario"))
    End Sub

    <Fact>
    Public Sub Predefinido_mostrar_contrasena_y_posiciones_que_permiten_imagen_flotante()
        Iniciar()
        Using Ventana = Abrir_configuracion()
            Ventana.txtQR_ancho.Text = "5"
            Ventana.btnPredefinido.PerformClick()
            ' Predefinido overwrites the earlier width 5 and picks the free position, giving width
            ' 80, height 80, left 100 and top 100.
            Assert.Equal("80,80,100,100,True", String.Join(",", Ventana.txtQR_ancho.Text, Ventana.txtQR_alto.Text, Ventana.txtQR_left.Text, Ventana.txtQR_top.Text, Ventana.optPosicion_libre.Checked))

            Ventana.chkMostrar_password.Checked = True
            ' Checking the show box sets PasswordChar to the null character, which displays the
            ' text; unchecking it puts back the asterisk.
            Assert.Equal(ChrW(0), Ventana.txtConexion_password.PasswordChar)
            Ventana.chkMostrar_password.Checked = False
            Assert.Equal("*"c, Ventana.txtConexion_password.PasswordChar)

            For Each Opcion In {Ventana.optPosicion_encabezado_izquierdo, Ventana.optPosicion_encabezado_centrado, Ventana.optPosicion_encabezado_derecho,
                                Ventana.optPosicion_piePagina_izquierdo, Ventana.optPosicion_piePagina_centrado, Ventana.optPosicion_piePagina_derecho}
                ' Each position is tried starting from the free position, which disables the
                ' floating box, so the enabled state can only come from checking that option.
                Ventana.optPosicion_libre.Checked = True
                Assert.False(Ventana.chkEmplear_imagen_flotante.Enabled)
                Opcion.Checked = True
                Assert.True(Ventana.chkEmplear_imagen_flotante.Enabled, Opcion.Name)
            Next
            ' The QR marker position also leaves the floating box disabled.
            Ventana.optPosicion_marcador_QR.Checked = True
            Assert.False(Ventana.chkEmplear_imagen_flotante.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Seleccionar_archivo_de_muestra_habilita_Word_o_Excel_por_extension()
        Iniciar()
        Dim Carpeta = Carpeta_temporal()
        Poner("Directorio", "Origen Word", Carpeta)
        Using Ventana = Abrir_configuracion()
            ' Extension case does not matter: .DOCX and .doc enable only the Word button, while
            ' .xlsx and .XLS enable only the Excel one.
            For Each Caso In {Tuple.Create("a.DOCX", True), Tuple.Create("b.doc", True), Tuple.Create("c.xlsx", False), Tuple.Create("d.XLS", False)}
                Dim Path = IO.Path.Combine(Carpeta, Caso.Item1)
                ' A one-byte file is enough for the path to exist when the choice is made.
                IO.File.WriteAllBytes(Path, {0})
                Elegir_archivo(Ventana.Dialogo_open, Path)
                Pulsar_enlace(Ventana.lnkMuestra_seleccionar)
                ' The file dialog starts in the stored Word source folder.
                Assert.Equal(Carpeta, Ventana.Dialogo_open.InitialDirectory)
                ' Only the file name is shown, not the full path.
                Assert.Equal(Caso.Item1, Ventana.txtMuestra.Text)
                Assert.Equal(Caso.Item2, Ventana.btnMuestra_word.Enabled)
                Assert.Equal(Not Caso.Item2, Ventana.btnMuestra_excel.Enabled)
            Next
        End Using
    End Sub

End Class
