' Client proxy for the settings web service. The settings class inherits SoapHttpClientProtocol,
' and each remote operation has a synchronous method that calls Invoke and casts results(0), plus
' a Begin/End pair for asynchronous use. The operations cover channel lists and checks, templates
' and colour templates, version and update queries, and reporting an exception message with device
' details. No state is kept beyond the endpoint Url and inherited protocol settings, so calls may
' be made in any order.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace settings.solmeto.www
    
    ''' <summary>
    ''' SOAP client for the settings service. Every action string below starts with the binding
    ''' namespace "solmetoSettings/". If an action does not match the service, the server answers
    ''' with a fault instead of running the call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="settingsSoap", [Namespace]:="solmetoSettings")>  _
    Public Class settings
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' All operations go to this endpoint unless Url is reassigned on the instance before a
            ' call.
            Me.Url = "http://ws.example/settings.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/publicChannels", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function publicChannels() As System.Data.DataSet
            ' New Object(-1) {} declares an array whose upper bound is -1, meaning zero elements,
            ' so the request carries no parameters.
            Dim results() As Object = Me.Invoke("publicChannels", New Object(-1) {})
            ' The reply's only value is results(0): Nothing if no DataSet came back, or
            ' InvalidCastException if something else did.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginpublicChannels(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same empty argument array as publicChannels; the callback fires when the
            ' reply arrives and may run off the UI thread.
            Return Me.BeginInvoke("publicChannels", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndpublicChannels(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Blocks until the call started by BeginpublicChannels finishes, then rethrows any
            ' fault or network error it hit.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/templates", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function templates(ByVal idChannel As String) As System.Data.DataSet
            ' idChannel goes over the wire as text, and Invoke names its request element after
            ' this method's parameter.
            Dim results() As Object = Me.Invoke("templates", New Object() {idChannel})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function Begintemplates(ByVal idChannel As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep this array in step with the templates parameter list, because BeginInvoke also
            ' maps values by position to that method's parameters.
            Return Me.BeginInvoke("templates", New Object() {idChannel}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function Endtemplates(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Must receive the IAsyncResult returned by Begintemplates; results(0) then holds the
            ' DataSet.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkPrivateChannel", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkPrivateChannel(ByVal channelName As String) As Integer
            ' CType(Nothing, Integer) gives 0, so an absent value cannot be told apart from a
            ' returned 0.
            Dim results() As Object = Me.Invoke("checkPrivateChannel", New Object() {channelName})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BegincheckPrivateChannel(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("checkPrivateChannel", New Object() {channelName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcheckPrivateChannel(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Same Integer conversion as the synchronous call, so a missing value becomes 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkTypeOfApp", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkTypeOfApp(ByVal channelName As String) As String
            ' Returns the string unchanged, or Nothing when the reply has no value.
            Dim results() As Object = Me.Invoke("checkTypeOfApp", New Object() {channelName})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BegincheckTypeOfApp(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Passes only the channel name; the reply comes back through EndcheckTypeOfApp.
            Return Me.BeginInvoke("checkTypeOfApp", New Object() {channelName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcheckTypeOfApp(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/checkRootPath", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function checkRootPath(ByVal channelName As String) As String
            ' Like checkTypeOfApp, this is keyed by channelName and returns a string or Nothing.
            Dim results() As Object = Me.Invoke("checkRootPath", New Object() {channelName})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BegincheckRootPath(ByVal channelName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("checkRootPath", New Object() {channelName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcheckRootPath(ByVal asyncResult As System.IAsyncResult) As String
            ' Hands back the string from BegincheckRootPath or rethrows its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/getUpdate", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUpdate(ByVal verzija As String) As String
            ' verzija is sent as a string, while getVersion returns an Integer, so callers
            ' comparing the two must convert one side.
            Dim results() As Object = Me.Invoke("getUpdate", New Object() {verzija})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BegingetUpdate(ByVal verzija As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getUpdate", New Object() {verzija}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetUpdate(ByVal asyncResult As System.IAsyncResult) As String
            ' Returns the update string from the reply, or Nothing.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/getVersion", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getVersion() As Integer
            ' Takes no arguments; the Integer result is 0 if the reply has no value, because CType
            ' of Nothing gives 0.
            Dim results() As Object = Me.Invoke("getVersion", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BegingetVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetVersion(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Collects the result of BegingetVersion; call it once per started call, passing that
            ' call's IAsyncResult.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/getColorTemplate", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getColorTemplate(ByVal idTemplate As String) As System.Data.DataSet
            ' idTemplate is the only argument; the reply's DataSet is returned as is, or Nothing.
            Dim results() As Object = Me.Invoke("getColorTemplate", New Object() {idTemplate})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BegingetColorTemplate(ByVal idTemplate As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts getColorTemplate without blocking; pair it with EndgetColorTemplate.
            Return Me.BeginInvoke("getColorTemplate", New Object() {idTemplate}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetColorTemplate(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("solmetoSettings/exceptHandler", RequestNamespace:="solmetoSettings", ResponseNamespace:="solmetoSettings", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub exceptHandler(ByVal poruka As String, ByVal manuf As String, ByVal model As String, ByVal imei As String)
            ' There is no return value, yet Invoke waits for the reply, so reporting an error this
            ' way blocks the caller and can itself throw.
            Me.Invoke("exceptHandler", New Object() {poruka, manuf, model, imei})
        End Sub
        
        '''<remarks/>
        Public Function BeginexceptHandler(ByVal poruka As String, ByVal manuf As String, ByVal model As String, ByVal imei As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the report without blocking; the four values must keep the order poruka,
            ' manuf, model, imei.
            Return Me.BeginInvoke("exceptHandler", New Object() {poruka, manuf, model, imei}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndexceptHandler(ByVal asyncResult As System.IAsyncResult)
            ' Still needed after BeginexceptHandler, because a failure of the report surfaces here
            ' as an exception.
            Me.EndInvoke(asyncResult)
        End Sub
    End Class
End Namespace
