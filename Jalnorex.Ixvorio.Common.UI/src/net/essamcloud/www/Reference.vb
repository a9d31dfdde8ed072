' Wraps a remote SOAP service as a client class that inherits SoapHttpClientProtocol, plus the
' XML-serializable types that carry the results. Seven remote operations are each offered in three
' calling styles: a blocking call, a Begin/End pair that must be used together, and an Async
' method that later raises a matching Completed event. The constructor takes the endpoint from
' application settings. The shadowed Url and UseDefaultCredentials properties share one flag, so
' that default credentials switched on automatically for a localhost endpoint are switched off
' again when the address moves elsewhere. employeeList and employee define the XML shape of the
' getEmployeeList reply.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.essamcloud.www
    
    ''' <summary>
    ''' The binding attribute sets the SOAP binding name and namespace that every operation below
    ''' uses. XmlInclude registers resultData with the serializer so that reply types deriving from
    ''' it, such as employeeList, can be read from the response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CloudServicePortBinding", [Namespace]:="http://ws.cloud.jalnorex.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(resultData))>  _
    Public Class CloudServiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation's completion delegate starts as Nothing and is created on the first Async
        ''' call for that operation. Later calls reuse it, so one delegate instance per operation
        ''' serves all of its pending calls.
        ''' </summary>
        Private getEmployeeListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getEmployeeTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCompanyInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCompanyListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAppliUseInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private setPayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private setBonusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials through this class, or when the
        ''' constructor finds a non-local endpoint. While it is False, the Url setter may clear
        ''' default credentials that were switched on automatically.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so MyBase.Url is still unset when the settings
            ' value is assigned. That makes the local-endpoint test in the Url setter false for
            ' the old address, and nothing is cleared at this point.
            MyBase.New
            ' Assigns through the shadowed Url property rather than MyBase.Url, so the credential
            ' logic below always sees the configured address.
            Me.Url = My.MySettings.Default.jalnorexCloudWebService
            ' For an endpoint such as localhost on port 8080, default Windows credentials are
            ' switched on so a local test service can authenticate the current user.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which sets the flag to True.
                ' The next line must run after it to mark the credentials as automatic rather than
                ' chosen by the caller.
                Me.UseDefaultCredentials = true
                ' False means the Url setter will undo the automatic credentials if the client is
                ' later pointed away from localhost.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint is treated as if credentials had been set explicitly, so
                ' later Url changes never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so every address change first passes through the credential check
        ''' below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, credentials were
                ' switched on automatically, and the new address is not local. Trace: the client
                ' is built on localhost:8080, so credentials are on and the flag is False. Setting
                ' Url to a remote host passes every test, so credentials go off. Had the caller
                ' assigned UseDefaultCredentials itself, the flag would be True and nothing would
                ' change.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so that the explicit flag stays False and
                    ' is not flipped by the shadowed setter.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored only after the check, because the check needs the old
                ' address in MyBase.Url to compare against value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so that any assignment by a caller, True or False, is recorded
        ''' as explicit and is then left alone by the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on the Url setter no longer touches credentials, even when moving from
                ' a local to a remote address.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getEmployeeListCompleted As getEmployeeListCompletedEventHandler
        
        '''<remarks/>
        Public Event getEmployeeTypeCompleted As getEmployeeTypeCompletedEventHandler
        
        '''<remarks/>
        Public Event getCompanyInfoCompleted As getCompanyInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event getCompanyListCompleted As getCompanyListCompletedEventHandler
        
        '''<remarks/>
        Public Event getAppliUseInfoCompleted As getAppliUseInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event setPayCompleted As setPayCompletedEventHandler
        
        '''<remarks/>
        Public Event setBonusCompleted As setBonusCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getEmployeeList(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg2 As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> employeeList
            ' Invoke sends a wrapped, literal SOAP request named getEmployeeList, with the three
            ' strings as unqualified elements in order, and blocks until the reply arrives. The
            ' returned array holds the reply's out values; index 0 is the return element.
            Dim results() As Object = Me.Invoke("getEmployeeList", New Object() {arg0, arg1, arg2})
            ' CType converts the deserialized object to employeeList; with Option Strict Off, a
            ' reply of another type fails here at run time.
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Function BegingetEmployeeList(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking. The IAsyncResult must later be handed to
            ' EndgetEmployeeList to obtain the reply.
            Return Me.BeginInvoke("getEmployeeList", New Object() {arg0, arg1, arg2}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetEmployeeList(ByVal asyncResult As System.IAsyncResult) As employeeList
            ' EndInvoke completes the call started by BegingetEmployeeList for this asyncResult
            ' and returns the same kind of array that Invoke does.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),employeeList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String)
            ' Convenience overload that passes Nothing as the user state, so handlers cannot tell
            ' apart concurrent calls made this way.
            Me.getEmployeeListAsync(arg0, arg1, arg2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEmployeeListAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal userState As Object)
            ' Lazy creation keeps one delegate for all getEmployeeList Async calls on this
            ' instance.
            If (Me.getEmployeeListOperationCompleted Is Nothing) Then
                Me.getEmployeeListOperationCompleted = AddressOf Me.OngetEmployeeListOperationCompleted
            End If
            ' InvokeAsync returns at once. When the reply or an error arrives, the base class
            ' calls the delegate with an InvokeCompletedEventArgs, and userState is passed back
            ' unchanged to identify this call.
            Me.InvokeAsync("getEmployeeList", New Object() {arg0, arg1, arg2}, Me.getEmployeeListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the untyped completion from the base class into the typed
        ''' getEmployeeListCompleted event.
        ''' </summary>
        Private Sub OngetEmployeeListOperationCompleted(ByVal arg As Object)
            ' getEmployeeListCompletedEvent is the hidden backing field that Visual Basic creates
            ' for the event; it is Nothing when no handler is attached, and the completion is then
            ' dropped.
            If (Not (Me.getEmployeeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array, any Error, the Cancelled flag and the caller's UserState
                ' are handed to the typed event arguments. A failed call therefore reaches the
                ' handler through Error rather than as a thrown exception.
                RaiseEvent getEmployeeListCompleted(Me, New getEmployeeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getEmployeeType(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> employeeType
            ' Two-string variant of the same request pattern; index 0 of the reply is deserialized
            ' as employeeType.
            Dim results() As Object = Me.Invoke("getEmployeeType", New Object() {arg0, arg1})
            Return CType(results(0),employeeType)
        End Function
        
        '''<remarks/>
        Public Function BegingetEmployeeType(ByVal arg0 As String, ByVal arg1 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pairs with EndgetEmployeeType; the argument order must match the synchronous call.
            Return Me.BeginInvoke("getEmployeeType", New Object() {arg0, arg1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetEmployeeType(ByVal asyncResult As System.IAsyncResult) As employeeType
            ' Completes the BegingetEmployeeType call for this asyncResult and takes the return
            ' element from index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),employeeType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEmployeeTypeAsync(ByVal arg0 As String, ByVal arg1 As String)
            ' Passes Nothing as the user state.
            Me.getEmployeeTypeAsync(arg0, arg1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEmployeeTypeAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal userState As Object)
            ' The getEmployeeType completion delegate is built only once.
            If (Me.getEmployeeTypeOperationCompleted Is Nothing) Then
                Me.getEmployeeTypeOperationCompleted = AddressOf Me.OngetEmployeeTypeOperationCompleted
            End If
            ' The reply is delivered through OngetEmployeeTypeOperationCompleted with userState
            ' passed back unchanged.
            Me.InvokeAsync("getEmployeeType", New Object() {arg0, arg1}, Me.getEmployeeTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OngetEmployeeTypeOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached to getEmployeeTypeCompleted.
            If (Not (Me.getEmployeeTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are forwarded with the raw Results, as for the
                ' other operations.
                RaiseEvent getEmployeeTypeCompleted(Me, New getEmployeeTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCompanyInfo(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg2 As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> companyInfo
            ' Sends three strings and reads index 0 of the reply as companyInfo.
            Dim results() As Object = Me.Invoke("getCompanyInfo", New Object() {arg0, arg1, arg2})
            Return CType(results(0),companyInfo)
        End Function
        
        '''<remarks/>
        Public Function BegingetCompanyInfo(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must be matched with EndgetCompanyInfo using the returned IAsyncResult.
            Return Me.BeginInvoke("getCompanyInfo", New Object() {arg0, arg1, arg2}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetCompanyInfo(ByVal asyncResult As System.IAsyncResult) As companyInfo
            ' Gets the reply array for the BegingetCompanyInfo call and returns element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),companyInfo)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCompanyInfoAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String)
            ' Uses Nothing as the user state.
            Me.getCompanyInfoAsync(arg0, arg1, arg2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCompanyInfoAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal userState As Object)
            ' One completion delegate per instance for getCompanyInfo.
            If (Me.getCompanyInfoOperationCompleted Is Nothing) Then
                Me.getCompanyInfoOperationCompleted = AddressOf Me.OngetCompanyInfoOperationCompleted
            End If
            ' Completion is routed to OngetCompanyInfoOperationCompleted.
            Me.InvokeAsync("getCompanyInfo", New Object() {arg0, arg1, arg2}, Me.getCompanyInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCompanyInfoOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when getCompanyInfoCompleted has no handler.
            If (Not (Me.getCompanyInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base completion data in getCompanyInfoCompletedEventArgs for the
                ' handler.
                RaiseEvent getCompanyInfoCompleted(Me, New getCompanyInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCompanyList(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> companyList
            ' Sends two strings and reads index 0 of the reply as companyList.
            Dim results() As Object = Me.Invoke("getCompanyList", New Object() {arg0, arg1})
            Return CType(results(0),companyList)
        End Function
        
        '''<remarks/>
        Public Function BegingetCompanyList(ByVal arg0 As String, ByVal arg1 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must be matched with EndgetCompanyList.
            Return Me.BeginInvoke("getCompanyList", New Object() {arg0, arg1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetCompanyList(ByVal asyncResult As System.IAsyncResult) As companyList
            ' Gets the reply array for the BegingetCompanyList call and returns element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),companyList)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCompanyListAsync(ByVal arg0 As String, ByVal arg1 As String)
            ' Uses Nothing as the user state.
            Me.getCompanyListAsync(arg0, arg1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCompanyListAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal userState As Object)
            ' Lazily creates the getCompanyList completion delegate.
            If (Me.getCompanyListOperationCompleted Is Nothing) Then
                Me.getCompanyListOperationCompleted = AddressOf Me.OngetCompanyListOperationCompleted
            End If
            ' Completion is routed to OngetCompanyListOperationCompleted.
            Me.InvokeAsync("getCompanyList", New Object() {arg0, arg1}, Me.getCompanyListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCompanyListOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when getCompanyListCompleted has no handler.
            If (Not (Me.getCompanyListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards results, error, cancellation and user state to the typed event.
                RaiseEvent getCompanyListCompleted(Me, New getCompanyListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAppliUseInfo(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg2 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg3 As String) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> appliUseInfo
            ' This operation takes four strings, sent in the order arg0 to arg3; index 0 of the
            ' reply is read as appliUseInfo.
            Dim results() As Object = Me.Invoke("getAppliUseInfo", New Object() {arg0, arg1, arg2, arg3})
            Return CType(results(0),appliUseInfo)
        End Function
        
        '''<remarks/>
        Public Function BegingetAppliUseInfo(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must be matched with EndgetAppliUseInfo.
            Return Me.BeginInvoke("getAppliUseInfo", New Object() {arg0, arg1, arg2, arg3}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetAppliUseInfo(ByVal asyncResult As System.IAsyncResult) As appliUseInfo
            ' Gets the reply array for the BegingetAppliUseInfo call and returns element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),appliUseInfo)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAppliUseInfoAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String)
            ' Uses Nothing as the user state.
            Me.getAppliUseInfoAsync(arg0, arg1, arg2, arg3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAppliUseInfoAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As String, ByVal userState As Object)
            ' Lazily creates the getAppliUseInfo completion delegate.
            If (Me.getAppliUseInfoOperationCompleted Is Nothing) Then
                Me.getAppliUseInfoOperationCompleted = AddressOf Me.OngetAppliUseInfoOperationCompleted
            End If
            ' The four arguments keep the same order as in the synchronous call.
            Me.InvokeAsync("getAppliUseInfo", New Object() {arg0, arg1, arg2, arg3}, Me.getAppliUseInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAppliUseInfoOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when getAppliUseInfoCompleted has no handler.
            If (Not (Me.getAppliUseInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the completion data to getAppliUseInfoCompletedEventArgs.
                RaiseEvent getAppliUseInfoCompleted(Me, New getAppliUseInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function setPay(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg2 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg3 As payData) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> payResultData
            ' Three strings followed by a payData object; the serializer writes arg3 as a nested
            ' element, and index 0 of the reply is read as payResultData.
            Dim results() As Object = Me.Invoke("setPay", New Object() {arg0, arg1, arg2, arg3})
            Return CType(results(0),payResultData)
        End Function
        
        '''<remarks/>
        Public Function BeginsetPay(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As payData, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must be matched with EndsetPay.
            Return Me.BeginInvoke("setPay", New Object() {arg0, arg1, arg2, arg3}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsetPay(ByVal asyncResult As System.IAsyncResult) As payResultData
            ' Gets the reply array for the BeginsetPay call and returns element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),payResultData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub setPayAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As payData)
            ' Uses Nothing as the user state.
            Me.setPayAsync(arg0, arg1, arg2, arg3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub setPayAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As payData, ByVal userState As Object)
            ' Lazily creates the setPay completion delegate.
            If (Me.setPayOperationCompleted Is Nothing) Then
                Me.setPayOperationCompleted = AddressOf Me.OnsetPayOperationCompleted
            End If
            ' The payData argument is serialized when the request is sent.
            Me.InvokeAsync("setPay", New Object() {arg0, arg1, arg2, arg3}, Me.setPayOperationCompleted, userState)
        End Sub
        
        Private Sub OnsetPayOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when setPayCompleted has no handler.
            If (Not (Me.setPayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the completion data to setPayCompletedEventArgs.
                RaiseEvent setPayCompleted(Me, New setPayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.cloud.jalnorex.com/", ResponseNamespace:="http://ws.cloud.jalnorex.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function setBonus(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg0 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg1 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg2 As String, <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal arg3 As bonusData) As <System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> bonusResultData
            ' Same shape as setPay, but arg3 is a bonusData object and the reply at index 0 is
            ' read as bonusResultData.
            Dim results() As Object = Me.Invoke("setBonus", New Object() {arg0, arg1, arg2, arg3})
            Return CType(results(0),bonusResultData)
        End Function
        
        '''<remarks/>
        Public Function BeginsetBonus(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As bonusData, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Must be matched with EndsetBonus.
            Return Me.BeginInvoke("setBonus", New Object() {arg0, arg1, arg2, arg3}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsetBonus(ByVal asyncResult As System.IAsyncResult) As bonusResultData
            ' Gets the reply array for the BeginsetBonus call and returns element 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),bonusResultData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub setBonusAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As bonusData)
            ' Uses Nothing as the user state.
            Me.setBonusAsync(arg0, arg1, arg2, arg3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub setBonusAsync(ByVal arg0 As String, ByVal arg1 As String, ByVal arg2 As String, ByVal arg3 As bonusData, ByVal userState As Object)
            ' Lazily creates the setBonus completion delegate.
            If (Me.setBonusOperationCompleted Is Nothing) Then
                Me.setBonusOperationCompleted = AddressOf Me.OnsetBonusOperationCompleted
            End If
            ' Completion is routed to OnsetBonusOperationCompleted.
            Me.InvokeAsync("setBonus", New Object() {arg0, arg1, arg2, arg3}, Me.setBonusOperationCompleted, userState)
        End Sub
        
        Private Sub OnsetBonusOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when setBonusCompleted has no handler.
            If (Not (Me.setBonusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the completion data to setBonusCompletedEventArgs.
                RaiseEvent setBonusCompleted(Me, New setBonusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels the pending Async call that was started
            ' with this userState; that call then completes with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as a local endpoint, which controls the automatic
        ''' switching of default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' An unset address is never local, so the constructor and the Url setter can call this
            ' before any URL exists.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Parsing throws for a relative or malformed address, so a bad Url value fails here
            ' before it is stored.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cloud.jalnorex.com/")>  _
    Public Class employeeList
        Inherits resultData
        
        ''' <summary>
        ''' Holds the deserialized employees; the field stays Nothing when the reply contains no
        ''' employees elements.
        ''' </summary>
        Private employeesField() As employee
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employees", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property employees() As employee()
            Get
                Return Me.employeesField
            End Get
            Set
                Me.employeesField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cloud.jalnorex.com/")>  _
    Public Class employee
        
        ''' <summary>
        ''' Every employee field is a plain string, so the service's values arrive as text and any
        ''' conversion is left to callers.
        ''' </summary>
        Private employeeCDField As String
        
        Private employeeNameField As String
        
        Private memberAuthFlgField As String
        
        Private memberIDField As String
        
        Private memberKbnField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeCD() As String
            Get
                Return Me.employeeCDField
            End Get
            Set
                Me.employeeCDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeName() As String
            Get
                Return Me.employeeNameField
            End Get
            Set
                Me.employeeNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property memberAuthFlg() As String
            Get
                Return Me.memberAuthFlgField
            End Get
            Set
                Me.memberAuthFlgField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property memberID() As String
            Get
                Return Me.memberIDField
            End Get
            Set
                Me.memberIDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property memberKbn() As String
            Get
                Return Me.memberKbnField
            End Get
            Set
                Me.memberKbnField = value
            End Set
        End Property
    End Class
    
End Namespace
