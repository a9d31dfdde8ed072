' Declares reply types and completion plumbing for the asynchronous operations of a SOAP web
' service. Three reply types extend resultData and add one payload each: an employee type string,
' a single company, or an array of companies, each serialised as an unqualified child element in
' the service's XML namespace. Seven completed-event argument classes each keep the raw results
' array handed over at completion and expose its first element cast to that operation's reply
' type, rethrowing a stored error or cancellation first. Seven delegates give the handler
' signature for each operation's Completed event, pairing one to one with those argument classes.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.essamcloud.www

    ''' <summary>
    ''' As a subclass of resultData, an employeeType reply also carries whatever members the base
    ''' class serialises.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cloud.jalnorex.com/")>  _
    Public Class employeeType
        Inherits Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData

        ''' <summary>
        ''' Stays Nothing until set or read from a reply that contains the element.
        ''' </summary>
        Private employeeType1Field As String

        ''' <summary>
        ''' Maps the XML element employeeType onto employeeType1; Unqualified means that element is
        ''' written without the namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("employeeType", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeType1() As String
            Get
                Return Me.employeeType1Field
            End Get
            Set
                Me.employeeType1Field = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cloud.jalnorex.com/")>  _
    Public Class companyInfo
        Inherits Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData

        ''' <summary>
        ''' Single company payload; stays Nothing when the reply has no company element.
        ''' </summary>
        Private companyField As company

        ''' <summary>
        ''' No name is given, so the element name is the property name company.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property company() As company
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.cloud.jalnorex.com/")>  _
    Public Class companyList
        Inherits Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData

        ''' <summary>
        ''' Companies of a companyList reply, in document order.
        ''' </summary>
        Private companysField() As company

        ''' <summary>
        ''' Each entry becomes one repeated companys element with no wrapping element; IsNullable
        ''' writes a Nothing entry as a nil element, so entries can be Nothing after reading and
        ''' must be checked before use.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("companys", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property companys() As company()
            Get
                Return Me.companysField
            End Get
            Set
                Me.companysField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Completion data for the employee list operation: the raw results array is kept and converted
    ''' only when Result is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getEmployeeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds whatever the service call returned; element 0 is the operation's return value.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps Error, Cancelled and UserState, which RaiseExceptionIfNecessary
            ' inspects.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As employeeList
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping Error if it failed, so handlers should test
                ' e.Error and e.Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' A return value of another type makes this cast throw InvalidCastException; a
                ' Nothing element gives Nothing.
                Return CType(Me.results(0),employeeList)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern, with the reply read as an employeeType.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getEmployeeTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As employeeType
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast yields the subclass, so both the employee type string and the
                ' resultData members are reachable from it.
                Return CType(Me.results(0),employeeType)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern for the company info reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCompanyInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As companyInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),companyInfo)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern for the company list reply, whose companys array may contain Nothing entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getCompanyListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As companyList
            Get
                Me.RaiseExceptionIfNecessary
                ' Cast to companyList; its companys property holds the array.
                Return CType(Me.results(0),companyList)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern for the application use info reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getAppliUseInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As appliUseInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),appliUseInfo)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern for the pay operation, whose reply is a payResultData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class setPayCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As payResultData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),payResultData)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern for the bonus operation, read as bonusResultData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class setBonusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As bonusResultData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),bonusResultData)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the application use info Completed event; each delegate below pairs
    ''' with the argument class of the same operation name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub getAppliUseInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getAppliUseInfoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub getCompanyInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getCompanyInfoCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub getCompanyListCompletedEventHandler(ByVal sender As Object, ByVal e As getCompanyListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub getEmployeeListCompletedEventHandler(ByVal sender As Object, ByVal e As getEmployeeListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub getEmployeeTypeCompletedEventHandler(ByVal sender As Object, ByVal e As getEmployeeTypeCompletedEventArgs)

    ''' <summary>
    ''' Handlers receive setBonusCompletedEventArgs; reading e.Result rethrows a failure, so test
    ''' e.Error first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub setBonusCompletedEventHandler(ByVal sender As Object, ByVal e As setBonusCompletedEventArgs)

    ''' <summary>
    ''' Last of the seven handler signatures, for the pay operation's Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.33440")>  _
    Public Delegate Sub setPayCompletedEventHandler(ByVal sender As Object, ByVal e As setPayCompletedEventArgs)
End Namespace
