Partial Friend Class CheckValve

    ''' <summary>
    ''' Row tags of the check valve's global-edit grid (the GEDataType of AddCheckBoxGridRow). Each
    ''' equals the jctcheckvalvelistItems value that the copy code (Select Case GEGrid.RowData)
    ''' looks for, so a ticked row copies its field group.
    ''' </summary>
    Private Enum GridRows
        ggrowCheckValveSpecCond = jctcheckvalvelistItems.jctcheckvalvelistSpecialCondition
        ''' <summary>The loss row ("Constant/Variable Loss Type"): copies the loss block.</summary>
        ggrowCheckValveLossValue = jctcheckvalvelistItems.jctcheckvalvelistLossType
        ggrowCurveFitConstants = jctcheckvalvelistItems.jctcheckvalvelistLossConstants
        ggrowCheckValveCda = jctcheckvalvelistItems.jctcheckvalvelistCdA
        ggrowCheckValveBaseArea = jctcheckvalvelistItems.jctcheckvalvelistBaseArea
        ggrowOptimizeFlag = jctcheckvalvelistItems.jctcheckvalvelistOptFlag
        ggrowCheckValveLossMultipliers = jctcheckvalvelistItems.jctcheckvalvelistLossMultipliers
        ggrowCheckValveDeltaPressure = jctcheckvalvelistItems.jctcheckvalvelistDeltaPressure
        ggrowCheckValveCloseVelocity = jctcheckvalvelistItems.jctcheckvalvelistCloseVelocity
        ggrowJctRefDensity = jctcheckvalvelistItems.jctcheckvalvelistRefDensity
    End Enum

End Class
