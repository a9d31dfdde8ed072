Option Strict Off
Option Explicit On

Partial Public Class CmmBackupInfoData
    Inherits Global.System.Data.DataSet
    
    Partial Public Class M_CmmBackupInfoDataTable
        Inherits Global.System.Data.TypedTableBase(Of M_CmmBackupInfoRow)
        
        Private columnJimushoID As Global.System.Data.DataColumn
        
        Private columnBackupSakiYuriChk As Global.System.Data.DataColumn
        
        Private columnBackupSakiDriveChk As Global.System.Data.DataColumn
        
        Private columnDiscernmentID As Global.System.Data.DataColumn
        
        Private columnEncryptionKey As Global.System.Data.DataColumn
        
        Private columnIDPasswordKbn As Global.System.Data.DataColumn
        
        Private columnFolderID As Global.System.Data.DataColumn
        
        Private columnPassword As Global.System.Data.DataColumn
        
        Private columnBackupCapacityChk As Global.System.Data.DataColumn
        
        Private columnFileInfoChk As Global.System.Data.DataColumn
        
        Private columnYuiriURL As Global.System.Data.DataColumn
        
        Private columnYuiriUpdate As Global.System.Data.DataColumn
        
        Private columnYurBackupCapacity As Global.System.Data.DataColumn
        
        Private columnBackupDrive As Global.System.Data.DataColumn
        
        Private columnAutomaticStartingChk As Global.System.Data.DataColumn
        
        Private columnSundayChk As Global.System.Data.DataColumn
        
        Private columnSundayTime As Global.System.Data.DataColumn
        
        Private columnSundayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnMondayChk As Global.System.Data.DataColumn
        
        Private columnMondayTime As Global.System.Data.DataColumn
        
        Private columnMondayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnTuesdayChk As Global.System.Data.DataColumn
        
        Private columnTuesdayTime As Global.System.Data.DataColumn
        
        Private columnTuesdayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnWednesdayChk As Global.System.Data.DataColumn
        
        Private columnWednesdayTime As Global.System.Data.DataColumn
        
        Private columnWednesdayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnThursdayChk As Global.System.Data.DataColumn
        
        Private columnThursdayTime As Global.System.Data.DataColumn
        
        Private columnThursdayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnFridayChk As Global.System.Data.DataColumn
        
        Private columnFridayTime As Global.System.Data.DataColumn
        
        Private columnFridayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnSaturdayChk As Global.System.Data.DataColumn
        
        Private columnSaturdayTime As Global.System.Data.DataColumn
        
        Private columnSaturdayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnEverydayChk As Global.System.Data.DataColumn
        
        Private columnEverydayTime As Global.System.Data.DataColumn
        
        Private columnEverydayBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnShutdownChk As Global.System.Data.DataColumn
        
        Private columnCompulsionChk As Global.System.Data.DataColumn
        
        Private columnNendoKbn As Global.System.Data.DataColumn
        
        Private columnBackupSakiKbn As Global.System.Data.DataColumn
        
        Private columnShoriKbn As Global.System.Data.DataColumn
        
        Private columnRestorationKbn As Global.System.Data.DataColumn
        
        Private columnDeleteKbn As Global.System.Data.DataColumn
        
        Private columnExecutionChk As Global.System.Data.DataColumn
        
        Private columnBackupSakiHirobaChk As Global.System.Data.DataColumn
        
        Private columnHirobaEncryptionKey As Global.System.Data.DataColumn
        
        Private columnHirobaIDPasswordKbn As Global.System.Data.DataColumn
        
        Private columnHirobaUserID As Global.System.Data.DataColumn
        
        Private columnHirobaPassword As Global.System.Data.DataColumn
        
        Private columnKomonsakiLibChk As Global.System.Data.DataColumn
        
        Private columnJimushoFolderChk As Global.System.Data.DataColumn
        
        Private columnJimushoFolder As Global.System.Data.DataColumn
        
        Private columnAutoServiceChk As Global.System.Data.DataColumn
        
        Private columnAutomaticMyNumber As Global.System.Data.DataColumn
        
        Private columnRowVersion As Global.System.Data.DataColumn
        
        Private columnLastUpdateUserID As Global.System.Data.DataColumn
        
        Private columnLastUpdateTime As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ShoriKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShoriKbn
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RestorationKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRestorationKbn
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DeleteKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDeleteKbn
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ExecutionChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExecutionChk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BackupSakiHirobaChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupSakiHirobaChk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HirobaEncryptionKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHirobaEncryptionKey
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HirobaIDPasswordKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHirobaIDPasswordKbn
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HirobaUserIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHirobaUserID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property HirobaPasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHirobaPassword
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KomonsakiLibChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKomonsakiLibChk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property JimushoFolderChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJimushoFolderChk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property JimushoFolderColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJimushoFolder
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AutoServiceChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAutoServiceChk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AutomaticMyNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAutomaticMyNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RowVersionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRowVersion
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LastUpdateUserIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastUpdateUserID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LastUpdateTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastUpdateTime
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As M_CmmBackupInfoRow
            Get
                Return CType(Me.Rows(index),M_CmmBackupInfoRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event M_CmmBackupInfoRowChanging As M_CmmBackupInfoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event M_CmmBackupInfoRowChanged As M_CmmBackupInfoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event M_CmmBackupInfoRowDeleting As M_CmmBackupInfoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event M_CmmBackupInfoRowDeleted As M_CmmBackupInfoRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddM_CmmBackupInfoRow(ByVal row As M_CmmBackupInfoRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddM_CmmBackupInfoRow( _
                    ByVal JimushoID As String,  _
                    ByVal BackupSakiYuriChk As Boolean,  _
                    ByVal BackupSakiDriveChk As Boolean,  _
                    ByVal DiscernmentID As String,  _
                    ByVal EncryptionKey As String,  _
                    ByVal IDPasswordKbn As String,  _
                    ByVal FolderID As String,  _
                    ByVal Password As String,  _
                    ByVal BackupCapacityChk As Boolean,  _
                    ByVal FileInfoChk As Boolean,  _
                    ByVal YuiriURL As String,  _
                    ByVal YuiriUpdate As Date,  _
                    ByVal YurBackupCapacity As Decimal,  _
                    ByVal BackupDrive As String,  _
                    ByVal AutomaticStartingChk As Boolean,  _
                    ByVal SundayChk As Boolean,  _
                    ByVal SundayTime As Date,  _
                    ByVal SundayBackupSakiKbn As String,  _
                    ByVal MondayChk As Boolean,  _
                    ByVal MondayTime As Date,  _
                    ByVal MondayBackupSakiKbn As String,  _
                    ByVal TuesdayChk As Boolean,  _
                    ByVal TuesdayTime As Date,  _
                    ByVal TuesdayBackupSakiKbn As String,  _
                    ByVal WednesdayChk As Boolean,  _
                    ByVal WednesdayTime As Date,  _
                    ByVal WednesdayBackupSakiKbn As String,  _
                    ByVal ThursdayChk As Boolean,  _
                    ByVal ThursdayTime As Date,  _
                    ByVal ThursdayBackupSakiKbn As String,  _
                    ByVal FridayChk As Boolean,  _
                    ByVal FridayTime As Date,  _
                    ByVal FridayBackupSakiKbn As String,  _
                    ByVal SaturdayChk As Boolean,  _
                    ByVal SaturdayTime As Date,  _
                    ByVal SaturdayBackupSakiKbn As String,  _
                    ByVal EverydayChk As Boolean,  _
                    ByVal EverydayTime As Date,  _
                    ByVal EverydayBackupSakiKbn As String,  _
                    ByVal ShutdownChk As Boolean,  _
                    ByVal CompulsionChk As Boolean,  _
                    ByVal NendoKbn As Boolean,  _
                    ByVal BackupSakiKbn As String,  _
                    ByVal ShoriKbn As String,  _
                    ByVal RestorationKbn As Boolean,  _
                    ByVal DeleteKbn As Boolean,  _
                    ByVal ExecutionChk As Boolean,  _
                    ByVal BackupSakiHirobaChk As Boolean,  _
                    ByVal HirobaEncryptionKey As String,  _
                    ByVal HirobaIDPasswordKbn As String,  _
                    ByVal HirobaUserID As String,  _
                    ByVal HirobaPassword As String,  _
                    ByVal KomonsakiLibChk As Boolean,  _
                    ByVal JimushoFolderChk As Boolean,  _
                    ByVal JimushoFolder As String,  _
                    ByVal AutoServiceChk As Boolean,  _
                    ByVal AutomaticMyNumber As Boolean,  _
                    ByVal RowVersion() As Byte,  _
                    ByVal LastUpdateUserID As String,  _
                    ByVal LastUpdateTime As Date) As M_CmmBackupInfoRow
            Dim rowM_CmmBackupInfoRow As M_CmmBackupInfoRow = CType(Me.NewRow,M_CmmBackupInfoRow)
            Dim columnValuesArray() As Object = New Object() {JimushoID, BackupSakiYuriChk, BackupSakiDriveChk, DiscernmentID, EncryptionKey, IDPasswordKbn, FolderID, Password, BackupCapacityChk, FileInfoChk, YuiriURL, YuiriUpdate, YurBackupCapacity, BackupDrive, AutomaticStartingChk, SundayChk, SundayTime, SundayBackupSakiKbn, MondayChk, MondayTime, MondayBackupSakiKbn, TuesdayChk, TuesdayTime, TuesdayBackupSakiKbn, WednesdayChk, WednesdayTime, WednesdayBackupSakiKbn, ThursdayChk, ThursdayTime, ThursdayBackupSakiKbn, FridayChk, FridayTime, FridayBackupSakiKbn, SaturdayChk, SaturdayTime, SaturdayBackupSakiKbn, EverydayChk, EverydayTime, EverydayBackupSakiKbn, ShutdownChk, CompulsionChk, NendoKbn, BackupSakiKbn, ShoriKbn, RestorationKbn, DeleteKbn, ExecutionChk, BackupSakiHirobaChk, HirobaEncryptionKey, HirobaIDPasswordKbn, HirobaUserID, HirobaPassword, KomonsakiLibChk, JimushoFolderChk, JimushoFolder, AutoServiceChk, AutomaticMyNumber, RowVersion, LastUpdateUserID, LastUpdateTime}
            rowM_CmmBackupInfoRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowM_CmmBackupInfoRow)
            Return rowM_CmmBackupInfoRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByJimushoID(ByVal JimushoID As String) As M_CmmBackupInfoRow
            Return CType(Me.Rows.Find(New Object() {JimushoID}),M_CmmBackupInfoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As M_CmmBackupInfoDataTable = CType(MyBase.Clone,M_CmmBackupInfoDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New M_CmmBackupInfoDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnJimushoID = MyBase.Columns("JimushoID")
            Me.columnBackupSakiYuriChk = MyBase.Columns("BackupSakiYuriChk")
            Me.columnBackupSakiDriveChk = MyBase.Columns("BackupSakiDriveChk")
            Me.columnDiscernmentID = MyBase.Columns("DiscernmentID")
            Me.columnEncryptionKey = MyBase.Columns("EncryptionKey")
            Me.columnIDPasswordKbn = MyBase.Columns("IDPasswordKbn")
            Me.columnFolderID = MyBase.Columns("FolderID")
            Me.columnPassword = MyBase.Columns("Password")
            Me.columnBackupCapacityChk = MyBase.Columns("BackupCapacityChk")
            Me.columnFileInfoChk = MyBase.Columns("FileInfoChk")
            Me.columnYuiriURL = MyBase.Columns("YuiriURL")
            Me.columnYuiriUpdate = MyBase.Columns("YuiriUpdate")
            Me.columnYurBackupCapacity = MyBase.Columns("YurBackupCapacity")
            Me.columnBackupDrive = MyBase.Columns("BackupDrive")
            Me.columnAutomaticStartingChk = MyBase.Columns("AutomaticStartingChk")
            Me.columnSundayChk = MyBase.Columns("SundayChk")
            Me.columnSundayTime = MyBase.Columns("SundayTime")
            Me.columnSundayBackupSakiKbn = MyBase.Columns("SundayBackupSakiKbn")
            Me.columnMondayChk = MyBase.Columns("MondayChk")
            Me.columnMondayTime = MyBase.Columns("MondayTime")
            Me.columnMondayBackupSakiKbn = MyBase.Columns("MondayBackupSakiKbn")
            Me.columnTuesdayChk = MyBase.Columns("TuesdayChk")
            Me.columnTuesdayTime = MyBase.Columns("TuesdayTime")
            Me.columnTuesdayBackupSakiKbn = MyBase.Columns("TuesdayBackupSakiKbn")
            Me.columnWednesdayChk = MyBase.Columns("WednesdayChk")
            Me.columnWednesdayTime = MyBase.Columns("WednesdayTime")
            Me.columnWednesdayBackupSakiKbn = MyBase.Columns("WednesdayBackupSakiKbn")
            Me.columnThursdayChk = MyBase.Columns("ThursdayChk")
            Me.columnThursdayTime = MyBase.Columns("ThursdayTime")
            Me.columnThursdayBackupSakiKbn = MyBase.Columns("ThursdayBackupSakiKbn")
            Me.columnFridayChk = MyBase.Columns("FridayChk")
            Me.columnFridayTime = MyBase.Columns("FridayTime")
            Me.columnFridayBackupSakiKbn = MyBase.Columns("FridayBackupSakiKbn")
            Me.columnSaturdayChk = MyBase.Columns("SaturdayChk")
            Me.columnSaturdayTime = MyBase.Columns("SaturdayTime")
            Me.columnSaturdayBackupSakiKbn = MyBase.Columns("SaturdayBackupSakiKbn")
            Me.columnEverydayChk = MyBase.Columns("EverydayChk")
            Me.columnEverydayTime = MyBase.Columns("EverydayTime")
            Me.columnEverydayBackupSakiKbn = MyBase.Columns("EverydayBackupSakiKbn")
            Me.columnShutdownChk = MyBase.Columns("ShutdownChk")
            Me.columnCompulsionChk = MyBase.Columns("CompulsionChk")
            Me.columnNendoKbn = MyBase.Columns("NendoKbn")
            Me.columnBackupSakiKbn = MyBase.Columns("BackupSakiKbn")
            Me.columnShoriKbn = MyBase.Columns("ShoriKbn")
            Me.columnRestorationKbn = MyBase.Columns("RestorationKbn")
            Me.columnDeleteKbn = MyBase.Columns("DeleteKbn")
            Me.columnExecutionChk = MyBase.Columns("ExecutionChk")
            Me.columnBackupSakiHirobaChk = MyBase.Columns("BackupSakiHirobaChk")
            Me.columnHirobaEncryptionKey = MyBase.Columns("HirobaEncryptionKey")
            Me.columnHirobaIDPasswordKbn = MyBase.Columns("HirobaIDPasswordKbn")
            Me.columnHirobaUserID = MyBase.Columns("HirobaUserID")
            Me.columnHirobaPassword = MyBase.Columns("HirobaPassword")
            Me.columnKomonsakiLibChk = MyBase.Columns("KomonsakiLibChk")
            Me.columnJimushoFolderChk = MyBase.Columns("JimushoFolderChk")
            Me.columnJimushoFolder = MyBase.Columns("JimushoFolder")
            Me.columnAutoServiceChk = MyBase.Columns("AutoServiceChk")
            Me.columnAutomaticMyNumber = MyBase.Columns("AutomaticMyNumber")
            Me.columnRowVersion = MyBase.Columns("RowVersion")
            Me.columnLastUpdateUserID = MyBase.Columns("LastUpdateUserID")
            Me.columnLastUpdateTime = MyBase.Columns("LastUpdateTime")
        End Sub
        
    End Class
    
End Class
