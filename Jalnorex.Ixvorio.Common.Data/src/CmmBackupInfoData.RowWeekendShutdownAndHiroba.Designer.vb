Option Strict Off
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class CmmBackupInfoData
    Inherits Global.System.Data.DataSet
    
    Partial Public Class M_CmmBackupInfoRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NFridayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.FridayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''金曜日夜間バックアップ先区分
        '''</summary>
        Public Property FridayBackupSakiKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.FridayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'FridayBackupSakiKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.FridayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSaturdayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SaturdayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''土曜日チェックフラグ
        '''</summary>
        Public Property SaturdayChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.SaturdayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SaturdayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSaturdayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SaturdayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''土曜日時間
        '''</summary>
        Public Property SaturdayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.SaturdayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SaturdayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NSaturdayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.SaturdayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''土曜日夜間バックアップ先区分
        '''</summary>
        Public Property SaturdayBackupSakiKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.SaturdayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'SaturdayBackupSakiKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.SaturdayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NEverydayChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.EverydayChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''毎日チェックフラグ
        '''</summary>
        Public Property EverydayChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.EverydayChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'EverydayChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NEverydayTime() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.EverydayTimeColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''毎日時間
        '''</summary>
        Public Property EverydayTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableM_CmmBackupInfo.EverydayTimeColumn.ColumnName),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'EverydayTime' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayTimeColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NEverydayBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.EverydayBackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''毎日夜間バックアップ先区分
        '''</summary>
        Public Property EverydayBackupSakiKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.EverydayBackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'EverydayBackupSakiKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.EverydayBackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NShutdownChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ShutdownChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ShutdownChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''シャットダウンチェックフラグ
        '''</summary>
        Public Property ShutdownChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.ShutdownChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ShutdownChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ShutdownChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NCompulsionChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.CompulsionChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.CompulsionChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''強制チェックフラグ
        '''</summary>
        Public Property CompulsionChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.CompulsionChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'CompulsionChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.CompulsionChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NNendoKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.NendoKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.NendoKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''年度区分
        '''</summary>
        Public Property NendoKbn() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.NendoKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'NendoKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.NendoKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupSakiKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupSakiKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''バックアップ先区分
        '''</summary>
        Public Property BackupSakiKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.BackupSakiKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupSakiKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NShoriKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ShoriKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ShoriKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''処理区分
        '''</summary>
        Public Property ShoriKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.ShoriKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ShoriKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ShoriKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NRestorationKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.RestorationKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.RestorationKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''復元区分フラグ
        '''</summary>
        Public Property RestorationKbn() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.RestorationKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'RestorationKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.RestorationKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NDeleteKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.DeleteKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.DeleteKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''削除区分
        '''</summary>
        Public Property DeleteKbn() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.DeleteKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'DeleteKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.DeleteKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NExecutionChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.ExecutionChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ExecutionChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''実行中フラグ
        '''</summary>
        Public Property ExecutionChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.ExecutionChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'ExecutionChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.ExecutionChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NBackupSakiHirobaChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.BackupSakiHirobaChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiHirobaChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''バックアップ先Hirobaチェックフラグ
        '''</summary>
        Public Property BackupSakiHirobaChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.BackupSakiHirobaChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'BackupSakiHirobaChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.BackupSakiHirobaChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NHirobaEncryptionKey() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.HirobaEncryptionKeyColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaEncryptionKeyColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''Hiroba暗号ｷｰ
        '''</summary>
        Public Property HirobaEncryptionKey() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.HirobaEncryptionKeyColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'HirobaEncryptionKey' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaEncryptionKeyColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NHirobaIDPasswordKbn() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.HirobaIDPasswordKbnColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaIDPasswordKbnColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''Hirobaのパスワード使用区分
        '''</summary>
        Public Property HirobaIDPasswordKbn() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.HirobaIDPasswordKbnColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'HirobaIDPasswordKbn' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaIDPasswordKbnColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NHirobaUserID() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.HirobaUserIDColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaUserIDColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''HirobaのユーザID
        '''</summary>
        Public Property HirobaUserID() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.HirobaUserIDColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'HirobaUserID' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaUserIDColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NHirobaPassword() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.HirobaPasswordColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaPasswordColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''Hirobaのパスワード
        '''</summary>
        Public Property HirobaPassword() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.HirobaPasswordColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'HirobaPassword' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.HirobaPasswordColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NKomonsakiLibChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.KomonsakiLibChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.KomonsakiLibChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''顧問先ライブラリチェックフラグ
        '''</summary>
        Public Property KomonsakiLibChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.KomonsakiLibChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'KomonsakiLibChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.KomonsakiLibChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NJimushoFolderChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.JimushoFolderChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoFolderChkColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''事務所フォルダチェックフラグ
        '''</summary>
        Public Property JimushoFolderChk() As Boolean
            Get
                Try 
                    Return NullReplace.NBool(Me(Me.tableM_CmmBackupInfo.JimushoFolderChkColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'JimushoFolderChk' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoFolderChkColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NJimushoFolder() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.JimushoFolderColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoFolderColumn.ColumnName) = value
            End Set
        End Property
        
        '''<summary>
        '''事務所フォルダ
        '''</summary>
        Public Property JimushoFolder() As String
            Get
                Try 
                    Return NullReplace.NStr(Me(Me.tableM_CmmBackupInfo.JimushoFolderColumn.ColumnName))
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("テーブル 'M_CmmBackupInfo' にある列 'JimushoFolder' の値は DBNull です。", e)
                End Try
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.JimushoFolderColumn.ColumnName) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NAutoServiceChk() As Object
            Get
                Return Me(Me.tableM_CmmBackupInfo.AutoServiceChkColumn.ColumnName)
            End Get
            Set
                Me(Me.tableM_CmmBackupInfo.AutoServiceChkColumn.ColumnName) = value
            End Set
        End Property
        
    End Class
    
End Class
