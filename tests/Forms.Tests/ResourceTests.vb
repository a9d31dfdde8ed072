Imports System.Reflection
Imports System.Resources
Imports Xunit

''' <summary>
''' Each form of Common.UI, Backup.UI and Pckaikei.UI that can be made without arguments loads
''' the icons, images and sheet layouts its InitializeComponent reads from its resources.
''' </summary>
Public Class ResourceTests

    <Fact>
    Public Sub EveryFormLoadsTheResourcesOfItsDesigner()
        Dim missing As New List(Of String)
        For Each asm As Assembly In {GetType(Jalnorex.Ixvorio.Common.UI.frmCmmTopMenu).Assembly,
                                     GetType(Jalnorex.Ixvorio.Backup.UI.frmCmmBackupRestoreMenu).Assembly,
                                     GetType(Jalnorex.Ixvorio.Pckaikei.UI.frmPckaikeiSetting).Assembly}
            For Each t As Type In asm.GetTypes()
                If t.IsAbstract OrElse Not GetType(Form).IsAssignableFrom(t) OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                Try
                    CType(Activator.CreateInstance(t), Form).Dispose()
                Catch ex As Exception
                    Dim inner As Exception = ex
                    While inner IsNot Nothing
                        If TypeOf inner Is MissingManifestResourceException Then missing.Add(t.Name & ": " & inner.Message)
                        inner = inner.InnerException
                    End While
                End Try
            Next
        Next
        Assert.Empty(missing)
    End Sub

End Class
