' Provides a SOAP client proxy for a remote registration service, built on SoapHttpClientProtocol
' with RPC-style calls in the urn:ActionWebService namespace. Validate, Register and Update each
' come as a blocking call plus a Begin/End pair for asynchronous use. Each method passes its
' arguments as an ordered object array to Invoke or BeginInvoke and casts the first element of the
' returned array. Validate answers with a RegistrationMessage holding the user limit, message,
' platform, expiration and active flag, while Register and Update answer with a Boolean.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace zalsarex.ws
    ''' <summary>
    ''' Maps to the SOAP type RegistrationMessage so the serializer can read the Validate response
    ''' into these public fields.
    ''' </summary>
    <System.Xml.Serialization.SoapTypeAttribute("RegistrationMessage", "urn:ActionWebService")> _
    Public Class RegistrationMessage
        Public userlimit As Integer
        Public message As String
        Public platform As String
        ''' <summary>
        ''' Serialized as an XML Schema date, so only the day part travels.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="date")> Public expiration As Date
        Public active As Boolean
    End Class

    <System.Web.Services.WebServiceBindingAttribute(Name:="RegistrationRegistrationBinding", [Namespace]:="urn:ActionWebService"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class RegistrationService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Sub New()
            MyBase.New()

            ' This is the default endpoint, and callers can set Url after construction to reach
            ' another server.
            Me.Url = "http://localhost:3000/registration/api"
        End Sub

        ''' <summary>
        ''' The RPC action path and namespaces must match the server, and the four strings are sent
        ''' in the order declared.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("/registration/api/Validate", RequestNamespace:="urn:ActionWebService", ResponseNamespace:="urn:ActionWebService")> _
        Public Function Validate(ByVal name As String, ByVal phone As String, ByVal fax As String, ByVal address As String) As <System.Xml.Serialization.SoapElementAttribute("return")> ws.RegistrationMessage
            ' The order of this array defines the SOAP parameters, and results(0) holds the return
            ' value.
            Dim results() As Object = Me.Invoke("Validate", New Object() {name, phone, fax, address})
            Return CType(results(0), ws.RegistrationMessage)
        End Function

        ''' <summary>
        ''' Starts the same Validate call without blocking; pass the returned IAsyncResult to
        ''' EndValidate to get the message.
        ''' </summary>
        Public Function BeginValidate(ByVal name As String, ByVal phone As String, ByVal fax As String, ByVal address As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Validate", New Object() {name, phone, fax, address}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndInvoke waits for the call if it has not finished and rethrows any failure raised
        ''' during it.
        ''' </summary>
        Public Function EndValidate(ByVal asyncResult As System.IAsyncResult) As ws.RegistrationMessage
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), ws.RegistrationMessage)
        End Function

        ''' <summary>
        ''' Takes the same four details as Validate but returns only a Boolean flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("/registration/api/Register", RequestNamespace:="urn:ActionWebService", ResponseNamespace:="urn:ActionWebService")> _
        Public Function Register(ByVal name As String, ByVal phone As String, ByVal fax As String, ByVal address As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("Register", New Object() {name, phone, fax, address})
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginRegister(ByVal name As String, ByVal phone As String, ByVal fax As String, ByVal address As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Register", New Object() {name, phone, fax, address}, callback, asyncState)
        End Function

        Public Function EndRegister(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Sends the four current details followed by the four org_ values, eight strings in all,
        ''' in one RPC call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("/registration/api/Update", RequestNamespace:="urn:ActionWebService", ResponseNamespace:="urn:ActionWebService")> _
        Public Function Update( _
                               ByVal name As String, _
                               ByVal phone As String, _
                               ByVal fax As String, _
                               ByVal address As String, _
                               ByVal org_name As String, _
                               ByVal org_phone As String, _
                               ByVal org_fax As String, _
                               ByVal org_address As String _
                               ) As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke( _
            "Update", _
            New Object() {name, phone, fax, address, org_name, org_phone, org_fax, org_address} _
            )
            Return CType(results(0), Boolean)
        End Function

        Public Function BeginUpdate( _
                                    ByVal name As String, _
                                    ByVal phone As String, _
                                    ByVal fax As String, _
                                    ByVal address As String, _
                                    ByVal org_name As String, _
                                    ByVal org_phone As String, _
                                    ByVal org_fax As String, _
                                    ByVal org_address As String, _
                                    ByVal callback As System.AsyncCallback, _
                                    ByVal asyncState As Object) _
                                    As System.IAsyncResult

            ' The array order here must stay the same as in Update so the asynchronous call sends
            ' identical parameters.
            Return Me.BeginInvoke("Update", New Object() {name, phone, fax, address, org_name, org_phone, org_fax, org_address}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Expects the IAsyncResult returned by BeginUpdate.
        ''' </summary>
        Public Function EndUpdate(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

    End Class
End Namespace
