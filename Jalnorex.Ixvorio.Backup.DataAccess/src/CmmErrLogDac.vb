' Writes an exception and its whole chain of inner exceptions to the logger at Fatal level, after
' an optional extra message.
Imports System.Data.SqlClient

Imports System
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library

Public Class CmmErrLogDac

    Public Sub WriteErrLog(ByVal ArgEx As Exception, Optional ByVal ArgLogInf As String = "")


        If Trim(ArgLogInf) <> "" Then
            Logger.Instance.WriteLine(LogLevel.Fatal, ArgLogInf)
        End If
        Dim i As Integer
        Dim excp() As Exception
        ' Index 0 holds the outer exception. SetInnerException adds one entry per inner level, so
        ' two nested inner exceptions give entries 0 to 2, logged as ex.Message0 to ex.Message2.
        ReDim Preserve excp(0)
        excp(0) = ArgEx
        excp = SetInnerException(0, excp)
        For i = 0 To excp.Length - 1
            Logger.Instance.WriteLine(LogLevel.Fatal, "ex.Message" & i.ToString & ":" & excp(i).Message)
            Logger.Instance.WriteLine(LogLevel.Fatal, "ex.StackTrace" & i.ToString & ":" & excp(i).StackTrace)
        Next
    End Sub

    Public Function SetInnerException(ByVal ArgCnt As Integer, ByVal ArgEx() As Exception) As Exception()
        If ArgEx(ArgCnt).InnerException Is Nothing Then
            Return ArgEx
        End If

        Dim ret As Exception() = ArgEx
        ' ReDim Preserve builds a longer array. The recursion stops at the first exception that
        ' has no InnerException.
        ReDim Preserve ret(ArgCnt + 1)
        ret(ArgCnt + 1) = ArgEx(ArgCnt).InnerException

        Return SetInnerException(ArgCnt + 1, ret)
    End Function

End Class
