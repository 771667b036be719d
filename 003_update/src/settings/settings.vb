' A SOAP client proxy that calls seven operations of a remote settings web service over HTTP and
' returns their results as DataSet, Integer or String values. Each operation has three entry
' points: a blocking method that calls Invoke, and a Begin/End pair built on BeginInvoke and
' EndInvoke for asynchronous use. The IAsyncResult returned by a Begin method must be passed to
' the End method for the same operation. Every call goes to the Url held by the instance and uses
' the transport settings inherited from SoapHttpClientProtocol.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace settings
    
    ''' <summary>
    ''' The binding name and namespace given here must match the service description, or request
    ''' messages will not line up with what the server expects. DebuggerStepThrough makes the
    ''' debugger step over these methods instead of into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="settingsSoap", [Namespace]:="solmetoSettings")>  _
    Public Class settings
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callers can still assign a different Url after construction and before the first call,
        ''' since every Invoke reads the current value.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://ws.solmeto.example/settings.asmx"
        End Sub
        
        ''' <summary>
        ''' The action string and the request and response namespaces must match the server exactly.
        ''' Document/literal wrapped style puts each parameter inside one element named after the
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/publicChannels", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function publicChannels() As System.Data.DataSet
            ' New Object(-1) {} has an upper bound of -1, so it is an empty array and no
            ' parameters are sent.
            Dim results() As Object = Me.Invoke("publicChannels", New Object(-1) {})
            ' The operation's return value is always at index 0 of the results array, because the
            ' operation has no out or ByRef parameters.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The call starts without blocking. The callback receives asyncState when the response
        ''' arrives, and the caller must then pass the returned IAsyncResult to EndpublicChannels.
        ''' </summary>
        Public Function BeginpublicChannels(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("publicChannels", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndpublicChannels(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the response has not yet arrived and rethrows any SOAP fault or
            ' transport error raised by the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/templates", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function templates(ByVal idChannel As String) As System.Data.DataSet
            ' The parameter array is positional, so idChannel must be element 0 to match the
            ' single parameter declared for the operation.
            Dim results() As Object = Me.Invoke("templates", New Object() {idChannel})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This is the asynchronous counterpart of templates; complete it with Endtemplates.
        ''' </summary>
        Public Function Begintemplates(ByVal idChannel As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("templates", New Object() {idChannel}, callback, asyncState)
        End Function
        
        Public Function Endtemplates(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkPrivateChannel", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkPrivateChannel(ByVal channelName As String) As Integer
            ' channelName is sent as the only element of the request wrapper.
            Dim results() As Object = Me.Invoke("checkPrivateChannel", New Object() {channelName})
            ' Under VB conversion rules, if the returned element deserializes to Nothing, CType to
            ' Integer yields 0 instead of throwing.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BegincheckPrivateChannel(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Complete this call with EndcheckPrivateChannel and the IAsyncResult returned here.
            Return Me.BeginInvoke("checkPrivateChannel", New Object() {channelName}, callback, asyncState)
        End Function
        
        Public Function EndcheckPrivateChannel(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkTypeOfApp", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkTypeOfApp(ByVal channelName As String) As String
            Dim results() As Object = Me.Invoke("checkTypeOfApp", New Object() {channelName})
            ' A String result can come back as Nothing, so callers should check for it before use.
            Return CType(results(0),String)
        End Function
        
        Public Function BegincheckTypeOfApp(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("checkTypeOfApp", New Object() {channelName}, callback, asyncState)
        End Function
        
        Public Function EndcheckTypeOfApp(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkRootPath", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkRootPath(ByVal channelName As String) As String
            Dim results() As Object = Me.Invoke("checkRootPath", New Object() {channelName})
            ' The returned String is passed through without any checking or trimming.
            Return CType(results(0),String)
        End Function
        
        Public Function BegincheckRootPath(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This is the asynchronous counterpart of checkRootPath; complete it with
            ' EndcheckRootPath.
            Return Me.BeginInvoke("checkRootPath", New Object() {channelName}, callback, asyncState)
        End Function
        
        Public Function EndcheckRootPath(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/getUpdate", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUpdate(ByVal verzija As String) As String
            ' verzija is sent unchanged as the operation's only argument, and the server's String
            ' reply is returned as-is.
            Dim results() As Object = Me.Invoke("getUpdate", New Object() {verzija})
            Return CType(results(0),String)
        End Function
        
        Public Function BegingetUpdate(ByVal verzija As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pairs with EndgetUpdate, which must receive this IAsyncResult to obtain the String
            ' result.
            Return Me.BeginInvoke("getUpdate", New Object() {verzija}, callback, asyncState)
        End Function
        
        Public Function EndgetUpdate(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/getVersion", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getVersion() As Integer
            ' Like publicChannels, this sends an empty parameter array.
            Dim results() As Object = Me.Invoke("getVersion", New Object(-1) {})
            ' If the reply element is empty, the Integer cast gives 0, so a result of 0 cannot be
            ' told apart from an empty reply.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BegingetVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndgetVersion(ByVal asyncResult As System.IAsyncResult) As Integer
            ' The End methods cast results(0) directly, so a reply whose element has an unexpected
            ' type throws at this cast.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
    End Class
    
End Namespace
