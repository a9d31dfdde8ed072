Option Strict Off
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class CmmBackupInfoData
    Inherits Global.System.Data.DataSet
    
    Partial Public Class M_CmmBackupInfoDataTable
        Inherits Global.System.Data.TypedTableBase(Of M_CmmBackupInfoRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnJimushoID = New Global.System.Data.DataColumn("JimushoID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJimushoID)
            Me.columnBackupSakiYuriChk = New Global.System.Data.DataColumn("BackupSakiYuriChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupSakiYuriChk)
            Me.columnBackupSakiDriveChk = New Global.System.Data.DataColumn("BackupSakiDriveChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupSakiDriveChk)
            Me.columnDiscernmentID = New Global.System.Data.DataColumn("DiscernmentID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDiscernmentID)
            Me.columnEncryptionKey = New Global.System.Data.DataColumn("EncryptionKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEncryptionKey)
            Me.columnIDPasswordKbn = New Global.System.Data.DataColumn("IDPasswordKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDPasswordKbn)
            Me.columnFolderID = New Global.System.Data.DataColumn("FolderID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFolderID)
            Me.columnPassword = New Global.System.Data.DataColumn("Password", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPassword)
            Me.columnBackupCapacityChk = New Global.System.Data.DataColumn("BackupCapacityChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupCapacityChk)
            Me.columnFileInfoChk = New Global.System.Data.DataColumn("FileInfoChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFileInfoChk)
            Me.columnYuiriURL = New Global.System.Data.DataColumn("YuiriURL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYuiriURL)
            Me.columnYuiriUpdate = New Global.System.Data.DataColumn("YuiriUpdate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYuiriUpdate)
            Me.columnYurBackupCapacity = New Global.System.Data.DataColumn("YurBackupCapacity", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnYurBackupCapacity)
            Me.columnBackupDrive = New Global.System.Data.DataColumn("BackupDrive", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupDrive)
            Me.columnAutomaticStartingChk = New Global.System.Data.DataColumn("AutomaticStartingChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAutomaticStartingChk)
            Me.columnSundayChk = New Global.System.Data.DataColumn("SundayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSundayChk)
            Me.columnSundayTime = New Global.System.Data.DataColumn("SundayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSundayTime)
            Me.columnSundayBackupSakiKbn = New Global.System.Data.DataColumn("SundayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSundayBackupSakiKbn)
            Me.columnMondayChk = New Global.System.Data.DataColumn("MondayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMondayChk)
            Me.columnMondayTime = New Global.System.Data.DataColumn("MondayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMondayTime)
            Me.columnMondayBackupSakiKbn = New Global.System.Data.DataColumn("MondayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMondayBackupSakiKbn)
            Me.columnTuesdayChk = New Global.System.Data.DataColumn("TuesdayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTuesdayChk)
            Me.columnTuesdayTime = New Global.System.Data.DataColumn("TuesdayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTuesdayTime)
            Me.columnTuesdayBackupSakiKbn = New Global.System.Data.DataColumn("TuesdayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTuesdayBackupSakiKbn)
            Me.columnWednesdayChk = New Global.System.Data.DataColumn("WednesdayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWednesdayChk)
            Me.columnWednesdayTime = New Global.System.Data.DataColumn("WednesdayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWednesdayTime)
            Me.columnWednesdayBackupSakiKbn = New Global.System.Data.DataColumn("WednesdayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWednesdayBackupSakiKbn)
            Me.columnThursdayChk = New Global.System.Data.DataColumn("ThursdayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThursdayChk)
            Me.columnThursdayTime = New Global.System.Data.DataColumn("ThursdayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThursdayTime)
            Me.columnThursdayBackupSakiKbn = New Global.System.Data.DataColumn("ThursdayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThursdayBackupSakiKbn)
            Me.columnFridayChk = New Global.System.Data.DataColumn("FridayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFridayChk)
            Me.columnFridayTime = New Global.System.Data.DataColumn("FridayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFridayTime)
            Me.columnFridayBackupSakiKbn = New Global.System.Data.DataColumn("FridayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFridayBackupSakiKbn)
            Me.columnSaturdayChk = New Global.System.Data.DataColumn("SaturdayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaturdayChk)
            Me.columnSaturdayTime = New Global.System.Data.DataColumn("SaturdayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaturdayTime)
            Me.columnSaturdayBackupSakiKbn = New Global.System.Data.DataColumn("SaturdayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaturdayBackupSakiKbn)
            Me.columnEverydayChk = New Global.System.Data.DataColumn("EverydayChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEverydayChk)
            Me.columnEverydayTime = New Global.System.Data.DataColumn("EverydayTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEverydayTime)
            Me.columnEverydayBackupSakiKbn = New Global.System.Data.DataColumn("EverydayBackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEverydayBackupSakiKbn)
            Me.columnShutdownChk = New Global.System.Data.DataColumn("ShutdownChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShutdownChk)
            Me.columnCompulsionChk = New Global.System.Data.DataColumn("CompulsionChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompulsionChk)
            Me.columnNendoKbn = New Global.System.Data.DataColumn("NendoKbn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNendoKbn)
            Me.columnBackupSakiKbn = New Global.System.Data.DataColumn("BackupSakiKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupSakiKbn)
            Me.columnShoriKbn = New Global.System.Data.DataColumn("ShoriKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShoriKbn)
            Me.columnRestorationKbn = New Global.System.Data.DataColumn("RestorationKbn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRestorationKbn)
            Me.columnDeleteKbn = New Global.System.Data.DataColumn("DeleteKbn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDeleteKbn)
            Me.columnExecutionChk = New Global.System.Data.DataColumn("ExecutionChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExecutionChk)
            Me.columnBackupSakiHirobaChk = New Global.System.Data.DataColumn("BackupSakiHirobaChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBackupSakiHirobaChk)
            Me.columnHirobaEncryptionKey = New Global.System.Data.DataColumn("HirobaEncryptionKey", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHirobaEncryptionKey)
            Me.columnHirobaIDPasswordKbn = New Global.System.Data.DataColumn("HirobaIDPasswordKbn", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHirobaIDPasswordKbn)
            Me.columnHirobaUserID = New Global.System.Data.DataColumn("HirobaUserID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHirobaUserID)
            Me.columnHirobaPassword = New Global.System.Data.DataColumn("HirobaPassword", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHirobaPassword)
            Me.columnKomonsakiLibChk = New Global.System.Data.DataColumn("KomonsakiLibChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKomonsakiLibChk)
            Me.columnJimushoFolderChk = New Global.System.Data.DataColumn("JimushoFolderChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJimushoFolderChk)
            Me.columnJimushoFolder = New Global.System.Data.DataColumn("JimushoFolder", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJimushoFolder)
            Me.columnAutoServiceChk = New Global.System.Data.DataColumn("AutoServiceChk", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAutoServiceChk)
            Me.columnAutomaticMyNumber = New Global.System.Data.DataColumn("AutomaticMyNumber", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAutomaticMyNumber)
            Me.columnRowVersion = New Global.System.Data.DataColumn("RowVersion", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRowVersion)
            Me.columnLastUpdateUserID = New Global.System.Data.DataColumn("LastUpdateUserID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastUpdateUserID)
            Me.columnLastUpdateTime = New Global.System.Data.DataColumn("LastUpdateTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastUpdateTime)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnJimushoID}, true))
            Me.columnJimushoID.AllowDBNull = false
            Me.columnJimushoID.Unique = true
            Me.CaseSensitive = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewM_CmmBackupInfoRow() As M_CmmBackupInfoRow
            Return CType(Me.NewRow,M_CmmBackupInfoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New M_CmmBackupInfoRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(M_CmmBackupInfoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.M_CmmBackupInfoRowChangedEvent) Is Nothing) Then
                RaiseEvent M_CmmBackupInfoRowChanged(Me, New M_CmmBackupInfoRowChangeEvent(CType(e.Row,M_CmmBackupInfoRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.M_CmmBackupInfoRowChangingEvent) Is Nothing) Then
                RaiseEvent M_CmmBackupInfoRowChanging(Me, New M_CmmBackupInfoRowChangeEvent(CType(e.Row,M_CmmBackupInfoRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.M_CmmBackupInfoRowDeletedEvent) Is Nothing) Then
                RaiseEvent M_CmmBackupInfoRowDeleted(Me, New M_CmmBackupInfoRowChangeEvent(CType(e.Row,M_CmmBackupInfoRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.M_CmmBackupInfoRowDeletingEvent) Is Nothing) Then
                RaiseEvent M_CmmBackupInfoRowDeleting(Me, New M_CmmBackupInfoRowChangeEvent(CType(e.Row,M_CmmBackupInfoRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveM_CmmBackupInfoRow(ByVal row As M_CmmBackupInfoRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As CmmBackupInfoData = New CmmBackupInfoData()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "M_CmmBackupInfoDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class M_CmmBackupInfoRow
        Inherits Global.System.Data.DataRow
        
        Private tableM_CmmBackupInfo As M_CmmBackupInfoDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableM_CmmBackupInfo = CType(Me.Table,M_CmmBackupInfoDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NJimushoID() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.JimushoIDColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoIDColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property JimushoID() As String
            Get
                Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.JimushoIDColumn.ColumnName))
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoIDColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupSakiYuriChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupSakiYuriChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiYuriChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property BackupSakiYuriChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.BackupSakiYuriChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupSakiYuriChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiYuriChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupSakiDriveChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupSakiDriveChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiDriveChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property BackupSakiDriveChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.BackupSakiDriveChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupSakiDriveChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiDriveChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NDiscernmentID() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.DiscernmentIDColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.DiscernmentIDColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property DiscernmentID() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.DiscernmentIDColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'DiscernmentID' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.DiscernmentIDColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NEncryptionKey() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.EncryptionKeyColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EncryptionKeyColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property EncryptionKey() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.EncryptionKeyColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'EncryptionKey' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EncryptionKeyColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NIDPasswordKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.IDPasswordKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.IDPasswordKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property IDPasswordKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.IDPasswordKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'IDPasswordKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.IDPasswordKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NFolderID() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.FolderIDColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FolderIDColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property FolderID() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.FolderIDColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'FolderID' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FolderIDColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NPassword() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.PasswordColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.PasswordColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.PasswordColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'Password' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.PasswordColumn.ColumnName) = value
            End Set
        End Property
        
    End Class
    
End Class
