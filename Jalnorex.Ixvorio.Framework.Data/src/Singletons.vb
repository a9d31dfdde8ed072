Imports System.IO

Namespace Data

    ''' <summary>
    ''' Settings of the news/download service kept per user in a file under
    ''' %APPDATA%\JalnorexSoftware\ePAP\Download (one shared instance, loaded on first use).
    ''' </summary>
    Public Class DwldServiceData
        Private Shared s_Instance As DwldServiceData

        ''' <summary>Show only unread notices.</summary>
        Public Property InfoOnlyMidokuFlg As Boolean

        Public Shared ReadOnly Property Instance As DwldServiceData
            Get
                If s_Instance Is Nothing Then
                    s_Instance = New DwldServiceData()
                    s_Instance.InfoOnlyMidokuFlg = DwldFile.LoadFlag("DwldService", "InfoOnlyMidokuFlg", s_Instance.InfoOnlyMidokuFlg)
                End If
                Return s_Instance
            End Get
        End Property

        Public Sub Save()
            DwldFile.SaveFlag("DwldService", "InfoOnlyMidokuFlg", InfoOnlyMidokuFlg)
        End Sub
    End Class

    ''' <summary>Settings of the cloud news service, in the same folder (CloudDwldService.xml).</summary>
    Public Class CloudDwldServiceData
        Private Shared s_Instance As CloudDwldServiceData

        ''' <summary>Notify the user of new notices (True until the user turns it off).</summary>
        Public Property UseNoticeFlg As Boolean = True

        Public Shared ReadOnly Property Instance As CloudDwldServiceData
            Get
                If s_Instance Is Nothing Then
                    s_Instance = New CloudDwldServiceData()
                    s_Instance.UseNoticeFlg = DwldFile.LoadFlag("CloudDwldService", "UseNoticeFlg", s_Instance.UseNoticeFlg)
                End If
                Return s_Instance
            End Get
        End Property

        Public Sub Save()
            DwldFile.SaveFlag("CloudDwldService", "UseNoticeFlg", UseNoticeFlg)
        End Sub
    End Class

    ''' <summary>The notices the user has read: table 0 with NoticeKbn, NoticeID, UpdateTime.</summary>
    Public Class DwldNoticeCancelData
        Private Shared s_Instance As DwldNoticeCancelData
        Private Const FileName As String = "DwldNoticeCancel.xml"

        Public Property DwldNoticeCancelDs As DataSet

        Public Shared ReadOnly Property Instance As DwldNoticeCancelData
            Get
                If s_Instance Is Nothing Then s_Instance = New DwldNoticeCancelData With {.DwldNoticeCancelDs = DwldFile.LoadNotices(FileName)}
                Return s_Instance
            End Get
        End Property

        Public Sub Save()
            DwldFile.Save(DwldNoticeCancelDs, FileName)
        End Sub
    End Class

    ''' <summary>The dismissed notices of the second notice list.</summary>
    Public Class DwldNoticeCancelSubData
        Private Shared s_Instance As DwldNoticeCancelSubData
        Private Const FileName As String = "DwldNoticeCancelSub.xml"

        Public Property DwldNoticeCancelDs As DataSet

        Public Shared ReadOnly Property Instance As DwldNoticeCancelSubData
            Get
                If s_Instance Is Nothing Then s_Instance = New DwldNoticeCancelSubData With {.DwldNoticeCancelDs = DwldFile.LoadNotices(FileName)}
                Return s_Instance
            End Get
        End Property

        Public Sub Save()
            DwldFile.Save(DwldNoticeCancelDs, FileName)
        End Sub
    End Class

    ''' <summary>Reads and writes the download-service files as DataSet XML.</summary>
    Friend Module DwldFile
        Private Function FilePath(ByVal name As String) As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "Download", name)
        End Function

        Friend Function Load(ByVal name As String) As DataSet
            Dim ds As New DataSet()
            If File.Exists(FilePath(name)) Then ds.ReadXml(FilePath(name), XmlReadMode.ReadSchema)
            Return ds
        End Function

        ''' <summary>The notice table, with the columns the notice screen writes if the file is new.</summary>
        Friend Function LoadNotices(ByVal name As String) As DataSet
            Dim ds As DataSet = Load(name)
            If ds.Tables.Count = 0 Then
                Dim table As DataTable = ds.Tables.Add("NoticeCancel")
                table.Columns.Add("NoticeKbn", GetType(String))
                table.Columns.Add("NoticeID", GetType(String))
                table.Columns.Add("UpdateTime", GetType(Date))
            End If
            Return ds
        End Function

        ''' <summary>The one flag of name.xml (column column of its first row); defaultValue when it has none.</summary>
        Friend Function LoadFlag(ByVal name As String, ByVal column As String, ByVal defaultValue As Boolean) As Boolean
            Dim ds As DataSet = Load(name & ".xml")
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return defaultValue
            Return CBool(ds.Tables(0).Rows(0)(column))
        End Function

        ''' <summary>Writes value as the one flag of name.xml (DataSet and table named name, column column).</summary>
        Friend Sub SaveFlag(ByVal name As String, ByVal column As String, ByVal value As Boolean)
            Dim ds As New DataSet(name)
            ds.Tables.Add(name).Columns.Add(column, GetType(Boolean))
            ds.Tables(0).Rows.Add(value)
            Save(ds, name & ".xml")
        End Sub

        Friend Sub Save(ByVal ds As DataSet, ByVal name As String)
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath(name)))
            ds.WriteXml(FilePath(name), XmlWriteMode.WriteSchema)
        End Sub
    End Module

End Namespace
