' Stand-in for the certification server that "Convertir a PDF" talks to, which cannot be had
' here. It hosts the contract IwcfSubida over BasicHttpBinding: it sells QR codes (a real QR PNG
' that encodes the request) from the account's balance and keeps the PDFs it is sent. Its state
' lives in memory while it runs.
Imports System.ServiceModel
Imports QRCoder

<ServiceContract(Name:="IwcfSubida", Namespace:="http://tempuri.org/")>
Public Interface IwcfSubida

    <OperationContract>
    Function Descarga_QR_certificacion(Usuario As String, Password As String, XML_solicitud As String, ByRef XML_respuesta As String) As Boolean

    <OperationContract>
    Function Recibe_documento_QR_certificado(Usuario As String, Password As String, XML_solicitud As String, ByRef XML_respuesta As String) As Boolean

End Interface

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Single)>
Public Class Servicio_certificacion
    Implements IwcfSubida

    Private ReadOnly Ajuste As Func(Of String, String)
    Private Saldo As Integer
    Private Ultima_solicitud As Integer = 0
    ''' <summary>
    ''' Each QR granted, and whether its PDF has arrived.
    ''' </summary>
    Private ReadOnly Solicitudes As New Dictionary(Of Integer, Boolean)

    Public Sub New(Ajuste As Func(Of String, String))
        Me.Ajuste = Ajuste
        Saldo = Integer.Parse(Ajuste("Saldo"))
    End Sub

    Public Function Descarga_QR_certificacion(Usuario As String, Password As String, XML_solicitud As String, ByRef XML_respuesta As String) As Boolean Implements IwcfSubida.Descarga_QR_certificacion
        Dim Solicitud = Lee_solicitud(XML_solicitud, "NuevoQR")
        Dim Paciente = Solicitud?.Element("Paciente")?.Value
        Dim Folio = Solicitud?.Element("Folio")?.Value
        Dim Falla As String = Nothing
        If Not Cuenta_valida(Usuario, Password) Then
            Falla = "Usuario o contraseña incorrectos"
        ElseIf String.IsNullOrWhiteSpace(Paciente) OrElse String.IsNullOrWhiteSpace(Folio) Then
            Falla = "La solicitud debe indicar Paciente y Folio"
        ElseIf Saldo <= 0 Then
            Falla = "No queda saldo de códigos QR en la cuenta"
        End If
        If Falla IsNot Nothing Then Return Respuesta_error(Falla, XML_respuesta)

        Saldo -= 1
        Ultima_solicitud += 1
        Solicitudes(Ultima_solicitud) = False
        Dim Datos = New QRCodeGenerator().CreateQrCode(String.Format("Solicitud {0}" & vbLf & "Paciente: {1}" & vbLf & "Folio: {2}", Ultima_solicitud, Paciente, Folio), QRCodeGenerator.ECCLevel.Q)
        Dim Imagen = New PngByteQRCode(Datos).GetGraphic(10)

        XML_respuesta = New XElement("Respuesta", Estado_empresa(),
            New XElement("SolicitudQR", New XElement("ImagenBase64", Convert.ToBase64String(Imagen)), New XElement("SecSolicitud", Ultima_solicitud)),
            Estado_solicitud()).ToString()
        Return True
    End Function

    Public Function Recibe_documento_QR_certificado(Usuario As String, Password As String, XML_solicitud As String, ByRef XML_respuesta As String) As Boolean Implements IwcfSubida.Recibe_documento_QR_certificado
        Dim Solicitud = Lee_solicitud(XML_solicitud, "NuevoPDF")
        Dim Referencia As Integer = 0
        Integer.TryParse(Solicitud?.Element("ReferenciaQR")?.Value, Referencia)
        Dim Documento As Byte() = Nothing
        Try
            Documento = Convert.FromBase64String(If(Solicitud?.Element("Base64PDF")?.Value, ""))
        Catch ex As FormatException
        End Try

        Dim Falla As String = Nothing
        If Not Cuenta_valida(Usuario, Password) Then
            Falla = "Usuario o contraseña incorrectos"
        ElseIf Not Solicitudes.ContainsKey(Referencia) Then
            Falla = "La referencia QR " & Referencia & " no fue otorgada a esta cuenta"
        ElseIf Solicitudes(Referencia) Then
            Falla = "La referencia QR " & Referencia & " ya tiene su documento PDF"
        ElseIf Documento Is Nothing OrElse Documento.Length < 4 OrElse Text.Encoding.ASCII.GetString(Documento, 0, 4) <> "%PDF" Then
            Falla = "El documento recibido no es un PDF"
        End If
        If Falla IsNot Nothing Then Return Respuesta_error(Falla, XML_respuesta)

        Dim Carpeta = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Ajuste("Carpeta"))
        IO.Directory.CreateDirectory(Carpeta)
        IO.File.WriteAllBytes(IO.Path.Combine(Carpeta, Referencia & ".pdf"), Documento)
        Solicitudes(Referencia) = True

        XML_respuesta = New XElement("Respuesta", Estado_empresa(), Estado_solicitud()).ToString()
        Return True
    End Function

    Private Function Cuenta_valida(Usuario As String, Password As String) As Boolean
        Return Usuario = Ajuste("Usuario") AndAlso Password = Ajuste("Password")
    End Function

    ''' <summary>
    ''' The element Solicitud/Nombre of the request, or Nothing.
    ''' </summary>
    Private Shared Function Lee_solicitud(XML_solicitud As String, Nombre As String) As XElement
        Try
            Return XDocument.Parse(XML_solicitud).Root.Element(Nombre)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function Estado_empresa() As XElement
        Return New XElement("EmpresaStatus",
            New XElement("Nombre", Ajuste("Empresa")), New XElement("Status", Ajuste("Status")),
            New XElement("SaldoSAAS", Saldo), New XElement("VigenciaSAAS", Ajuste("Vigencia")))
    End Function

    Private Shared Function Estado_solicitud(Optional Falla As String = Nothing) As XElement
        Return New XElement("SolicitudStatus", New XElement("Procesado", If(Falla Is Nothing, 1, 0)),
            If(Falla Is Nothing, Nothing, New XElement("Error", Falla)))
    End Function

    Private Shared Function Respuesta_error(Falla As String, ByRef XML_respuesta As String) As Boolean
        XML_respuesta = New XElement("Respuesta", Estado_solicitud(Falla)).ToString()
        Return False
    End Function

End Class

Module Programa

    ''' <summary>
    ''' Arguments Clave=Valor override the settings of App.config.
    ''' </summary>
    Sub Main(args As String())
        Dim Argumentos = args.Where(Function(a) a.Contains("=")).ToDictionary(Function(a) a.Substring(0, a.IndexOf("=")), Function(a) a.Substring(a.IndexOf("=") + 1))
        Dim Ajuste As Func(Of String, String) = Function(Clave) If(Argumentos.ContainsKey(Clave), Argumentos(Clave), System.Configuration.ConfigurationManager.AppSettings(Clave))

        Dim Enlace As New BasicHttpBinding With {.MaxReceivedMessageSize = 20485760}
        Enlace.ReaderQuotas.MaxStringContentLength = 20485760
        Dim Anfitrion As New ServiceHost(New Servicio_certificacion(Ajuste), New Uri(Ajuste("Direccion")))
        Anfitrion.AddServiceEndpoint(GetType(IwcfSubida), Enlace, "")
        Anfitrion.Open()
        Console.WriteLine("wcfSubida escuchando en " & Ajuste("Direccion"))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
