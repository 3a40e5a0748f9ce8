' Translates the plain-text labels typed into an Excel import sheet into the enum codes the change
' machinery uses, for both the kind of change and the pipe property it targets. Because Option
' Compare Text is set, every Select Case string match below ignores letter case, so "set equal to
' value" matches "Set equal to value", but any other difference in spelling or spacing does not.
' Both functions report bad text the same way: they set the ByRef ErrorFlag and return the enum
' value 0. They never clear ErrorFlag on success, so the caller must reset it before each call and
' check it afterwards.
Option Compare Text

Imports System.Web.UI.WebControls
Imports System.Xml.Serialization
Imports C1.C1Excel
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.Data.Filtering
Imports DevExpress.Charts.Model
Imports DevExpress.XtraEditors.Repository
Imports C1.Win.FlexGrid
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraPivotGrid.Data
Imports System.Windows.Documents
Imports System.Deployment.Application
Imports System.Windows.Forms
Imports CodeBase.ComponentData.ChangeCodeEnum


Partial Module ComponentData

#Region "Import from Excel - Private RTNs"

    ''' <summary>
    ''' Chooses the change code from the parameter's data kind (ParamChangeType 1, 2 or 3) and the
    ''' wording of the change-type cell. The same wording maps to different codes per kind. For
    ''' example, "Set equal to value" gives chngSetEqualTo for kind 1, chngSetIntegerTo for kind 2
    ''' and chngSetStringTo for kind 3.
    ''' </summary>
    Private Function GetExcelChangeCodeFromText(ByVal ParamChangeType As Integer, _
                                                      ByVal LocalString As String, _
                                                      ByRef ErrorFlag As ChangeObjErrorEnum) _
                                                      As ChangeCodeEnum

        ' This is read only after an inner Case has assigned it, because every unmatched path
        ' returns early.
        Dim NewChangeCode As ChangeCodeEnum

        ' Each kind accepts its own set of wordings. Percent change exists only for kind 1, so
        ' kind 2 with "Change by percent (+/-)" falls to the inner Case Else and is flagged
        ' invalid.
        Select Case ParamChangeType
            Case 1
                Select Case LocalString
                    Case "Set equal to value"
                        NewChangeCode = ChangeCodeEnum.chngSetEqualTo
                    Case "Change by value (+/-)"
                        NewChangeCode = ChangeCodeEnum.chngAddValue
                    Case "Change by percent (+/-)"
                        NewChangeCode = ChangeCodeEnum.chngAddValuePct
                    Case Else
                        ' An unknown wording for kind 1 is flagged. The returned 0 is only a
                        ' placeholder that callers should ignore once ErrorFlag is set.
                        ErrorFlag = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                        Return CType(0, ChangeCodeEnum)
                End Select
            ' Kind 2 offers only set and add-by-value, with integer variants of the codes.
            Case 2
                Select Case LocalString
                    Case "Set equal to value"
                        NewChangeCode = ChangeCodeEnum.chngSetIntegerTo
                    Case "Change by value (+/-)"
                        NewChangeCode = ChangeCodeEnum.chngAddIntegerValue
                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                        Return CType(0, ChangeCodeEnum)
                End Select
            ' Kind 3 works on strings and lists, so add and delete act on list entries rather than
            ' on numbers.
            Case 3
                Select Case LocalString
                    Case "Set equal to value"
                        NewChangeCode = ChangeCodeEnum.chngSetStringTo
                    Case "Add string to list"
                        NewChangeCode = ChangeCodeEnum.chngAddString
                    Case "Delete string from list"
                        NewChangeCode = ChangeCodeEnum.chngDeleteString
                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                        Return CType(0, ChangeCodeEnum)
                End Select
            ' Any ParamChangeType outside 1 to 3 is rejected before its text is looked at.
            Case Else
                ErrorFlag = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                Return CType(0, ChangeCodeEnum)
        End Select

        Return NewChangeCode

    End Function

    ''' <summary>
    ''' Maps the property-name cell of a pipe row to the parameter it changes. Most Case lines list
    ''' two labels, so either wording of the same property is accepted and yields the same
    ''' parameter.
    ''' </summary>
    Private Function GetExcelParamForPipe(ByVal LocalString As String, _
                                          ByRef ErrorFlag As ChangeObjErrorEnum) _
                                          As ChangeParamsEnum

        ' Matching is whole-string and case-insensitive under Option Compare Text. Order does not
        ' matter, because each label appears in only one Case.
        Select Case LocalString
            ''These properties are complete mirrics of the properties in the property window.  Additional data is included in parenthesis.
            Case "Design Factor - Additional Losses", "Design Factor - Pipe Fittings & Losses"
                Return ChangeParamsEnum.prmPipeDesignFctAddLoss
            Case "Design Factor - Friction", "Design Factor - Pipe Friction"
                Return ChangeParamsEnum.prmPipeDesignFct
            Case "Design Factor - Heat Transfer", "Design Factor - Pipe Heat Transfer"
                Return ChangeParamsEnum.prmPipeDesignFctHT
            Case "Duct Height (for rectangular ducts)", "Rectangular Duct Height"
                Return ChangeParamsEnum.prmPipeDuctHeight
            Case "Duct Width (for rectangular ducts)", "Rectangular Duct Width"
                Return ChangeParamsEnum.prmPipeDuctWidth
            ' "Fixed K Loss", "Additional K Factor" and, further down, "Specified Loss (fixed K
            ' value)" all map to prmPipeSpecifiedLoss. That gives three accepted labels for one
            ' parameter.
            Case "Fixed K Loss", "Additional K Factor"
                Return ChangeParamsEnum.prmPipeSpecifiedLoss
            Case "Flow Area (for non-circular pipes)", "Noncylindrical Pipe Flow Area"
                Return ChangeParamsEnum.prmPipeFlowArea
            Case "Initial Guess Flowrate", "Initial Flow Guess"
                Return ChangeParamsEnum.prmPipeInitialGuessFlowrate
            ' Only this single wording is accepted for inner diameter. There is no alternate label
            ' here.
            Case "Inner Diameter (for unspecified, cylindrical pipes)"
                Return ChangeParamsEnum.prmPipeID
            Case "Length"
                Return ChangeParamsEnum.prmPipeLength
            Case "Nominal Size Increment"
                Return ChangeParamsEnum.prmPipeNominalSizeInc
            ' The text in parentheses is part of the label, so it must be present in the cell for
            ' the row to match.
            Case "Nominal Size Set (must match text in Spec Window)", "Nominal Size Set (must match text in Pipe Property Window)"
                Return ChangeParamsEnum.prmPipeNominalSizeSet
            Case "Nominal Type Set (must match text in Spec Window)", "Nominal Type Set (must match text in Pipe Property Window)"
                Return ChangeParamsEnum.prmPipeNominalTypeSet
            Case "Pipe Name"
                Return ChangeParamsEnum.prmPipeName
            Case "Roughness Value (for unspecified friction models)"
                Return ChangeParamsEnum.prmPipeRoughnessValue
            Case "Scaling Factor", "ID Reduction (Scaling)"
                Return ChangeParamsEnum.prmPipeScaleFactor
            Case "Sizing/Cost Setting"
                Return ChangeParamsEnum.prmPipeOptLevel
            Case "Special Condition"
                Return ChangeParamsEnum.prmPipeSpecialCond
            Case "Specified Loss (fixed K value)"
                Return ChangeParamsEnum.prmPipeSpecifiedLoss
            Case "Wetted Perimeter (non-circular pipes)", "Noncylindrical Pipe Wetted Perimeter"
                Return ChangeParamsEnum.prmPipeWetPerim
                ''These properties are complete mirrics of the properties in the PIPELINE property window.  Additional data is included in parenthesis.
            Case "Heat Flux (also includes trace flux)", "External Heat Flux/Tracing Flux"
                ' From here on, the labels mirror the pipeline window's heat-transfer and
                ' environment properties.
                Return ChangeParamsEnum.prmPipeHeatFlux
            Case "Heat Rate", "External Heat Rate"
                Return ChangeParamsEnum.prmPipeHeatRate
            Case "Ambient Temperature"
                Return ChangeParamsEnum.prmPipeAmbTemp
            Case "Ambient Fluid Velocity"
                Return ChangeParamsEnum.prmPipeAmbVelocity
            Case "Soil Temperature", "Soil Surface Temperature"
                Return ChangeParamsEnum.prmPipeSoilTemp
            Case "Buried Pipe Depth"
                Return ChangeParamsEnum.prmPipeBuriedDepth
                ''In version 7.3.5 of the PIPELINE data module, the following two parameters were added.  These may not be editted on a pipe-by-pipe basis because
                ''the propeties are required to override values stored in the Pipeline Materials File.  When a materials class other than 1 is selected, these
                ''public variables now reflect the selected material's defaults.  The user may edit these values, but the edited values are used for all pipes
                ''of the given material class until another material class is selected.
            Case "Wall Thickness (for unspecified, cylindrical pipes)"
                ' These two labels are recognised here like the others, per the note above about
                ' how the values apply by material class.
                Return ChangeParamsEnum.prmPipeWallThickness
            Case "Modulus of Elasticity (for unspecified, cylindrical pipes)"
                Return ChangeParamsEnum.prmPipeModElasticity
            Case "User Specified Wavespeed"
                Return ChangeParamsEnum.prmPipeUserWavespeed
            Case "Convection Coefficient External"
                Return ChangeParamsEnum.prmPipeUserExtConvectionCoeff
            Case "Convection Coefficient Internal"
                Return ChangeParamsEnum.prmPipeUserIntConvectionCoeff
            ' The annulus inner-pipe OD and outer-pipe ID map to separate parameters. Swapping the
            ' labels would swap which dimension is changed.
            Case "Cylindrical Annulus Inner Pipe OD"
                Return ChangeParamsEnum.prmPipeAnnularOD
            Case "Cylindrical Annulus Outer Pipe ID"
                Return ChangeParamsEnum.prmPipeAnnularID
            Case Else
                ' An unrecognised label sets chngerrInvalidParamID. The 0 returned with it should
                ' not be used as a parameter.
                ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                Return CType(0, ChangeParamsEnum)
        End Select

    End Function

#End Region

End Module
