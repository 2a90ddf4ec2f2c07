'------------------------------------------------------------------------------
' Client of the certification service wcfSubida, laid out as a generated service reference.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace wcfSubida

    ''' <summary>
    ''' ConfigurationName is the key a client endpoint in the application's configuration must name
    ''' as its contract, so the parameterless constructor can find its binding and address.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="wcfSubida.IwcfSubida")>
    Public Interface IwcfSubida

        ''' <summary>
        ''' Action and ReplyAction are the SOAP actions sent and expected, so they must match the
        ''' server's. The ByRef XML_respuesta travels back in the reply beside the Boolean result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IwcfSubida/Descarga_QR_certificacion", ReplyAction:="http://tempuri.org/IwcfSubida/Descarga_QR_certificacionResponse")>
        Function Descarga_QR_certificacion(ByVal Usuario As String, ByVal Password As String, ByVal XML_solicitud As String, ByRef XML_respuesta As String) As Boolean

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IwcfSubida/Recibe_documento_QR_certificado", ReplyAction:="http://tempuri.org/IwcfSubida/Recibe_documento_QR_certificadoResponse")>
        Function Recibe_documento_QR_certificado(ByVal Usuario As String, ByVal Password As String, ByVal XML_solicitud As String, ByRef XML_respuesta As String) As Boolean

    End Interface

    Partial Public Class IwcfSubidaClient
        Inherits System.ServiceModel.ClientBase(Of wcfSubida.IwcfSubida)
        Implements wcfSubida.IwcfSubida

        ''' <summary>
        ''' Takes binding and address from the configuration's client endpoint for this contract.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' For building the client in code, with no endpoint in the configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' A channel call with its other arguments already captured, so Sin_contexto only has to
        ''' pass the answer through.
        ''' </summary>
        Private Delegate Function Operacion(ByRef XML_respuesta As String) As Boolean

        ''' <summary>
        ''' Mono's HTTP client resumes its work on the caller's SynchronizationContext. Called from
        ''' the form's thread, which blocks until the answer, the call would then wait out its
        ''' timeout now and then; so it runs without that context.
        ''' </summary>
        Private Shared Function Sin_contexto(Llamada As Operacion, ByRef XML_respuesta As String) As Boolean
            ' Kept so the Finally can restore it even when the call throws; otherwise the form's
            ' thread would keep a null context after this call.
            Dim Contexto = System.Threading.SynchronizationContext.Current
            System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                ' Operacion's parameter is ByRef, so what the channel writes into it reaches the
                ' caller's XML_respuesta.
                Return Llamada(XML_respuesta)
            Finally
                System.Threading.SynchronizationContext.SetSynchronizationContext(Contexto)
            End Try
        End Function

        Public Function Descarga_QR_certificacion(ByVal Usuario As String, ByVal Password As String, ByVal XML_solicitud As String, ByRef XML_respuesta As String) As Boolean Implements wcfSubida.IwcfSubida.Descarga_QR_certificacion
            ' The lambda captures Usuario, Password and XML_solicitud; only the answer goes
            ' through the delegate's ByRef parameter.
            Return Sin_contexto(Function(ByRef Respuesta As String) Me.Channel.Descarga_QR_certificacion(Usuario, Password, XML_solicitud, Respuesta), XML_respuesta)
        End Function

        Public Function Recibe_documento_QR_certificado(ByVal Usuario As String, ByVal Password As String, ByVal XML_solicitud As String, ByRef XML_respuesta As String) As Boolean Implements wcfSubida.IwcfSubida.Recibe_documento_QR_certificado
            ' Same pattern as Descarga_QR_certificacion.
            Return Sin_contexto(Function(ByRef Respuesta As String) Me.Channel.Recibe_documento_QR_certificado(Usuario, Password, XML_solicitud, Respuesta), XML_respuesta)
        End Function

    End Class

End Namespace
