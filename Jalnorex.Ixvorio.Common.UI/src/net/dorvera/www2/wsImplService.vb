' Calls a remote SOAP form-provider service with two parameterless operations, a category list and
' a form list, each answering with a Result that carries a DataSet and an error string. Each
' operation can be called synchronously, through a Begin/End pair, or through an Async method
' whose completion raises a typed Completed event. The endpoint URL is read from application
' settings at construction. Url and UseDefaultCredentials shadow the base properties so that
' default credentials turned on automatically for a localhost endpoint are turned off again when
' the URL moves to another host, unless the caller chose them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.dorvera.www2

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="formproviderSoap", [Namespace]:="https://www2.dorvera.net/formprovider/formprovider")>  _
    Public Class formprovider
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback for getCategoryListAsync, created on first use and reused, so each such call
        ''' completes through OngetCategoryListOperationCompleted.
        ''' </summary>
        Private getCategoryListOperationCompleted As System.Threading.SendOrPostCallback

        Private getFormListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only while default credentials were turned on automatically for a local URL; while
        ''' it is False, the Url setter may turn them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' The setting is read once per instance; later endpoint changes go through the Url
            ' setter below.
            Me.Url = My.MySettings.Default.Common_UI_net_dorvera_www2_formprovider
            ' Example: host localhost on port 8080 takes the first branch; a remote host, or
            ' localhost on port 80, takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the previous line: the shadowed setter has just set the flag to
                ' True, and resetting it marks the credentials as automatic rather than
                ' caller-chosen.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Non-local endpoints get no automatic credentials, so the Url setter is told to
                ' leave them alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Clears credentials only on a move from a local to a non-local endpoint while
                ' they are still automatic; localhost:8080 to a remote host clears them, and
                ' remote to remote leaves them unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last because the check above needs the old value still in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, including False, counts as the caller's choice, so the Url
                ' setter no longer changes it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Handlers must check Error and Cancelled before reading Result.
        ''' </summary>
        Public Event getCategoryListCompleted As getCategoryListCompletedEventHandler

        Public Event getFormListCompleted As getFormListCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www2.dorvera.net/formprovider/formprovider/getCategoryList", RequestNamespace:="https://www2.dorvera.net/formprovider/formprovider", ResponseNamespace:="https://www2.dorvera.net/formprovider/formprovider", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCategoryList() As Result
            ' The operation takes no arguments, so an empty array is sent; element 0 of the reply
            ' is the return value and is cast straight to Result.
            Dim results() As Object = Me.Invoke("getCategoryList", (New Object(-1) {}))
            Return CType(results(0),Result)
        End Function

        Public Function BegingetCategoryList(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of the same call; pass the returned IAsyncResult to
            ' EndgetCategoryList for the Result or the error.
            Return Me.BeginInvoke("getCategoryList", (New Object(-1) {}), callback, asyncState)
        End Function

        Public Function EndgetCategoryList(ByVal asyncResult As System.IAsyncResult) As Result
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Result)
        End Function

        Public Overloads Sub getCategoryListAsync()
            Me.getCategoryListAsync(Nothing)
        End Sub

        Public Overloads Sub getCategoryListAsync(ByVal userState As Object)
            If (Me.getCategoryListOperationCompleted Is Nothing) Then
                Me.getCategoryListOperationCompleted = AddressOf Me.OngetCategoryListOperationCompleted
            End If
            Me.InvokeAsync("getCategoryList", (New Object(-1) {}), Me.getCategoryListOperationCompleted, userState)
        End Sub

        Private Sub OngetCategoryListOperationCompleted(ByVal arg As Object)
            ' With no handler attached nothing is raised, and the outcome, including any error, is
            ' discarded.
            If (Not (Me.getCategoryListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args, whose
                ' Result property rethrows a stored error.
                RaiseEvent getCategoryListCompleted(Me, New getCategoryListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://www2.dorvera.net/formprovider/formprovider/getFormList", RequestNamespace:="https://www2.dorvera.net/formprovider/formprovider", ResponseNamespace:="https://www2.dorvera.net/formprovider/formprovider", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFormList() As Result
            Dim results() As Object = Me.Invoke("getFormList", (New Object(-1) {}))
            Return CType(results(0),Result)
        End Function

        Public Function BegingetFormList(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getFormList", (New Object(-1) {}), callback, asyncState)
        End Function

        Public Function EndgetFormList(ByVal asyncResult As System.IAsyncResult) As Result
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Result)
        End Function

        Public Overloads Sub getFormListAsync()
            Me.getFormListAsync(Nothing)
        End Sub

        Public Overloads Sub getFormListAsync(ByVal userState As Object)
            If (Me.getFormListOperationCompleted Is Nothing) Then
                Me.getFormListOperationCompleted = AddressOf Me.OngetFormListOperationCompleted
            End If
            Me.InvokeAsync("getFormList", (New Object(-1) {}), Me.getFormListOperationCompleted, userState)
        End Sub

        Private Sub OngetFormListOperationCompleted(ByVal arg As Object)
            If (Not (Me.getFormListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getFormListCompleted(Me, New getFormListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels the pending asynchronous call started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Local means the host name localhost, compared ignoring case, on port 1024 or higher;
        ''' Nothing gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which reaches the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Reply body of both operations: a DataSet read from an element named Result, and an Errors
    ''' string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18060"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://www2.dorvera.net/formprovider/formprovider")>  _
    Public Class Result

        Private result1Field As System.Data.DataSet

        Private errorsField As String

        <System.Xml.Serialization.XmlElementAttribute("Result")>  _
        Public Property Result1() As System.Data.DataSet
            Get
                Return Me.result1Field
            End Get
            Set
                Me.result1Field = value
            End Set
        End Property

        Public Property Errors() As String
            Get
                Return Me.errorsField
            End Get
            Set
                Me.errorsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Completion data for getCategoryListAsync; it keeps the raw results array and converts it
    ''' only when Result is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCategoryListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Result
            Get
                ' Throws InvalidOperationException when the call was cancelled, or
                ' TargetInvocationException wrapping Error when it failed, so a failed call never
                ' reaches the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getFormListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Result
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Result)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for getCategoryListCompleted; sender is the formprovider instance raising
    ''' it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getCategoryListCompletedEventHandler(ByVal sender As Object, ByVal e As getCategoryListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub getFormListCompletedEventHandler(ByVal sender As Object, ByVal e As getFormListCompletedEventArgs)
End Namespace
