Namespace Report.Engine

    ''' <summary>
    ''' Base of a report's edit class (e.g. Common.Report's CmmConfirmationSheetEdit): the report
    ''' controller makes one by its class name and calls OutputEdit with the engine and the item.
    ''' </summary>
    Public MustInherit Class EditBase

        Public MustOverride Sub OutputEdit(ByVal report As EngineBase, ByVal info As OutputInfoItem)

        ''' <summary>
        ''' Applies the item's print position to the page just opened. The Excel engine prints
        ''' the sheet where its page setup puts it, so there is no offset to apply.
        ''' </summary>
        Protected Overridable Sub PositionSetting(ByVal report As EngineBase, ByVal info As OutputInfoItem)
        End Sub

    End Class

End Namespace
