''' <summary>
''' 本ソリューション内の例外のベースクラス
''' </summary>
Public Class Pap05CommonUIException
	Inherits Framework.Library.Pap05Exception

#Region "コンストラクタ"

	Public Sub New(ByVal message As String)
		MyBase.New(message)
	End Sub

	''' <summary>
	''' Keeps the caught exception as the inner exception, so its cause and stack trace stay
	''' available.
	''' </summary>
	Public Sub New(ByVal message As String, ByVal inner As System.Exception)
		MyBase.New(message, inner)
	End Sub

#End Region

   End Class
