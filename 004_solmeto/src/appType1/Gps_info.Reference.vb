' Calls the remote GPS_Database SOAP service over HTTP. Gps_info derives from
' SoapHttpClientProtocol, and each operation gets a blocking method built on Invoke plus a
' Begin/End pair built on BeginInvoke and EndInvoke. Every call packs its arguments into an object
' array in parameter order, and the framework sends them as a wrapped literal document request.
' The first element of the returned array is then cast to the method's result type. An instance
' holds only the endpoint Url and inherited protocol settings.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace appType1
    
    ''' <summary>
    ''' GPS_Database is the prefix of every SOAPAction string and the namespace of every request and
    ''' response element below, so changing it means changing all of them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Gps_infoSoap", [Namespace]:="GPS_Database")>  _
    Public Class Gps_info
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Fixed endpoint for every call; assign Url on the instance before calling to reach
            ' another server.
            Me.Url = "http://ws.example/gps_info.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/Data", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Data(ByVal cord_x As String, ByVal cord_y As String, ByVal ID_jezik As Integer, ByVal pomakX As String, ByVal pomakY As String) As System.Data.DataSet
            ' Invoke finds this method's SoapDocumentMethodAttribute by the name passed, so the
            ' string must match the proxy method name, and the array must follow its parameter
            ' order. It blocks until the reply arrives and throws on a SOAP fault or transport
            ' error.
            Dim results() As Object = Me.Invoke("Data", New Object() {cord_x, cord_y, ID_jezik, pomakX, pomakY})
            ' The single return value is results(0); a missing value yields Nothing, and a value
            ' of another type raises InvalidCastException.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginData(ByVal cord_x As String, ByVal cord_y As String, ByVal ID_jezik As Integer, ByVal pomakX As String, ByVal pomakY As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once, and the callback can run on a worker thread. The caller must later
            ' pass the same IAsyncResult to EndData to collect the DataSet or the error.
            Return Me.BeginInvoke("Data", New Object() {cord_x, cord_y, ID_jezik, pomakX, pomakY}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' EndInvoke waits if the call is still running and rethrows any fault or network error
            ' that happened in the background.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/Get_Dot_Info", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_Dot_Info(ByVal ID_tocke As String, ByVal Odabrani_jezik As Integer) As System.Data.DataSet
            ' ID_tocke goes first and Odabrani_jezik second, matching the parameter order that
            ' Invoke serializes by position.
            Dim results() As Object = Me.Invoke("Get_Dot_Info", New Object() {ID_tocke, Odabrani_jezik})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGet_Dot_Info(ByVal ID_tocke As String, ByVal Odabrani_jezik As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_Dot_Info", New Object() {ID_tocke, Odabrani_jezik}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGet_Dot_Info(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/clientCheck", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function clientCheck(ByVal SerialNumber As String, ByVal Manufacturer As String, ByVal Model As String, ByVal kordX As String, ByVal kordY As String, ByVal verOs As String) As Boolean
            ' Six strings describing the device and position; their order here must stay identical
            ' to the parameter list, or values land in the wrong request elements.
            Dim results() As Object = Me.Invoke("clientCheck", New Object() {SerialNumber, Manufacturer, Model, kordX, kordY, verOs})
            ' CType of Nothing to Boolean gives False, so a missing result reads the same as a
            ' negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginclientCheck(ByVal SerialNumber As String, ByVal Manufacturer As String, ByVal Model As String, ByVal kordX As String, ByVal kordY As String, ByVal verOs As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("clientCheck", New Object() {SerialNumber, Manufacturer, Model, kordX, kordY, verOs}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndclientCheck(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/getBanner", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBanner(ByVal idTocke As String, ByVal IMEI As String) As String
            Dim results() As Object = Me.Invoke("getBanner", New Object() {idTocke, IMEI})
            ' Returns the string as received; a missing value gives Nothing, so callers that
            ' measure or compare it need a Nothing check.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BegingetBanner(ByVal idTocke As String, ByVal IMEI As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBanner", New Object() {idTocke, IMEI}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBanner(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/saveStat", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub saveStat(ByVal idTocke As String, ByVal IMEI As String)
            ' There is no return value, but Invoke still waits for the service's reply, so this
            ' call blocks and can throw like the others.
            Me.Invoke("saveStat", New Object() {idTocke, IMEI})
        End Sub
        
        '''<remarks/>
        Public Function BeginsaveStat(ByVal idTocke As String, ByVal IMEI As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("saveStat", New Object() {idTocke, IMEI}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndsaveStat(ByVal asyncResult As System.IAsyncResult)
            ' Calling this is still needed to learn whether saveStat failed, because errors
            ' surface only from EndInvoke.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("GPS_Database/getBannerData", RequestNamespace:="GPS_Database", ResponseNamespace:="GPS_Database", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBannerData(ByVal idBannera As String) As System.Data.DataSet
            ' Takes a single banner identifier and returns the reply's DataSet, or Nothing if the
            ' reply carries no value.
            Dim results() As Object = Me.Invoke("getBannerData", New Object() {idBannera})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BegingetBannerData(ByVal idBannera As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBannerData", New Object() {idBannera}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBannerData(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Like the other End methods, call it once per Begin call, passing that call's
            ' IAsyncResult.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
    End Class
End Namespace
