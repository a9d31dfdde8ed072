' Reports whether a JimushoID has a non-empty AuthID in M_CmmNumberHokankoInfo. It opens its own
' connection from the "NMDB" setting rather than taking one from the caller.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersion("12.0.0")>
Public Class CmmNumberHokankoInfoDac
    Inherits DacBase

#Region "定数"
#End Region

    Public Sub New()

    End Sub

#Region "振替可否"
    ''' <summary>
    ''' 振替可否
    ''' </summary>
    ''' <param name="jimushoID">事務所ID</param>
    ''' <returns>True:可 | False:不可</returns>
    ''' <remarks></remarks>
    Public Function CanNumberHokanko(ByVal jimushoID As String) As Boolean
        Dim result As Boolean = False
        ' The Using block closes the connection when it is left, including when an exception
        ' propagates.
        Using con As SqlConnection = Framework.DataAccess.Connection.Create("NMDB")
            Dim Param As DacBase.ParameterCollection
            Dim AuthID As Object

            Param = New DacBase.ParameterCollection
            Param.Add("@JimushoID", jimushoID)

            con.Open()

            AuthID = MyBase.ExecScalar(con, Nothing _
                , "SELECT AuthID FROM M_CmmNumberHokankoInfo WHERE JimushoID = @JimushoID" _
                , Param, 0)

            ' The result stays False when no AuthID comes back or when NullReplace.NStr turns it
            ' into an empty string.
            If AuthID IsNot Nothing AndAlso Not String.IsNullOrEmpty(NullReplace.NStr(AuthID)) Then
                result = True
            End If
        End Using

        Return result
    End Function
#End Region

End Class
