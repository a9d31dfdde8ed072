' Defines the data shapes that XmlSerializer maps to and from XML in the service's namespace for
' pay and bonus records, company details and result envelopes. bonusData and payData each carry a
' period, a comment, and arrays of header and detail rows. bonusResultData and payResultData add a
' header array to the returnCD and returnMsg pair they inherit from resultData. Every property
' reads or writes one private field with no checks, so all validation and any relation between
' values is left to callers. Each Integer, Decimal, Boolean and Date property is paired with an
' XmlIgnore'd Specified flag that the serializer consults, so callers must set that flag alongside
' the value for the value to be written.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.essamcloud.www
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class bonusData
        
        ''' <summary>
        ''' One bonus submission: the bonusDetail and bonusHeader arrays sit beside the kai, nen and
        ''' comment members. The array property below is mapped with XmlElement instead of XmlArray,
        ''' so each item becomes its own repeated bonusDetail element directly inside this type's
        ''' element, with no wrapping list element. A Nothing array writes no such elements at all.
        ''' </summary>
        Private bonusDetailField() As bonusDetail
        
        ''' <summary>
        ''' With IsNullable:=true on the bonusHeader mapping, a Nothing entry inside the array is
        ''' still written, as an empty bonusHeader element marked xsi:nil, so the element count
        ''' matches the array length. For example, an array of three with the middle entry Nothing
        ''' yields three bonusHeader elements, the second one nil.
        ''' </summary>
        Private bonusHeaderField() As bonusHeader
        
        ''' <summary>
        ''' The comment mapping does not set IsNullable, so a Nothing comment is left out of the XML
        ''' entirely. An empty string is written as an empty comment element, so the two are
        ''' different on the wire.
        ''' </summary>
        Private commentField As String
        
        ''' <summary>
        ''' Integer defaults to 0, so kai alone cannot show whether a value was supplied;
        ''' kaiFieldSpecified records that.
        ''' </summary>
        Private kaiField As Integer
        
        ''' <summary>
        ''' Backs kaiSpecified, which XmlSerializer pairs with kai by its name. While False, the kai
        ''' element is skipped on output; on input, the serializer sets it True when it reads a kai
        ''' element. Example: kai set to 5 with this left False sends no kai at all, and reading XML
        ''' that has no kai leaves kai at 0 and this False.
        ''' </summary>
        Private kaiFieldSpecified As Boolean
        
        ''' <summary>
        ''' SerializableAttribute lets formatters that copy fields take every private field here,
        ''' the Specified flags included. XmlSerializer works only through the public properties and
        ''' skips those marked XmlIgnore.
        ''' </summary>
        Private nenField As Integer
        
        ''' <summary>
        ''' Plays the same role for nen as kaiFieldSpecified does for kai. The two flags are
        ''' independent, so either kai or nen can be sent without the other.
        ''' </summary>
        Private nenFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("bonusDetail", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property bonusDetail() As bonusDetail()
            Get
                ' Hands back the stored array reference, not a copy, so item changes made through
                ' the returned array alter what this object will serialize.
                Return Me.bonusDetailField
            End Get
            Set
                ' Keeps the caller's array reference as given; no copy is taken and Nothing is
                ' accepted.
                Me.bonusDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("bonusHeader", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property bonusHeader() As bonusHeader()
            Get
                Return Me.bonusHeaderField
            End Get
            Set
                Me.bonusHeaderField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comment() As String
            Get
                ' With DebuggerStepThrough on the class, stepping in the debugger passes over
                ' these accessors instead of entering them.
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property kai() As Integer
            Get
                ' Reading kai never consults kaiSpecified, so after deserialization a 0 here may
                ' mean either an explicit 0 or no kai element at all.
                Return Me.kaiField
            End Get
            Set
                Me.kaiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property kaiSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML; it only steers whether kai is emitted.
                Return Me.kaiFieldSpecified
            End Get
            Set
                ' Setting kai does not touch this flag, so callers set both. Clearing it drops kai
                ' from the next serialization without resetting kai's stored value.
                Me.kaiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nen() As Integer
            Get
                Return Me.nenField
            End Get
            Set
                ' As with kai, assigning nen here leaves nenSpecified unchanged.
                Me.nenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nenSpecified() As Boolean
            Get
                Return Me.nenFieldSpecified
            End Get
            Set
                Me.nenFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class bonusDetail
        
        ''' <summary>
        ''' One bonus line item. It has the same members and mappings as payDetail, yet the two are
        ''' separate types. A value of one cannot stand where the other is declared, and a change to
        ''' the line-item shape has to be repeated in both to keep them alike.
        ''' </summary>
        Private employeeCDField As String
        
        Private itemKbnField As String
        
        Private itemNameField As String
        
        ''' <summary>
        ''' Decimal holds the amount in exact base ten, so values such as 0.1 round-trip without
        ''' binary rounding. Its default of 0 is indistinguishable from a supplied zero unless
        ''' itemValueSpecified is checked.
        ''' </summary>
        Private itemValueField As Decimal
        
        ''' <summary>
        ''' While False, itemValue is left out of the output even when it holds a nonzero amount.
        ''' </summary>
        Private itemValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' locationNo accepts any Integer, negatives included, with no range check in this class.
        ''' </summary>
        Private locationNoField As Integer
        
        Private locationNoFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeCD() As String
            Get
                ' String members of this class, employeeCD among them, are omitted from output
                ' when Nothing and need no Specified flag.
                Return Me.employeeCDField
            End Get
            Set
                Me.employeeCDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemKbn() As String
            Get
                Return Me.itemKbnField
            End Get
            Set
                Me.itemKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemName() As String
            Get
                Return Me.itemNameField
            End Get
            Set
                Me.itemNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemValue() As Decimal
            Get
                Return Me.itemValueField
            End Get
            Set
                ' Stores the amount exactly as given; no rounding or change of scale is applied
                ' here.
                Me.itemValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemValueSpecified() As Boolean
            Get
                Return Me.itemValueFieldSpecified
            End Get
            Set
                ' Deserialization sets this True only when an itemValue element was present, which
                ' is the way to tell a missing amount from a zero.
                Me.itemValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property locationNo() As Integer
            Get
                Return Me.locationNoField
            End Get
            Set
                Me.locationNoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property locationNoSpecified() As Boolean
            Get
                Return Me.locationNoFieldSpecified
            End Get
            Set
                ' Turning this on for a line item that never set locationNo sends 0 as its value,
                ' since the field keeps its Integer default.
                Me.locationNoFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class bonusHeader
        
        ''' <summary>
        ''' One employee's bonus summary: identity strings, errMsg, Decimal totals, the fuyoSuu
        ''' count, the publicKbn flag, shikyuDate and taxKbn. Each total is an independent field,
        ''' and nothing here computes one from another, so any consistency between them is up to the
        ''' code that fills or reads the object. It matches payHeader member for member, except that
        ''' payHeader also has tsukinHi.
        ''' </summary>
        Private commentField As String
        
        Private employeeCDField As String
        
        Private employeeKbnNameField As String
        
        Private employeeNameField As String
        
        Private employeeNameRubyField As String
        
        ''' <summary>
        ''' errMsg is only stored; no member of this class reads it or acts on it.
        ''' </summary>
        Private errMsgField As String
        
        ''' <summary>
        ''' Each Decimal total in this class has its own Specified flag, so any subset of totals can
        ''' be sent. A total whose flag is False is absent from the XML rather than written as 0.
        ''' </summary>
        Private etcGokeiField As Decimal
        
        Private etcGokeiFieldSpecified As Boolean
        
        ''' <summary>
        ''' fuyoSuu accepts any Integer, negatives included; nothing bounds it here.
        ''' </summary>
        Private fuyoSuuField As Integer
        
        Private fuyoSuuFieldSpecified As Boolean
        
        Private hikazeiSogakuField As Decimal
        
        Private hikazeiSogakuFieldSpecified As Boolean
        
        Private kazeiSogakuField As Decimal
        
        Private kazeiSogakuFieldSpecified As Boolean
        
        Private koujyoSokeiField As Decimal
        
        Private koujyoSokeiFieldSpecified As Boolean
        
        Private nenkanSouShikyugakuField As Decimal
        
        Private nenkanSouShikyugakuFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Boolean with a Specified partner has three states on the wire: element absent, true or
        ''' false. After reading, publicKbn is False both for an explicit false and for a missing
        ''' element, so publicKbnSpecified is the way to tell them apart.
        ''' </summary>
        Private publicKbnField As Boolean
        
        Private publicKbnFieldSpecified As Boolean
        
        Private sashihikiShikyugakuField As Decimal
        
        Private sashihikiShikyugakuFieldSpecified As Boolean
        
        ''' <summary>
        ''' Defaults to Date.MinValue when no element is read. shikyuDateFieldSpecified must be True
        ''' for the date to be written, and it is then written in xs:dateTime text form.
        ''' </summary>
        Private shikyuDateField As Date
        
        Private shikyuDateFieldSpecified As Boolean
        
        Private souShikyugakuField As Decimal
        
        Private souShikyugakuFieldSpecified As Boolean
        
        ''' <summary>
        ''' Being a String, taxKbn has no Specified partner; leaving it Nothing is what omits it.
        ''' </summary>
        Private taxKbnField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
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
        Public Property employeeKbnName() As String
            Get
                Return Me.employeeKbnNameField
            End Get
            Set
                Me.employeeKbnNameField = value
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
        Public Property employeeNameRuby() As String
            Get
                Return Me.employeeNameRubyField
            End Get
            Set
                Me.employeeNameRubyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property errMsg() As String
            Get
                Return Me.errMsgField
            End Get
            Set
                Me.errMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property etcGokei() As Decimal
            Get
                ' Returns the stored total whether or not etcGokeiSpecified is set.
                Return Me.etcGokeiField
            End Get
            Set
                Me.etcGokeiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property etcGokeiSpecified() As Boolean
            Get
                Return Me.etcGokeiFieldSpecified
            End Get
            Set
                ' Only this setter changes the flag; assigning etcGokei leaves it untouched.
                Me.etcGokeiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fuyoSuu() As Integer
            Get
                Return Me.fuyoSuuField
            End Get
            Set
                Me.fuyoSuuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fuyoSuuSpecified() As Boolean
            Get
                Return Me.fuyoSuuFieldSpecified
            End Get
            Set
                Me.fuyoSuuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property hikazeiSogaku() As Decimal
            Get
                Return Me.hikazeiSogakuField
            End Get
            Set
                Me.hikazeiSogakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property hikazeiSogakuSpecified() As Boolean
            Get
                Return Me.hikazeiSogakuFieldSpecified
            End Get
            Set
                Me.hikazeiSogakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property kazeiSogaku() As Decimal
            Get
                Return Me.kazeiSogakuField
            End Get
            Set
                Me.kazeiSogakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property kazeiSogakuSpecified() As Boolean
            Get
                Return Me.kazeiSogakuFieldSpecified
            End Get
            Set
                ' kazeiSogaku and hikazeiSogaku keep separate flags, so sending one does not force
                ' the other to be sent as 0.
                Me.kazeiSogakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property koujyoSokei() As Decimal
            Get
                Return Me.koujyoSokeiField
            End Get
            Set
                Me.koujyoSokeiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property koujyoSokeiSpecified() As Boolean
            Get
                Return Me.koujyoSokeiFieldSpecified
            End Get
            Set
                Me.koujyoSokeiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nenkanSouShikyugaku() As Decimal
            Get
                Return Me.nenkanSouShikyugakuField
            End Get
            Set
                Me.nenkanSouShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nenkanSouShikyugakuSpecified() As Boolean
            Get
                Return Me.nenkanSouShikyugakuFieldSpecified
            End Get
            Set
                Me.nenkanSouShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property publicKbn() As Boolean
            Get
                Return Me.publicKbnField
            End Get
            Set
                ' Assigning False here writes an explicit false only if publicKbnSpecified is also
                ' True; otherwise the element is left out.
                Me.publicKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property publicKbnSpecified() As Boolean
            Get
                Return Me.publicKbnFieldSpecified
            End Get
            Set
                Me.publicKbnFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property sashihikiShikyugaku() As Decimal
            Get
                Return Me.sashihikiShikyugakuField
            End Get
            Set
                Me.sashihikiShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sashihikiShikyugakuSpecified() As Boolean
            Get
                Return Me.sashihikiShikyugakuFieldSpecified
            End Get
            Set
                Me.sashihikiShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property shikyuDate() As Date
            Get
                Return Me.shikyuDateField
            End Get
            Set
                ' The Date's time part is kept as given; no truncation to the day happens in this
                ' setter.
                Me.shikyuDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shikyuDateSpecified() As Boolean
            Get
                Return Me.shikyuDateFieldSpecified
            End Get
            Set
                Me.shikyuDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property souShikyugaku() As Decimal
            Get
                Return Me.souShikyugakuField
            End Get
            Set
                Me.souShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property souShikyugakuSpecified() As Boolean
            Get
                Return Me.souShikyugakuFieldSpecified
            End Get
            Set
                ' Deserialization sets this True only when a souShikyugaku element is read;
                ' otherwise souShikyugaku stays at 0 and this stays False.
                Me.souShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property taxKbn() As String
            Get
                Return Me.taxKbnField
            End Get
            Set
                Me.taxKbnField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class company
        
        ''' <summary>
        ''' A company entry. employeeCount is its only value-type member, so it alone has a
        ''' Specified flag; the four string members are omitted when Nothing.
        ''' </summary>
        Private companyKbnField As String
        
        Private companyNameField As String
        
        Private companyNameRubyField As String
        
        ''' <summary>
        ''' employeeCount is stored as given and is not checked against any array or list length, so
        ''' it can differ from the number of records a caller holds.
        ''' </summary>
        Private employeeCountField As Integer
        
        Private employeeCountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Partial lets another file add members to company without editing this one. Any public
        ''' read/write property added that way would also be picked up by XmlSerializer unless
        ''' marked XmlIgnore.
        ''' </summary>
        Private groupIDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyKbn() As String
            Get
                Return Me.companyKbnField
            End Get
            Set
                Me.companyKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property companyNameRuby() As String
            Get
                Return Me.companyNameRubyField
            End Get
            Set
                Me.companyNameRubyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property employeeCount() As Integer
            Get
                Return Me.employeeCountField
            End Get
            Set
                Me.employeeCountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property employeeCountSpecified() As Boolean
            Get
                Return Me.employeeCountFieldSpecified
            End Get
            Set
                ' Set this True together with employeeCount whenever the count should be sent,
                ' including a count of 0.
                Me.employeeCountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property groupID() As String
            Get
                Return Me.groupIDField
            End Get
            Set
                Me.groupIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/"),  _
     System.Xml.Serialization.XmlInclude(GetType(appliUseInfo)),  _
     System.Xml.Serialization.XmlInclude(GetType(bonusResultData)),  _
     System.Xml.Serialization.XmlInclude(GetType(payResultData)),  _
     System.Xml.Serialization.XmlInclude(GetType(employeeType)),  _
     System.Xml.Serialization.XmlInclude(GetType(employeeList)),  _
     System.Xml.Serialization.XmlInclude(GetType(companyInfo)),  _
     System.Xml.Serialization.XmlInclude(GetType(companyList))>  _
    Partial Public Class resultData
        
        ''' <summary>
        ''' Base for the result types, holding returnCD and returnMsg for every subclass. The
        ''' XmlInclude list on this class lets XmlSerializer read and write the listed derived types
        ''' where a resultData is declared, tagging each with xsi:type. A subclass left off that
        ''' list makes the serializer throw when it meets one through a resultData-typed member.
        ''' </summary>
        Private returnCDField As String
        
        ''' <summary>
        ''' returnMsg is only carried along; nothing here reads it or ties it to returnCD.
        ''' </summary>
        Private returnMsgField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property returnCD() As String
            Get
                ' returnCD is a String, so the code is kept exactly as sent, leading zeros
                ' included, with no parsing to a number.
                Return Me.returnCDField
            End Get
            Set
                Me.returnCDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property returnMsg() As String
            Get
                Return Me.returnMsgField
            End Get
            Set
                Me.returnMsgField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class bonusResultData
        Inherits Global.Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData
        
        ''' <summary>
        ''' Adds only a bonusHeader array to the inherited returnCD and returnMsg; unlike bonusData,
        ''' this type has no bonusDetail array. XmlSerializer writes the inherited members before
        ''' this one.
        ''' </summary>
        Private bonusHeaderField() As bonusHeader
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("bonusHeader", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property bonusHeader() As bonusHeader()
            Get
                ' As with the other arrays, IsNullable:=true makes a Nothing entry appear as a nil
                ' bonusHeader element rather than vanish.
                Return Me.bonusHeaderField
            End Get
            Set
                Me.bonusHeaderField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class appliUseInfo
        Inherits Global.Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData
        
        ''' <summary>
        ''' Adds a single Boolean, appliUseKbn, to the inherited pair. As with the other Boolean
        ''' members, False after reading may mean the element was absent unless
        ''' appliUseKbnFieldSpecified is True.
        ''' </summary>
        Private appliUseKbnField As Boolean
        
        Private appliUseKbnFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property appliUseKbn() As Boolean
            Get
                Return Me.appliUseKbnField
            End Get
            Set
                Me.appliUseKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property appliUseKbnSpecified() As Boolean
            Get
                Return Me.appliUseKbnFieldSpecified
            End Get
            Set
                Me.appliUseKbnFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class payData
        
        ''' <summary>
        ''' One pay submission, the counterpart of bonusData. It pairs nen with tsuki where
        ''' bonusData pairs nen with kai, and holds payDetail and payHeader arrays mapped the same
        ''' way as bonusData's arrays.
        ''' </summary>
        Private commentField As String
        
        Private nenField As Integer
        
        Private nenFieldSpecified As Boolean
        
        ''' <summary>
        ''' Repeated payDetail elements appear directly inside this type's element with no wrapper;
        ''' a Nothing array writes none.
        ''' </summary>
        Private payDetailField() As payDetail
        
        ''' <summary>
        ''' IsNullable:=true lets a Nothing payHeader entry be written as an element marked xsi:nil,
        ''' keeping the element count equal to the array length.
        ''' </summary>
        Private payHeaderField() As payHeader
        
        ''' <summary>
        ''' tsuki defaults to 0 and is written only while tsukiFieldSpecified is True.
        ''' </summary>
        Private tsukiField As Integer
        
        ''' <summary>
        ''' Independent of nenFieldSpecified, so tsuki can be sent alone or together with nen.
        ''' </summary>
        Private tsukiFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nen() As Integer
            Get
                Return Me.nenField
            End Get
            Set
                Me.nenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nenSpecified() As Boolean
            Get
                Return Me.nenFieldSpecified
            End Get
            Set
                Me.nenFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("payDetail", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property payDetail() As payDetail()
            Get
                Return Me.payDetailField
            End Get
            Set
                Me.payDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("payHeader", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property payHeader() As payHeader()
            Get
                Return Me.payHeaderField
            End Get
            Set
                Me.payHeaderField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tsuki() As Integer
            Get
                Return Me.tsukiField
            End Get
            Set
                Me.tsukiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tsukiSpecified() As Boolean
            Get
                Return Me.tsukiFieldSpecified
            End Get
            Set
                ' Clearing this omits tsuki from output but leaves its stored value in place for a
                ' later send.
                Me.tsukiFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class payDetail
        
        ''' <summary>
        ''' One pay line item, shaped exactly like bonusDetail. A copy between the two needs each
        ''' member and each Specified flag moved by hand, since neither type converts to the other.
        ''' </summary>
        Private employeeCDField As String
        
        Private itemKbnField As String
        
        Private itemNameField As String
        
        Private itemValueField As Decimal
        
        ''' <summary>
        ''' Copying itemValue without this flag loses the amount on output, because the flag decides
        ''' whether the element is written.
        ''' </summary>
        Private itemValueFieldSpecified As Boolean
        
        Private locationNoField As Integer
        
        Private locationNoFieldSpecified As Boolean
        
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
        Public Property itemKbn() As String
            Get
                Return Me.itemKbnField
            End Get
            Set
                Me.itemKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemName() As String
            Get
                Return Me.itemNameField
            End Get
            Set
                Me.itemNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemValue() As Decimal
            Get
                Return Me.itemValueField
            End Get
            Set
                Me.itemValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemValueSpecified() As Boolean
            Get
                Return Me.itemValueFieldSpecified
            End Get
            Set
                Me.itemValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property locationNo() As Integer
            Get
                Return Me.locationNoField
            End Get
            Set
                ' locationNo is stored as given, and it is sent only once locationNoSpecified is
                ' set True.
                Me.locationNoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property locationNoSpecified() As Boolean
            Get
                Return Me.locationNoFieldSpecified
            End Get
            Set
                Me.locationNoFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class payHeader
        
        ''' <summary>
        ''' One employee's pay summary, with every member of bonusHeader plus tsukinHi and its
        ''' Specified flag. Code that copies between a payHeader and a bonusHeader has to handle
        ''' tsukinHi separately, because bonusHeader has nowhere to put it.
        ''' </summary>
        Private commentField As String
        
        Private employeeCDField As String
        
        Private employeeKbnNameField As String
        
        Private employeeNameField As String
        
        Private employeeNameRubyField As String
        
        Private errMsgField As String
        
        Private etcGokeiField As Decimal
        
        Private etcGokeiFieldSpecified As Boolean
        
        Private fuyoSuuField As Integer
        
        Private fuyoSuuFieldSpecified As Boolean
        
        Private hikazeiSogakuField As Decimal
        
        Private hikazeiSogakuFieldSpecified As Boolean
        
        Private kazeiSogakuField As Decimal
        
        Private kazeiSogakuFieldSpecified As Boolean
        
        Private koujyoSokeiField As Decimal
        
        Private koujyoSokeiFieldSpecified As Boolean
        
        Private nenkanSouShikyugakuField As Decimal
        
        Private nenkanSouShikyugakuFieldSpecified As Boolean
        
        Private publicKbnField As Boolean
        
        Private publicKbnFieldSpecified As Boolean
        
        Private sashihikiShikyugakuField As Decimal
        
        Private sashihikiShikyugakuFieldSpecified As Boolean
        
        Private shikyuDateField As Date
        
        Private shikyuDateFieldSpecified As Boolean
        
        Private souShikyugakuField As Decimal
        
        Private souShikyugakuFieldSpecified As Boolean
        
        Private taxKbnField As String
        
        ''' <summary>
        ''' tsukinHi is the one member bonusHeader lacks; like the other totals it defaults to 0 and
        ''' is a Decimal with exact base-ten digits.
        ''' </summary>
        Private tsukinHiField As Decimal
        
        ''' <summary>
        ''' Written only when True, like every other Specified flag in this file.
        ''' </summary>
        Private tsukinHiFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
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
        Public Property employeeKbnName() As String
            Get
                Return Me.employeeKbnNameField
            End Get
            Set
                Me.employeeKbnNameField = value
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
        Public Property employeeNameRuby() As String
            Get
                Return Me.employeeNameRubyField
            End Get
            Set
                Me.employeeNameRubyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property errMsg() As String
            Get
                Return Me.errMsgField
            End Get
            Set
                Me.errMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property etcGokei() As Decimal
            Get
                Return Me.etcGokeiField
            End Get
            Set
                Me.etcGokeiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property etcGokeiSpecified() As Boolean
            Get
                Return Me.etcGokeiFieldSpecified
            End Get
            Set
                Me.etcGokeiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fuyoSuu() As Integer
            Get
                Return Me.fuyoSuuField
            End Get
            Set
                Me.fuyoSuuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fuyoSuuSpecified() As Boolean
            Get
                Return Me.fuyoSuuFieldSpecified
            End Get
            Set
                Me.fuyoSuuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property hikazeiSogaku() As Decimal
            Get
                Return Me.hikazeiSogakuField
            End Get
            Set
                Me.hikazeiSogakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property hikazeiSogakuSpecified() As Boolean
            Get
                Return Me.hikazeiSogakuFieldSpecified
            End Get
            Set
                Me.hikazeiSogakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property kazeiSogaku() As Decimal
            Get
                Return Me.kazeiSogakuField
            End Get
            Set
                Me.kazeiSogakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property kazeiSogakuSpecified() As Boolean
            Get
                Return Me.kazeiSogakuFieldSpecified
            End Get
            Set
                Me.kazeiSogakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property koujyoSokei() As Decimal
            Get
                Return Me.koujyoSokeiField
            End Get
            Set
                Me.koujyoSokeiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property koujyoSokeiSpecified() As Boolean
            Get
                Return Me.koujyoSokeiFieldSpecified
            End Get
            Set
                Me.koujyoSokeiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nenkanSouShikyugaku() As Decimal
            Get
                Return Me.nenkanSouShikyugakuField
            End Get
            Set
                Me.nenkanSouShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nenkanSouShikyugakuSpecified() As Boolean
            Get
                Return Me.nenkanSouShikyugakuFieldSpecified
            End Get
            Set
                Me.nenkanSouShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property publicKbn() As Boolean
            Get
                Return Me.publicKbnField
            End Get
            Set
                ' Same three-state rule as bonusHeader's publicKbn: a False here is sent only
                ' while publicKbnSpecified is True.
                Me.publicKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property publicKbnSpecified() As Boolean
            Get
                Return Me.publicKbnFieldSpecified
            End Get
            Set
                Me.publicKbnFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property sashihikiShikyugaku() As Decimal
            Get
                Return Me.sashihikiShikyugakuField
            End Get
            Set
                Me.sashihikiShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sashihikiShikyugakuSpecified() As Boolean
            Get
                Return Me.sashihikiShikyugakuFieldSpecified
            End Get
            Set
                Me.sashihikiShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property shikyuDate() As Date
            Get
                Return Me.shikyuDateField
            End Get
            Set
                ' As in bonusHeader, shikyuDate is written only while shikyuDateSpecified is True;
                ' a value left at Date.MinValue with the flag True is written as that minimum
                ' date.
                Me.shikyuDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shikyuDateSpecified() As Boolean
            Get
                Return Me.shikyuDateFieldSpecified
            End Get
            Set
                Me.shikyuDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property souShikyugaku() As Decimal
            Get
                Return Me.souShikyugakuField
            End Get
            Set
                Me.souShikyugakuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property souShikyugakuSpecified() As Boolean
            Get
                Return Me.souShikyugakuFieldSpecified
            End Get
            Set
                Me.souShikyugakuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property taxKbn() As String
            Get
                Return Me.taxKbnField
            End Get
            Set
                Me.taxKbnField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property tsukinHi() As Decimal
            Get
                Return Me.tsukinHiField
            End Get
            Set
                Me.tsukinHiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tsukinHiSpecified() As Boolean
            Get
                ' Reading XML that lacks tsukinHi leaves this False and tsukinHi at 0.
                Return Me.tsukinHiFieldSpecified
            End Get
            Set
                Me.tsukinHiFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://ws.cloud.jalnorex.com/")>  _
    Partial Public Class payResultData
        Inherits Global.Jalnorex.Ixvorio.Common.UI.net.essamcloud.www.resultData
        
        ''' <summary>
        ''' Like bonusResultData but carrying payHeader items, with no payDetail array; the
        ''' inherited returnCD and returnMsg come first in its XML.
        ''' </summary>
        Private payHeaderField() As payHeader
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("payHeader", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property payHeader() As payHeader()
            Get
                ' Returns the live array reference, which stays Nothing until an array is
                ' assigned.
                Return Me.payHeaderField
            End Get
            Set
                Me.payHeaderField = value
            End Set
        End Property
    End Class
    
End Namespace
