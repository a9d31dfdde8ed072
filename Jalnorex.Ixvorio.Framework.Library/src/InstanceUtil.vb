Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices

Namespace Library

    ''' <summary>
    ''' Creates classes of assemblies that the code names by file name, and calls their methods
    ''' by name. The assemblies are loaded from the program folder (PathInfo).
    ''' </summary>
    Public NotInheritable Class InstanceUtil

        ''' <summary>Where CreateInstance2 looks for the assembly: all are the program folder here.</summary>
        Public Enum PathType
            ExecutePath
            Library
            BinBase
        End Enum

        Private Sub New()
        End Sub

        Private Shared Function FindType(ByVal asm As Assembly, ByVal className As String) As Type
            Dim t As Type = asm.GetType(className, False, True)
            If t IsNot Nothing Then Return t
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
            End Try
            Return types.FirstOrDefault(Function(x) String.Equals(x.Name, className, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Shared Function Create(ByVal folder As String, ByVal assemblyFileName As String, ByVal className As String, ByVal args As Object()) As Object
            Dim asm As Assembly = Assembly.LoadFrom(Path.Combine(folder, assemblyFileName))
            Dim t As Type = FindType(asm, className)
            If t Is Nothing Then Return Nothing
            Return Activator.CreateInstance(t, If(args, New Object() {}))
        End Function

        ''' <summary>
        ''' An instance of className (full or simple name) from assemblyFileName in the program
        ''' folder, made with args for its constructor. Nothing when the assembly file or the class
        ''' is missing (another program of the suite that is not installed): the callers test for Nothing.
        ''' </summary>
        Public Shared Function CreateInstance(ByVal assemblyFileName As String, ByVal className As String, ByVal ParamArray args As Object()) As Object
            If Not File.Exists(Path.Combine(PathInfo.GetProgramFolder(), assemblyFileName)) Then Return Nothing
            Return Create(PathInfo.GetProgramFolder(), assemblyFileName, className, args)
        End Function

        ''' <summary>Like CreateInstance without constructor arguments (Nothing as well when the assembly file or the class is missing).</summary>
        Public Shared Function CreateInstance2(ByVal assemblyFileName As String, ByVal className As String) As Object
            Return CreateInstance2(assemblyFileName, className, PathType.ExecutePath, False, False)
        End Function

        ''' <summary>
        ''' Like CreateInstance without constructor arguments (Nothing when the assembly file or the
        ''' class is missing). pathType, isShadowCopy and isThrow are accepted as the callers give
        ''' them; every path type is the program folder here.
        ''' </summary>
        Public Shared Function CreateInstance2(ByVal assemblyFileName As String, ByVal className As String, ByVal pathType As PathType, ByVal isShadowCopy As Boolean, ByVal isThrow As Boolean) As Object
            Dim folder As String = PathInfo.GetProgramFolder()
            If Not File.Exists(Path.Combine(folder, assemblyFileName)) Then Return Nothing
            Return Create(folder, assemblyFileName, className, Nothing)
        End Function

        ''' <summary>
        ''' Calls the public method methodName of instance with args and returns its result. An
        ''' exception thrown by the method comes out as itself. No instance (CreateInstance2's
        ''' Nothing for a program that is not there) gives Nothing, which the callers read as
        ''' False / not set.
        ''' </summary>
        Public Shared Function ExcuteInstanceMethod(ByVal instance As Object, ByVal methodName As String, ByVal ParamArray args As Object()) As Object
            If instance Is Nothing Then Return Nothing
            Try
                Return instance.GetType().InvokeMember(methodName,
                    BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static,
                    Nothing, instance, If(args, New Object() {}))
            Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                Throw
            End Try
        End Function

    End Class

End Namespace
