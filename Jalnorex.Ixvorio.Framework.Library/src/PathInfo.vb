Imports System.IO
Imports System.Reflection

Namespace Library

    ''' <summary>
    ''' Folders of the program. Every assembly sits in one output folder, the program folder
    ''' (the folder of this assembly's file), so the UI and BL assembly paths are that folder.
    ''' Each path ends with a separator.
    ''' </summary>
    Public NotInheritable Class PathInfo

        Private Sub New()
        End Sub

        ''' <summary>The program folder (the original location, not a shadow copy).</summary>
        Public Shared Function GetProgramFolder() As String
            Dim codeBase As New Uri(GetType(PathInfo).Assembly.CodeBase)
            Return Path.GetDirectoryName(codeBase.LocalPath)
        End Function

        Private Shared Function WithSeparator(ByVal folder As String) As String
            Return folder.TrimEnd(Path.DirectorySeparatorChar, "\"c) & Path.DirectorySeparatorChar
        End Function

        ''' <summary>The folder of the UI assemblies.</summary>
        Public Shared Function GetUIAssemblyPath(ByVal isFramework As Boolean) As String
            Return WithSeparator(GetProgramFolder())
        End Function

        ''' <summary>The folder of the business-logic assemblies.</summary>
        Public Shared Function GetBLAssemblyPath(ByVal isFramework As Boolean) As String
            Return WithSeparator(GetProgramFolder())
        End Function

        ''' <summary>The help folder (Help under the program folder).</summary>
        Public Shared Function GetHelpChmPath(Optional ByVal isFramework As Boolean = False) As String
            Return WithSeparator(Path.Combine(GetProgramFolder(), "Help"))
        End Function

        ''' <summary>
        ''' The folder of a subsystem's form templates: [ePAPFolder]\Application2\[subSystemID]\
        ''' (the program folder when the ePAPFolder setting is empty).
        ''' </summary>
        Public Shared Function GetCrfFilePath(ByVal isJapaneseEra As Boolean, ByVal subSystemID As String, ByVal version As Object, ByVal isFramework As Boolean) As String
            Dim root As String = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
            If root = "" Then root = GetProgramFolder()
            Return WithSeparator(Path.Combine(root, "Application2", subSystemID))
        End Function

    End Class

End Namespace
