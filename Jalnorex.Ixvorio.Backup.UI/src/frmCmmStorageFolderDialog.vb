' Lets the user pick a folder from a storage account's directory tree. On the first Load it
' fetches the tree through SmartStorageAPI and builds TreeView nodes recursively. On Shown it
' preselects the node that matches SelectedPath, or falls back to the root. SelectedPath is both
' the input and the output: OK writes the chosen node's path back into it without the leading
' backslash.
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Jalnorex.Ixvorio.Framework.UI


Public Class frmCmmStorageFolderDialog
    ''' <summary>
    ''' Stops the tree from being fetched and added a second time if Load runs again.
    ''' </summary>
    Private loadFlg As Boolean = False

    Public Property StorageAccount As String
    Public Property SelectedPath As String


    Private Sub frmCmmStorageFolderDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If loadFlg = True Then
            Return
        End If


        Dim apiUtil As New SmartStorageAPI

        Dim dirInfo As StorageDirectoryInfoModel = apiUtil.GetDirectoryInfo(Me.StorageAccount)
        ' Only code "00" builds the tree; any other code shows the message, leaves the tree empty
        ' and keeps loadFlg False.
        If dirInfo.ReturnCode <> "00" Then
            MsgBox(dirInfo.ReturnMessage)
            Return
        End If

        Dim rootNode As TreeNode = CreateNode(dirInfo.Node)
        Me.treSsFolder.Nodes.Add(rootNode)
        Me.treSsFolder.TopNode.ImageIndex = 0
        Me.treSsFolder.TopNode.SelectedImageIndex = 0
        loadFlg = True
    End Sub

    Private Sub frmCmmStorageFolderDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Node keys are full paths with a leading backslash, so a SelectedPath of "a\b" is looked
        ' up as "\a\b" at every depth of the tree.
        Dim sel As TreeNode = treSsFolder.Nodes.Find("\" & Me.SelectedPath, True).FirstOrDefault
        If sel Is Nothing Then
            treSsFolder.SelectedNode = treSsFolder.TopNode
        Else
            treSsFolder.SelectedNode = sel
        End If
        ' An empty tree leaves no node selected, so there is nothing to expand.
        If treSsFolder.SelectedNode IsNot Nothing Then
            treSsFolder.SelectedNode.Expand()
        End If
        treSsFolder.Select()
    End Sub

    ''' <summary>
    ''' Builds the tree depth-first; each node's Name holds the full path, which is the key Shown
    ''' searches by.
    ''' </summary>
    Private Function CreateNode(_node As NodeInfo) As TreeNode
        Dim node As New TreeNode()
        node.Text = _node.DirectoryName
        node.Name = _node.FullName
        node.ImageIndex = 1
        node.SelectedImageIndex = 1
        For Each child As NodeInfo In _node.ChildNode
            node.Nodes.Add(CreateNode(child))
        Next
        Return node
    End Function


    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no node selected, the dialog stays open.
        If Me.treSsFolder.SelectedNode Is Nothing Then
            Return
        End If
        ' Removes every leading backslash, so "\a\b" becomes "a\b", the same form that Shown
        ' expects as input.
        Me.SelectedPath = Me.treSsFolder.SelectedNode.Name.TrimStart("\"c)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
