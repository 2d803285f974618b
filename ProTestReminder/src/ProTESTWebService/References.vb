Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ProTESTWebService
    
    ''' <summary>
    ''' SOAP client for the ProTESTTransfer service. Each operation has a blocking method plus a
    ''' Begin/End pair, all built on SoapHttpClientProtocol's Invoke, BeginInvoke and EndInvoke.
    ''' DebuggerStepThrough makes the debugger skip these bodies, and DesignerCategory("code") opens
    ''' the class in code view.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ProTESTTransferSoap", [Namespace]:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer")>  _
    Public Class ProTESTTransfer
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Set this before calling any operation marked with SoapHeader("UserInfoValue"), and it
        ''' travels as a SOAP header. BeginInvoke and EndInvoke find the operation by its name
        ''' string, so each async pair uses the attributes of its blocking method.
        ''' </summary>
        Public UserInfoValue As UserInfo
        
        Public Sub New()
            MyBase.New
            ' The endpoint is fixed here; a caller can assign Url after construction to reach
            ' another server.
            Me.Url = "https://www.protest-service.example/protestwebservice/protesttransfer.asmx"
        End Sub
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/HelloWorld", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} is an empty argument array because the operation takes no
            ' parameters. results(0) holds the return value.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The callback runs when the reply arrives; pass the IAsyncResult to EndHelloWorld to get
        ''' the string, or to rethrow any fault.
        ''' </summary>
        Public Function BeginHelloWorld(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("HelloWorld", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndHelloWorld(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends a DataSet, serialized as XML in the SOAP body, together with a count. Nothing here
        ''' checks that the count matches the number of rows.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/InsertLogRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function InsertLogRecords(ByVal dsX As System.Data.DataSet, ByVal iNumLogRecords As Integer) As Boolean
            ' Invoke maps arguments by position, so this array must follow the parameter order of
            ' the method.
            Dim results() As Object = Me.Invoke("InsertLogRecords", New Object() {dsX, iNumLogRecords})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginInsertLogRecords(ByVal dsX As System.Data.DataSet, ByVal iNumLogRecords As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InsertLogRecords", New Object() {dsX, iNumLogRecords}, callback, asyncState)
        End Function
        
        Public Function EndInsertLogRecords(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' ByRef means the DataSet is sent in the request and replaced by the server's copy. The
        ''' reply carries the Boolean return first and the out value after it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/GetLogRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function GetLogRecords(ByRef dsReturning As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.Invoke("GetLogRecords", New Object() {dsReturning})
            ' The caller's variable is reassigned to the returned object, not merged with it.
            dsReturning = CType(results(1),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The Begin form takes the DataSet ByVal because it cannot write back. The returned
        ''' DataSet arrives through EndGetLogRecords.
        ''' </summary>
        Public Function BeginGetLogRecords(ByVal dsReturning As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetLogRecords", New Object() {dsReturning}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' results(1) is the DataSet and results(0) the Boolean, the same layout as the blocking
        ''' call.
        ''' </summary>
        Public Function EndGetLogRecords(ByVal asyncResult As System.IAsyncResult, ByRef dsReturning As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dsReturning = CType(results(1),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' All ids are sent as one string; nothing in this client parses or checks its format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/DeleteLogRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function DeleteLogRecords(ByVal sLogIds As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteLogRecords", New Object() {sLogIds})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginDeleteLogRecords(ByVal sLogIds As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteLogRecords", New Object() {sLogIds}, callback, asyncState)
        End Function
        
        Public Function EndDeleteLogRecords(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The message operations mirror the log operations: insert with a DataSet and count, fetch
        ''' through ByRef, and delete by an id string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/InsertMsgRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function InsertMsgRecords(ByVal dsX As System.Data.DataSet, ByVal iNumMsgRecords As Integer) As Boolean
            Dim results() As Object = Me.Invoke("InsertMsgRecords", New Object() {dsX, iNumMsgRecords})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginInsertMsgRecords(ByVal dsX As System.Data.DataSet, ByVal iNumMsgRecords As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InsertMsgRecords", New Object() {dsX, iNumMsgRecords}, callback, asyncState)
        End Function
        
        Public Function EndInsertMsgRecords(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' As with GetLogRecords, the DataSet goes out, and the server's reply replaces it at
        ''' results(1).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/GetMsgRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function GetMsgRecords(ByRef dsReturning As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.Invoke("GetMsgRecords", New Object() {dsReturning})
            dsReturning = CType(results(1),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetMsgRecords(ByVal dsReturning As System.Data.DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMsgRecords", New Object() {dsReturning}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The asyncResult must come from BeginGetMsgRecords on this same client instance.
        ''' </summary>
        Public Function EndGetMsgRecords(ByVal asyncResult As System.IAsyncResult, ByRef dsReturning As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dsReturning = CType(results(1),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Takes the message ids as a single string, just as DeleteLogRecords does.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/DeleteMsgRecords", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("UserInfoValue")>  _
        Public Function DeleteMsgRecords(ByVal sMsgIds As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteMsgRecords", New Object() {sMsgIds})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginDeleteMsgRecords(ByVal sMsgIds As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteMsgRecords", New Object() {sMsgIds}, callback, asyncState)
        End Function
        
        Public Function EndDeleteMsgRecords(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This operation carries no SoapHeader attribute, so UserInfoValue is not sent with it.
        ''' The base64Binary mapping encodes the byte array as base64 text in the XML.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.protest-service.example/ProTESTWebService/ProTESTTransfer/GetPTHUpdate", RequestNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", ResponseNamespace:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPTHUpdate(ByVal sCurrentZipFileDate As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef btUpdateFile() As Byte) As Boolean
            Dim results() As Object = Me.Invoke("GetPTHUpdate", New Object() {sCurrentZipFileDate, btUpdateFile})
            ' The caller's array is replaced by the one the server returned.
            btUpdateFile = CType(results(1),Byte())
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The byte array is passed ByVal here; the returned bytes come back through
        ''' EndGetPTHUpdate's ByRef argument.
        ''' </summary>
        Public Function BeginGetPTHUpdate(ByVal sCurrentZipFileDate As String, ByVal btUpdateFile() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPTHUpdate", New Object() {sCurrentZipFileDate, btUpdateFile}, callback, asyncState)
        End Function
        
        Public Function EndGetPTHUpdate(ByVal asyncResult As System.IAsyncResult, ByRef btUpdateFile() As Byte) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            btUpdateFile = CType(results(1),Byte())
            Return CType(results(0),Boolean)
        End Function
    End Class
    
    ''' <summary>
    ''' The header serializes in the service namespace. IsNullable False means no xsi:nil root
    ''' element is written for it.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.protest-service.example/ProTESTWebService/ProTESTTransfer", IsNullable:=false)>  _
    Public Class UserInfo
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Copied into the header of every call that names UserInfoValue, together with Password.
        ''' </summary>
        Public UserID As String
        
        Public Password As String
    End Class
    
End Namespace
