Namespace Data

    ''' <summary>A message of the message master.</summary>
    <Serializable()>
    Public Class MessageInfoData
        Public Property MessageID As String
        Public Property MessageTitle As String
        Public Property MessageContents As String
        ''' <summary>The level (Framework.UI.MessageLevel) as a number.</summary>
        Public Property MessageLevel As Integer
    End Class

    <Serializable()>
    Public Class MessageInfoCollection
        Inherits List(Of MessageInfoData)
    End Class

    ''' <summary>Replaces the placeholder Parameter of a message by ChangeString.</summary>
    <Serializable()>
    Public Class MessageParameter
        Public Property Parameter As String
        Public Property ChangeString As String
    End Class

    ''' <summary>The fixed guide texts of forms, by form ID.</summary>
    <Serializable()>
    Public Class FixGuideData
        Private ReadOnly m_Guides As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub SetGuideinfo(ByVal formID As String, ByVal guide As String)
            m_Guides(formID) = guide
        End Sub

        ''' <summary>The guide of the form, or "" if it has none.</summary>
        Public Function GetGuideinfo(ByVal formID As String) As String
            Dim guide As String = Nothing
            If formID IsNot Nothing AndAlso m_Guides.TryGetValue(formID, guide) Then Return guide
            Return ""
        End Function
    End Class

End Namespace
