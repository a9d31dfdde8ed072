' Writes an exception and its full chain of inner exceptions to the error log. WriteErrLog builds
' the chain with SetInnerException, then logs each message and stack trace, numbered from 0 for
' the outermost.
Imports Jalnorex.Ixvorio.Framework.Library
Public Class CmmErrLogLogic
    Public Sub WriteErrLog(ByVal ArgEx As Exception, Optional ByVal ArgLogInf As String = "")
        ' The optional extra text is logged only when it is not blank after trimming.
        If Trim(ArgLogInf) <> "" Then
            Logger.Instance.WriteLine(LogLevel.Err, ArgLogInf)
        End If

        Dim Cnt As Integer
        Dim ExAry() As Exception
        ReDim Preserve ExAry(0)
        ExAry(0) = ArgEx
        ExAry = SetInnerException(0, ExAry)
        For Cnt = 0 To ExAry.Length - 1
            Logger.Instance.WriteLine(LogLevel.Err, "ex.Message" & Cnt.ToString & ":" & ExAry(Cnt).Message)
            Logger.Instance.WriteLine(LogLevel.Err, "ex.StackTrace" & Cnt.ToString & ":" & ExAry(Cnt).StackTrace)
        Next

    End Sub

    ''' <summary>
    ''' Recursively appends the InnerException of element ArgCnt until one has none; element ArgCnt
    ''' must exist. Example: ex wrapping A, which wraps B, gives {ex, A, B}, logged as indexes 0, 1
    ''' and 2.
    ''' </summary>
    Public Function SetInnerException(ByVal ArgCnt As Integer, ByVal ArgEx As Exception()) As Exception()
        If ArgEx(ArgCnt).InnerException Is Nothing Then
            Return ArgEx
        End If

        Dim RetAry() As Exception
        RetAry = ArgEx
        ' ReDim Preserve copies the elements into a longer array, making room for one more
        ' exception.
        ReDim Preserve RetAry(ArgCnt + 1)
        RetAry(ArgCnt + 1) = ArgEx(ArgCnt).InnerException
        Return SetInnerException(ArgCnt + 1, RetAry)
    End Function


End Class
