Option Strict Off
Option Explicit On

Partial Public Class CmmBackupInfoData
    Inherits Global.System.Data.DataSet
    
    Partial Public Class M_CmmBackupInfoRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupCapacityChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupCapacityChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupCapacityChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property BackupCapacityChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.BackupCapacityChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupCapacityChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupCapacityChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NFileInfoChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.FileInfoChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FileInfoChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property FileInfoChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.FileInfoChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'FileInfoChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FileInfoChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NYuiriURL() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.YuiriURLColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YuiriURLColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property YuiriURL() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.YuiriURLColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'YuiriURL' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YuiriURLColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NYuiriUpdate() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.YuiriUpdateColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YuiriUpdateColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property YuiriUpdate() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.YuiriUpdateColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'YuiriUpdate' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YuiriUpdateColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NYurBackupCapacity() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.YurBackupCapacityColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YurBackupCapacityColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property YurBackupCapacity() As Decimal
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NDec(Me(Me.tableM_CmmBackupInfo.YurBackupCapacityColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'YurBackupCapacity' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.YurBackupCapacityColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupDrive() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupDriveColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupDriveColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property BackupDrive() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.BackupDriveColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupDrive' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupDriveColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NAutomaticStartingChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.AutomaticStartingChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.AutomaticStartingChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property AutomaticStartingChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.AutomaticStartingChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'AutomaticStartingChk' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.AutomaticStartingChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSundayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SundayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property SundayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.SundayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SundayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSundayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SundayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property SundayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.SundayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SundayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSundayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SundayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property SundayBackupSakiKbn() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.SundayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SundayBackupSakiKbn' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SundayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NMondayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.MondayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property MondayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.MondayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'MondayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NMondayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.MondayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property MondayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.MondayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'MondayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NMondayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.MondayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property MondayBackupSakiKbn() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.MondayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'MondayBackupSakiKbn' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.MondayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NTuesdayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.TuesdayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property TuesdayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.TuesdayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'TuesdayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NTuesdayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.TuesdayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property TuesdayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.TuesdayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'TuesdayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NTuesdayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.TuesdayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property TuesdayBackupSakiKbn() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.TuesdayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'TuesdayBackupSakiKbn' の値は DBNull で"& _ 
                            "す。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.TuesdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NWednesdayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.WednesdayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property WednesdayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.WednesdayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'WednesdayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NWednesdayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.WednesdayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property WednesdayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.WednesdayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'WednesdayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NWednesdayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.WednesdayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property WednesdayBackupSakiKbn() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.WednesdayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'WednesdayBackupSakiKbn' の値は DBNul"& _ 
                            "l です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.WednesdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NThursdayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ThursdayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property ThursdayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.ThursdayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ThursdayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NThursdayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ThursdayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property ThursdayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.ThursdayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ThursdayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NThursdayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ThursdayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property ThursdayBackupSakiKbn() As String
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.ThursdayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ThursdayBackupSakiKbn' の値は DBNu"& _ 
                            "ll です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ThursdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NFridayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.FridayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayChkColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property FridayChk() As Boolean
            Get
                Try 
                    Return Global.Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.FridayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'FridayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NFridayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.FridayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        Public Property FridayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.FridayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'FridayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayTimeColumn.ColumnName) = value
            End Set
        End Property
        
    End Class
    
End Class
