Option Strict Off
Option Explicit On

' The pieces of the typed DataSet CmmBackupInfoData that its four designer files leave out:
' the DataSet's constructor and table, the table's constructor, the column accessors the row
' class reads, and the row-change event of the table.
Partial Public Class CmmBackupInfoData

    ''' <summary>
    ''' The DataSet's one typed table. The constructor creates it and Clone points it at the copy's
    ''' table, so the M_CmmBackupInfo property can return this field instead of searching Tables by
    ''' name.
    ''' </summary>
    Private tableM_CmmBackupInfo As M_CmmBackupInfoDataTable

    ''' <summary>
    ''' Builds the DataSet with its single table already added, so callers can fill M_CmmBackupInfo
    ''' right after construction. DataSetName is the name the DataSet carries, for example as the
    ''' root element when written as XML.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "CmmBackupInfoData"
        Me.tableM_CmmBackupInfo = New M_CmmBackupInfoDataTable()
        ' The table must be in Tables under the name "M_CmmBackupInfo". Clone finds the copy's
        ' table by that name, so a table kept only in the field would be lost from a copy.
        MyBase.Tables.Add(Me.tableM_CmmBackupInfo)
    End Sub

    ''' <summary>
    ''' Returns the field, not a lookup in Tables. On a copy it gives the copy's table only because
    ''' Clone resets the field.
    ''' </summary>
    Public ReadOnly Property M_CmmBackupInfo() As M_CmmBackupInfoDataTable
        Get
            Return Me.tableM_CmmBackupInfo
        End Get
    End Property

    ''' <summary>
    ''' MyBase.Clone copies the DataSet's structure without its rows, and the result is cast back to
    ''' CmmBackupInfoData. The private field of the copy is then read again from the copy's own
    ''' Tables, so M_CmmBackupInfo on the copy does not return some other table.
    ''' </summary>
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As CmmBackupInfoData = CType(MyBase.Clone(), CmmBackupInfoData)
        cln.tableM_CmmBackupInfo = CType(cln.Tables("M_CmmBackupInfo"), M_CmmBackupInfoDataTable)
        ' If the copy holds no table named "M_CmmBackupInfo", the field stays Nothing and InitVars
        ' is skipped. Otherwise InitVars is called on the copy's table before the copy is
        ' returned.
        If cln.tableM_CmmBackupInfo IsNot Nothing Then cln.tableM_CmmBackupInfo.InitVars()
        Return cln
    End Function

    ''' <summary>
    ''' Handler signature for row events of M_CmmBackupInfoDataTable. The second argument carries
    ''' the affected row and its DataRowAction.
    ''' </summary>
    Public Delegate Sub M_CmmBackupInfoRowChangeEventHandler(ByVal sender As Object, ByVal e As M_CmmBackupInfoRowChangeEvent)

    Partial Public Class M_CmmBackupInfoDataTable

        ''' <summary>
        ''' TableName is set first, so the table carries the name that the DataSet's Clone looks up.
        ''' InitClass runs between BeginInit and EndInit, and the table's initialization is
        ''' completed when EndInit is called.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "M_CmmBackupInfo"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Each accessor returns the same DataColumn field on every call. The row class indexes its
        ''' values through these columns, so renaming a column here without renaming its field
        ''' breaks the row's reads.
        ''' </summary>
        Public ReadOnly Property JimushoIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJimushoID
            End Get
        End Property

        Public ReadOnly Property BackupSakiYuriChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupSakiYuriChk
            End Get
        End Property

        Public ReadOnly Property BackupSakiDriveChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupSakiDriveChk
            End Get
        End Property

        Public ReadOnly Property DiscernmentIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDiscernmentID
            End Get
        End Property

        ''' <summary>
        ''' EncryptionKeyColumn and PasswordColumn are plain column accessors like the rest. Nothing
        ''' in this class handles their values.
        ''' </summary>
        Public ReadOnly Property EncryptionKeyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEncryptionKey
            End Get
        End Property

        Public ReadOnly Property IDPasswordKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDPasswordKbn
            End Get
        End Property

        Public ReadOnly Property FolderIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFolderID
            End Get
        End Property

        Public ReadOnly Property PasswordColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPassword
            End Get
        End Property

        Public ReadOnly Property BackupCapacityChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupCapacityChk
            End Get
        End Property

        Public ReadOnly Property FileInfoChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFileInfoChk
            End Get
        End Property

        Public ReadOnly Property YuiriURLColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYuiriURL
            End Get
        End Property

        Public ReadOnly Property YuiriUpdateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYuiriUpdate
            End Get
        End Property

        Public ReadOnly Property YurBackupCapacityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnYurBackupCapacity
            End Get
        End Property

        Public ReadOnly Property BackupDriveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupDrive
            End Get
        End Property

        Public ReadOnly Property AutomaticStartingChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAutomaticStartingChk
            End Get
        End Property

        ''' <summary>
        ''' Sunday through Saturday each have the same three columns: a Chk, a Time and a
        ''' BackupSakiKbn. A change to one day's columns usually has to be repeated for the other
        ''' six and for the Everyday set.
        ''' </summary>
        Public ReadOnly Property SundayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSundayChk
            End Get
        End Property

        Public ReadOnly Property SundayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSundayTime
            End Get
        End Property

        Public ReadOnly Property SundayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSundayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property MondayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMondayChk
            End Get
        End Property

        Public ReadOnly Property MondayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMondayTime
            End Get
        End Property

        Public ReadOnly Property MondayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMondayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property TuesdayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTuesdayChk
            End Get
        End Property

        Public ReadOnly Property TuesdayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTuesdayTime
            End Get
        End Property

        Public ReadOnly Property TuesdayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTuesdayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property WednesdayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWednesdayChk
            End Get
        End Property

        Public ReadOnly Property WednesdayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWednesdayTime
            End Get
        End Property

        Public ReadOnly Property WednesdayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWednesdayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property ThursdayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThursdayChk
            End Get
        End Property

        Public ReadOnly Property ThursdayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThursdayTime
            End Get
        End Property

        Public ReadOnly Property ThursdayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThursdayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property FridayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFridayChk
            End Get
        End Property

        Public ReadOnly Property FridayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFridayTime
            End Get
        End Property

        Public ReadOnly Property FridayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFridayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property SaturdayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSaturdayChk
            End Get
        End Property

        Public ReadOnly Property SaturdayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSaturdayTime
            End Get
        End Property

        Public ReadOnly Property SaturdayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSaturdayBackupSakiKbn
            End Get
        End Property

        ''' <summary>
        ''' Everyday has the same Chk, Time and BackupSakiKbn shape as the weekdays. It is a
        ''' separate set, alongside the seven per-day sets.
        ''' </summary>
        Public ReadOnly Property EverydayChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEverydayChk
            End Get
        End Property

        Public ReadOnly Property EverydayTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEverydayTime
            End Get
        End Property

        Public ReadOnly Property EverydayBackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEverydayBackupSakiKbn
            End Get
        End Property

        Public ReadOnly Property ShutdownChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnShutdownChk
            End Get
        End Property

        Public ReadOnly Property CompulsionChkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompulsionChk
            End Get
        End Property

        Public ReadOnly Property NendoKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNendoKbn
            End Get
        End Property

        ''' <summary>
        ''' This table-level BackupSakiKbn column is separate from the per-day BackupSakiKbn columns
        ''' above.
        ''' </summary>
        Public ReadOnly Property BackupSakiKbnColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBackupSakiKbn
            End Get
        End Property

    End Class

    ''' <summary>Row event argument of M_CmmBackupInfoDataTable.</summary>
    Public Class M_CmmBackupInfoRowChangeEvent
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' Row and action are read-only fields, fixed when the event argument is built. Every
        ''' handler sees the same values the raiser passed.
        ''' </summary>
        Private ReadOnly eventRow As M_CmmBackupInfoRow
        Private ReadOnly eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The action is a DataRowAction value such as Add, Change, Delete or Commit. Together with
        ''' the row, it tells a handler what happened to which row.
        ''' </summary>
        Public Sub New(ByVal row As M_CmmBackupInfoRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Returns the row exactly as passed to the constructor. No copy is made, so a handler that
        ''' edits it changes the row in the table.
        ''' </summary>
        Public ReadOnly Property Row() As M_CmmBackupInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
