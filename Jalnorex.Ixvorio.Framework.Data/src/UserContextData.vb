Namespace Data

    ''' <summary>
    ''' The context every layer passes along: the signed-in user, the office, the chosen client
    ''' (Komonsaki) and the subsystem being worked on. Clone gives an independent deep copy.
    ''' </summary>
    <Serializable()>
    Public Class UserContextData

        Public Property JimushoID As String
        Public Property SubSystemID As String
        Public Property SubSystemVersion As Integer
        Public Property AuthKey As String
        ''' <summary>The group the context works in, and the group the user signed in with.</summary>
        Public Property GroupID As String
        Public Property LoginGroupID As String
        Public Property IsEtax As Boolean
        Public Property IsKanendo As Boolean
        Public Property User As UserInfo = New UserInfo()
        Public Property Komonsaki As KomonsakiSelectData = New KomonsakiSelectData()

        ''' <summary>A copy that shares no object with this context.</summary>
        Public Function Clone() As UserContextData
            Dim copy As UserContextData = DirectCast(MemberwiseClone(), UserContextData)
            If User IsNot Nothing Then copy.User = User.Clone()
            If Komonsaki IsNot Nothing Then copy.Komonsaki = Komonsaki.Clone()
            Return copy
        End Function

        ''' <summary>The signed-in user.</summary>
        <Serializable()>
        Public Class UserInfo
            Public Property UserID As String
            ''' <summary>"0" for the office's own staff group.</summary>
            Public Property GroupKbn As String
            Public Property IsKomonsakiUser As Boolean

            Friend Function Clone() As UserInfo
                Return DirectCast(MemberwiseClone(), UserInfo)
            End Function
        End Class

    End Class

End Namespace
