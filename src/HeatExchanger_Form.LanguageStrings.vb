' Holds English field-name constants and turns an English phrase into display text by passing it
' unchanged to LanguageObj.GetLangStringNoLangGroup and returning that call's result as it is, so
' the exact wording of each constant is the phrase the call receives, and editing a constant's
' text changes which phrase is looked up.
Partial Friend Class HeatExchanger_Form

    ' Field names that the close checks put in their messages. GetLanguageString gives each one in
    ' the output language. The texts follow the form's labels and the names of the constants.
    Private Const INT_CALCS_CUSTOM_IniSt_LBL_LOSS As String = "K"
    Private Const INT_CALCS_CUSTOM_IniSt_LBL_INITP As String = "Initial Pressure"
    Private Const INT_CALCS_CUSTOM_IniSt_MDOT As String = "Mass Flow Rate"
    Private Const INT_CALCS_CUSTOM_RawDataSt_Msg_DefinesLoss As String = "Loss Model"
    Private Const INT_HX_SPECWIN_LBL_HEATRANSCOEFF As String = "Overall Heat Transfer Coefficient"
    Private Const INT_HX_SPECWIN_LBL_METALCONDCOEF As String = "Wall Conduction Coefficient"
    Private Const INT_HX_SPECWIN_LBL_METALTHICKNESS As String = "Effective Conductive Length"
    Private Const INT_HX_SPECWIN_LBL_REFCONVECT As String = "Reference Convection Coefficient"
    Private Const INT_HX_SPECWIN_LBL_REFMASSFLOW As String = "Reference Mass Flow Rate"
    Private Const INT_HX_SPECWIN_LBL_REFDYNVIS As String = "Reference Dynamic Viscosity"
    Private Const INT_HX_SPECWIN_LBL_REYNOLDSRATIOEXP As String = "Reynolds Number Ratio Exponent"
    Private Const INT_HX_SPECWIN_LBL_SECCONVECT As String = "Secondary Convection Coefficient"
    Private Const INT_HX_SPECWIN_LBL_DESIGNFACTOR As String = "Design Factor"
    Private Const INT_HX_SPECWIN_LBL_VARIABLEHEATRATE As String = "Variable Heat Rate"
    Private Const INT_HX_SPECWIN_LBL_VARIABLEU As String = "Variable Overall Heat Transfer Coefficient"
    Private Const INT_SPECIFIC_HEAT As String = "Specific Heat"
    Private Const INT_SURFAVERY As String = "Heat Transfer Area"
    Private Const INT_USER_BASE_AREA As String = "Base Area"

    Private Function GetLanguageString(ByVal EnglishPhrase As String) As String
        Return LanguageObj.GetLangStringNoLangGroup(EnglishPhrase)
    End Function

End Class
