''' <summary>The files the cloud service answers with after an upload (CloudUtil.ZipFileUpload).</summary>
Public Class FileListModel

    ''' <summary>A file or folder on the cloud service.</summary>
    Public Class FileModel
        ''' <summary>Its full path on the service.</summary>
        Public Property FullName As String
    End Class

    Public Property Files As New List(Of FileModel)

End Class
