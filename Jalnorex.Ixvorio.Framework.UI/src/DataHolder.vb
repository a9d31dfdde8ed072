Namespace UI

    ''' <summary>Base of the data a screen is handed by its opener (FormBase.DataHolder).</summary>
    <Serializable()>
    Public Class DataHolder
    End Class

    ''' <summary>A holder of loose values, in the order the opener adds them.</summary>
    <Serializable()>
    Public Class GeneralDataHolder
        Inherits DataHolder

        Public ReadOnly Property GeneralData As New ArrayList()
    End Class

End Namespace
