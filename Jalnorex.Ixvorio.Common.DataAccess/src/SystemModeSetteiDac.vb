' Reads and writes a user's FormMode flag in M_FwkUser on the Pap05DB database. Each method opens
' its own connection and builds a parameterised text command with the configured timeout. It runs
' the command through a SqlDataAdapter into a new DataSet and returns that DataSet inside a
' SystemModeSetteiResultData. SqlExceptions are rewrapped as Pap05DBException, and the adapter,
' command and connection are disposed in Finally whether or not the call succeeds.
Imports System.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>システムモード設定に関わるデータアクセスを行う
''' </summary>
Public Class SystemModeSetteiDac
  Inherits Jalnorex.Ixvorio.Framework.DataAccess.DacBase

  ''' <summary>データ取得（M_FwkUser）
  ''' </summary>
  ''' <returns>検索終了時の値</returns>
  Public Function GetActionSettei(ByVal User As UserContextData) As SystemModeSetteiResultData
    Dim ResultData As New SystemModeSetteiResultData
    Dim CMD As SqlCommand = Nothing
    Dim ConnectClass As SqlConnection = Nothing
    Dim Adapter As SqlDataAdapter = Nothing
    Dim table As New DataSet()
    Try
      ConnectClass = Connection.Create("Pap05DB")

      CMD = ConnectClass.CreateCommand()
      CMD.CommandType = CommandType.Text
      CMD.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
      CMD.CommandText = "select FormMode from M_FwkUser where UserID = @UserID"
      ' With a size of 15 on a VarChar parameter, a longer UserID is truncated to 15 characters
      ' before it is sent.
      Dim param As SqlParameter = CMD.Parameters.Add("@UserID", SqlDbType.VarChar, 15)
      param.Value = User.User.UserID

      ' Because the connection is opened before Fill, Fill leaves it open afterwards, so the
      ' Dispose in Finally is what closes it.
      ConnectClass.Open()

      Adapter = New SqlDataAdapter(CMD)
      ' Rows land in a table named M_FwkUser; an unknown UserID gives an empty table rather than
      ' an error.
      Adapter.Fill(table, "M_FwkUser")
      ResultData.SetteiData = table
    Catch ex As SqlException
      ' Only SqlException is rewrapped; any other exception passes through unchanged once Finally
      ' has run.
      Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
    Finally
      ' Each object is null-checked because an exception can occur before it has been assigned.
      If Adapter IsNot Nothing Then
        Adapter.Dispose()
      End If
      If CMD IsNot Nothing Then
        CMD.Dispose()
      End If
      If ConnectClass IsNot Nothing Then
        ConnectClass.Dispose()
      End If
    End Try

    Return ResultData
  End Function

  ''' <summary>登録処理（M_FwkUser）
  ''' </summary>
  ''' <returns>検索終了時の値</returns>
  Public Function SetActionSettei(ByVal user As UserContextData, ByVal formMode As SystemModeSetteiData) As SystemModeSetteiResultData
    Dim ResultData As New SystemModeSetteiResultData
    Dim CMD As SqlCommand = Nothing
    Dim ConnectClass As SqlConnection = Nothing
    Dim Adapter As SqlDataAdapter = Nothing
    Dim table As New DataSet()
    Try
      ConnectClass = Connection.Create("Pap05DB")

      CMD = ConnectClass.CreateCommand()
      CMD.CommandType = CommandType.Text
      CMD.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
      ' JimushoID and UserID are set to the values they are matched on, so only FormMode and the
      ' last-update columns actually change. With no matching row, nothing is updated.
      CMD.CommandText = "update M_FwkUser set JimushoID = @JimushoID, UserID = @UserID, FormMode = @formMode, " & _
                                       "LastUpdateUserID = @userID, LastUpdateTime = getdate() " & _
                                       "where JimushoID = @JimushoID and UserID = @userID"
      Dim param As SqlParameter = CMD.Parameters.Add("@JimushoID", SqlDbType.VarChar, 10)
      param.Value = user.JimushoID
      param = CMD.Parameters.Add("@UserID", SqlDbType.VarChar, 15)
      param.Value = user.User.UserID
      param = CMD.Parameters.Add("@FormMode", SqlDbType.Bit)
      ' ReplaceOpen is bound as a bit, so FormMode stores this Boolean.
      param.Value = formMode.ReplaceOpen

      ConnectClass.Open()

      Adapter = New SqlDataAdapter(CMD)
      ' The update is executed by Fill; the DataSet handed back holds whatever Fill produced from
      ' the statement, not an affected-row count.
      Adapter.Fill(table, "M_FwkUseri")
      ResultData.SetteiData = table
    Catch ex As SqlException
      Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
    Finally
      If Adapter IsNot Nothing Then
        Adapter.Dispose()
      End If
      If CMD IsNot Nothing Then
        CMD.Dispose()
      End If
      If ConnectClass IsNot Nothing Then
        ConnectClass.Dispose()
      End If
    End Try

    Return ResultData
  End Function

End Class
