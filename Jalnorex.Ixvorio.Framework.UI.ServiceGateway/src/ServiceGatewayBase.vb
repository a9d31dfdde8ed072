Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Jalnorex.Ixvorio.Framework.Data

Namespace UI.ServiceGateway

    ''' <summary>
    ''' Base of the service gateways. Invoke calls, in process, the business logic class named like
    ''' the gateway less "GW" (XxxLogicGW -> XxxLogic), in the namespace and assembly of the same
    ''' subsystem with ".UI.ServiceGateway" replaced by ".BusinessLogic" (Common.UI.ServiceGateway.dll
    ''' -> Common.BusinessLogic.dll, loaded by file name from the gateway assembly's folder; a class
    ''' not found there is looked for in the gateway's own assembly).
    ''' </summary>
    Public MustInherit Class ServiceGatewayBase

        Private Const GatewayPart As String = ".UI.ServiceGateway"
        Private Const LogicPart As String = ".BusinessLogic"

        Private Shared ReadOnly s_LogicTypes As New Dictionary(Of Type, Type)

        Protected Sub New()
        End Sub

        ''' <summary>
        ''' Creates the logic class and calls its public method methodName with a copy of userContext first,
        ''' then args in order; returns the method's result (Nothing for a Sub). The overload is
        ''' chosen by the number and types of the arguments (a single Nothing passed for args is one
        ''' Nothing argument). A logic method without the context parameter gets args alone. An
        ''' exception of the logic reaches the caller as itself; a method the logic lacks throws
        ''' MissingMethodException.
        ''' </summary>
        Public Function Invoke(ByVal userContext As UserContextData, ByVal methodName As String, ByVal ParamArray args As Object()) As Object
            If args Is Nothing Then args = New Object() {Nothing}
            Dim logicType As Type = GetLogicType()
            Dim withContext As Object() = New Object(args.Length) {}
            ' The logic works on a copy, as across the service boundary this gateway stands for.
            withContext(0) = If(userContext Is Nothing, Nothing, userContext.Clone())
            Array.Copy(args, 0, withContext, 1, args.Length)

            Dim best As MethodInfo = Nothing
            Dim bestArgs As Object() = Nothing
            Dim bestScore As Integer = -1
            For Each m As MethodInfo In logicType.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
                If Not String.Equals(m.Name, methodName, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim ps As ParameterInfo() = m.GetParameters()
                Dim given As Object() = If(ps.Length > 0 AndAlso ps(0).ParameterType.IsAssignableFrom(GetType(UserContextData)), withContext, args)
                Dim score As Integer = Match(ps, given)
                If score < 0 Then Continue For
                If String.Equals(m.Name, methodName, StringComparison.Ordinal) Then score += 1
                If score > bestScore Then
                    best = m
                    bestArgs = given
                    bestScore = score
                End If
            Next
            If best Is Nothing Then
                Throw New MissingMethodException(String.Format("{0} has no method {1} taking {2} argument(s) after the user context.", logicType.FullName, methodName, args.Length))
            End If

            Dim values As Object() = ToParameterTypes(best.GetParameters(), bestArgs)
            Try
                Return best.Invoke(If(best.IsStatic, Nothing, Activator.CreateInstance(logicType)), values)
            Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                Throw
            End Try
        End Function

        ''' <summary>How well the arguments fit the parameters: -1 not at all, higher is closer.</summary>
        Private Shared Function Match(ByVal ps As ParameterInfo(), ByVal given As Object()) As Integer
            If given.Length > ps.Length Then Return -1
            For i As Integer = given.Length To ps.Length - 1
                If Not ps(i).IsOptional Then Return -1
            Next
            Dim score As Integer = 1
            For i As Integer = 0 To given.Length - 1
                Dim t As Type = ParamType(ps(i))
                Dim v As Object = given(i)
                If v Is Nothing Then
                    score += If(t.IsValueType, 1, 2)
                ElseIf v.GetType() Is t Then
                    score += 4
                ElseIf t.IsInstanceOfType(v) Then
                    score += 3
                ElseIf TypeOf v Is IConvertible AndAlso (t.IsPrimitive OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date) OrElse t.IsEnum) Then
                    score += 1
                Else
                    Return -1
                End If
            Next
            Return score * 2 - (ps.Length - given.Length)
        End Function

        ''' <summary>The arguments converted to the parameter types (as Visual Basic converts), optional ones filled with their defaults.</summary>
        Private Shared Function ToParameterTypes(ByVal ps As ParameterInfo(), ByVal given As Object()) As Object()
            Dim values As Object() = New Object(ps.Length - 1) {}
            For i As Integer = 0 To ps.Length - 1
                Dim t As Type = ParamType(ps(i))
                If i >= given.Length Then
                    values(i) = If(ps(i).DefaultValue Is DBNull.Value, Nothing, ps(i).DefaultValue)
                ElseIf given(i) Is Nothing Then
                    values(i) = If(t.IsValueType, Activator.CreateInstance(t), Nothing)
                ElseIf t.IsInstanceOfType(given(i)) Then
                    values(i) = given(i)
                Else
                    values(i) = Conversions.ChangeType(given(i), t)
                End If
            Next
            Return values
        End Function

        Private Shared Function ParamType(ByVal p As ParameterInfo) As Type
            Return If(p.ParameterType.IsByRef, p.ParameterType.GetElementType(), p.ParameterType)
        End Function

        ''' <summary>The logic class of this gateway (see the class summary); TypeLoadException when there is none.</summary>
        Private Function GetLogicType() As Type
            Dim gwType As Type = Me.GetType()
            SyncLock s_LogicTypes
                If s_LogicTypes.ContainsKey(gwType) Then Return s_LogicTypes(gwType)
            End SyncLock

            Dim name As String = gwType.Name
            If name.EndsWith("GW", StringComparison.Ordinal) Then name = name.Substring(0, name.Length - 2)
            Dim fullName As String = ReplacePart(gwType.Namespace, GatewayPart, LogicPart) & "." & name
            Dim gwAssembly As Assembly = gwType.Assembly
            Dim fileName As String = ReplacePart(Path.GetFileName(gwAssembly.Location), GatewayPart, LogicPart)
            Dim logicPath As String = Path.Combine(Path.GetDirectoryName(gwAssembly.Location), fileName)

            Dim logicType As Type = Nothing
            If File.Exists(logicPath) AndAlso Not String.Equals(logicPath, gwAssembly.Location, StringComparison.OrdinalIgnoreCase) Then
                logicType = Assembly.LoadFrom(logicPath).GetType(fullName, False, True)
            End If
            If logicType Is Nothing Then logicType = gwAssembly.GetType(fullName, False, True)
            If logicType Is Nothing Then
                Throw New TypeLoadException(String.Format("The business logic class {0} was not found ({1}).", fullName, fileName))
            End If

            SyncLock s_LogicTypes
                s_LogicTypes(gwType) = logicType
            End SyncLock
            Return logicType
        End Function

        ''' <summary>text with the last occurrence of part (any case) replaced by replacement.</summary>
        Private Shared Function ReplacePart(ByVal text As String, ByVal part As String, ByVal replacement As String) As String
            If text Is Nothing Then Return ""
            Dim i As Integer = text.LastIndexOf(part, StringComparison.OrdinalIgnoreCase)
            If i < 0 Then Return text
            Return text.Substring(0, i) & replacement & text.Substring(i + part.Length)
        End Function

    End Class

End Namespace
