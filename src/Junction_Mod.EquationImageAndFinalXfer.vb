' Helpers for the junction editing windows in the shared Junction_Mod module. DoFinalJctSpecXfer
' runs when a junction window closes or its tab is selected; it copies the edited junction number
' back into the JctObj entry, reloads special conditions and raw-data references, then updates
' model status, labels and the toolbar flag. LoadEqnImage picks an equation picture for a
' PictureBox from the curve-fit type and the independent and dependent parameter codes.
' GetWSJctIconSizeIndex turns an icon size into a list position, and CheckNotesOnTab marks a tab
' that holds notes. DoFinalJctSpecXfer reads and sets the module-level GraphicsChange flag and the
' FORMMDI toolbar table.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports AFT
Imports AFT.Appearance
Imports AFT.FormControl

Partial Module Junction_Mod


    ''' <summary>
    ''' do the common code for junctions that needs to be done when a window closes for a junction
    ''' this could be the window closing, or that tab is selected
    ''' </summary>
    ''' <param name="CurrentForm"></param>
    ''' <param name="JctIndex"></param>
    ''' <remarks></remarks>
    Friend Sub DoFinalJctSpecXfer(ByRef CurrentForm As iCommonJunctionForm, ByRef JctIndex As Integer)

        ' Holds the Integer form of a Boolean, so it is only ever -1 (defined) or 0 (not defined);
        ' the later Not and "= True" tests depend on that.
        Dim WasUpdated As Integer
        Dim tjct As JunctionCommon


        If EXE_Mode = True Then
            ' Only in EXE_Mode does any failing step below get skipped, with the rest still
            ' running; in other modes an error leaves the method and the later refresh steps do
            ' not run.
            On Error Resume Next
        End If

        ' Every later step works on this one entry from JctObj, so JctIndex must be a valid index
        ' into that collection.
        tjct = JctObj(JctIndex)

        ' The number is copied back only when three things hold: a form was passed, its parsed
        ' number text differs from the stored number, and the form has a current data tab
        ' (cCurrentJctIndex above 0). A Nothing form skips the whole check.
        If CurrentForm IsNot Nothing AndAlso
             CInteger(CurrentForm.cTXT_JctNumber.Text, False) <> tjct.Number AndAlso
             CurrentForm.cCurrentJctIndex > 0 Then   'came from form, and have a current data tab selected.

            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then
                WriteDebugLineToFile("  Number changed checks", 0, "", 8, 0, False)
            End If

            ' The stored junction number is overwritten with the parsed form text before any later
            ' step reads it.
            tjct.Number = CInteger(CurrentForm.cTXT_JctNumber.Text, False)

            ' GraphicsChange is shared module state; this method sets it but never clears it, so a
            ' True left by earlier code also forces the relabel block below.
            GraphicsChange = True

        End If

        ' Both tests must pass: an enabled-valve special condition or a valve-type junction skips
        ' the reload. The And here evaluates both sides.
        If tjct.SpecialCondition <> ConditionEnum.ValveEnabled And tjct.JctType <> JunctionTypesEnum.jcttyp_Valve Then

            'For other special conditions like Boundary on and changes in status to valve disabled, we need to reload this condition. 
            If tjct.ModelStatus <> ModelStatusEnum.Undefined Then
                ' Skipped for a junction whose ModelStatus is still Undefined.
                JctChangeEffect(JctIndex, True)
            End If

        End If



        ' Raw-data references are refreshed only when a raw data file name other than "None" is
        ' set, and never for index 0.
        If tjct.RawDataFileName <> "None" And JctIndex <> 0 Then

            tjct.UpdateRawDataRefs()

        End If


        ' CInt on a Boolean gives -1 for True and 0 for False. For a defined junction WasUpdated
        ' is -1, Not -1 is 0, so False goes to ModelChangeEffect; for an undefined one, 0 becomes
        ' Not 0 = -1, which is True.
        WasUpdated = CInt(tjct.IsJctDefined(False, True))

        ' The first argument is True only when the junction is not yet defined.
        ModelChangeEffect(Not WasUpdated, False, False)

        ' Relabelling and status reset happen only when a number change here, or earlier code, has
        ' set GraphicsChange.
        If GraphicsChange = True Then 'The change requires a new drawing or re-label of the junction 
            tjct.UpdateJctLabel(True)
            UpdateObjectLabel(tjct.GoJunction)

            SetModelStatus(False, False, True) 'return the following: HasBeenCalibrated , HasBeenRun As Boolean, HasBeenSolved

            'update the menu buttons on the toolbar
            If WasUpdated = True Then
                ' "WasUpdated = True" compares -1 with True converted to -1, so this is reached
                ' only for a defined junction. The toolbar flag is only raised from False here,
                ' set to whether all objects are defined; a flag that is already True is never
                ' lowered.
                If FORMMDI(frmID_ModelData) = False Then
                    FORMMDI(frmID_ModelData) = AreAllObjDefined()
                End If
            End If

        End If


        ' Runs on every call, whether or not anything changed above.
        RefreshObjectStatus()

        tjct = Nothing

    End Sub


    ''' <summary>
    ''' Maps the fixed icon sizes 200, 150, 100, 75, 50 and 25 to positions 0 through 5, e.g. 75
    ''' gives 3. Any other size matches no case and returns the Integer default 0, the same as 200.
    ''' </summary>
    Friend Function GetWSJctIconSizeIndex(ByRef JunctionIconSize As Integer) As Integer

        Select Case JunctionIconSize
            Case 200
                GetWSJctIconSizeIndex = 0
            Case 150
                GetWSJctIconSizeIndex = 1
            Case 100
                GetWSJctIconSizeIndex = 2
            Case 75
                GetWSJctIconSizeIndex = 3
            Case 50
                GetWSJctIconSizeIndex = 4
            Case 25
                GetWSJctIconSizeIndex = 5
        End Select

    End Function


    ''' <summary>
    ''' Load the image for the type of curve and paramter being edited
    ''' if a valve, show nothing
    ''' </summary>
    ''' <param name="IndParameter"></param>
    ''' <param name="DepParameter"></param>
    ''' <param name="curvetype"></param>
    ''' <param name="ResizeImage"></param>
    ''' <param name="FormImageCtrl"></param>
    Friend Sub LoadEqnImage(ByRef IndParameter As Integer, ByRef DepParameter As Integer, ByRef curvetype As Object, ByRef CurveOrder As Integer, ByRef ResizeImage As Boolean, ByRef FormImageCtrl As PictureBox)
        'load up an image if an image exists

        Err.Clear() 'will get anError if no file exists

        ' The box is made visible first, so every curve type except the special valve leaves it
        ' shown, even when no case below assigns an image.
        FormImageCtrl.Visible = True

        ' curvetype is an Object compared late-bound against the curve-fit enum members; a type
        ' matching no case keeps whatever image the box already held.
        Select Case curvetype

            Case curvefittypeEnums.curvefittypeSpecialValve
                FormImageCtrl.Visible = False

            ' For the variable-speed NPSH fit only the dependent parameter matters; step head and
            ' pressure difference each have an image, and anything else is logged.
            Case curvefittypeEnums.curvefittypeNPSHVarSpeed
                Select Case DepParameter
                    Case DependentPropertyEnums.cnvgdpStep_Head
                        FormImageCtrl.Image = My.Resources.eqNPSHR_N
                    Case DependentPropertyEnums.cnvgdpPressureDiff 'this was huge mistake, use enums
                        FormImageCtrl.Image = My.Resources.eqNPSPR_N
                    Case Else
                        ' Unmatched combinations are logged and the previous image stays in the
                        ' box; nothing is cleared.
                        WriteLog()
                End Select
            ' The variable-K image depends only on the independent parameter, and this Select has
            ' no Else, so other values neither log nor change the image.
            Case curvefittypeEnums.curvefittypeVariableK
                Select Case IndParameter
                    Case IndependentPropertyEnums.cndpdInd_DischargeQ
                        FormImageCtrl.Image = My.Resources.eqK_Q
                    Case IndependentPropertyEnums.cndpdInd_DischargeM
                        FormImageCtrl.Image = My.Resources.eqK_M
                    Case IndependentPropertyEnums.cndpdInd_DischargeV
                        FormImageCtrl.Image = My.Resources.eqK_V
                    Case IndependentPropertyEnums.cndpdInd_ReducedRadius
                        FormImageCtrl.Image = My.Resources.eqK_R
                End Select
            ' Polynomial fits choose by independent parameter first, then by dependent parameter;
            ' only the Q and M branches cover the full dependent list and log unknown values.
            Case curvefittypeEnums.curvefittypePolynomial
                Select Case IndParameter
                    Case IndependentPropertyEnums.cndpdInd_DischargeQ 'q
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqDH_Q
                            Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                FormImageCtrl.Image = My.Resources.eqDP_Q
                            Case DependentPropertyEnums.cnvgdpSuctionStep_Head
                                FormImageCtrl.Image = My.Resources.eqNPSH_Q
                            Case DependentPropertyEnums.cnvgdpSuctionPressure '        suction pressure
                                FormImageCtrl.Image = My.Resources.eqNPSP_Q
                            Case DependentPropertyEnums.cnvgdpEfficiencyQ 'efficiency
                                FormImageCtrl.Image = My.Resources.eqEFF_Q
                            ' Matching this case assigns nothing, so the image from the previous
                            ' call is still shown.
                            Case DependentPropertyEnums.cnvgdpRPM
                                'no image
                            Case DependentPropertyEnums.cnvgdpQRatio
                                FormImageCtrl.Image = My.Resources.eqQR_Q ' q/rpm
                            Case DependentPropertyEnums.cnvgdpPossU 'Use possible U to enter pr as the dependent parameter
                                FormImageCtrl.Image = My.Resources.eqU_Q 'Use possible U to enter pr as the dependent parameter
                            Case DependentPropertyEnums.cnvgdpPossPR
                                FormImageCtrl.Image = My.Resources.eqPR_Q 'Use possible U to enter pr as the dependent parameter
                            Case Else
                                WriteLog()
                        End Select
                    Case IndependentPropertyEnums.cndpdInd_DischargeM
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqDH_M
                            Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                FormImageCtrl.Image = My.Resources.eqDP_M
                            Case DependentPropertyEnums.cnvgdpSuctionStep_Head
                                FormImageCtrl.Image = My.Resources.eqNPSH_M
                            Case DependentPropertyEnums.cnvgdpSuctionPressure '        suction pressure
                                FormImageCtrl.Image = My.Resources.eqNPSP_M
                            Case DependentPropertyEnums.cnvgdpEfficiencyQ 'efficiency
                                FormImageCtrl.Image = My.Resources.eqEFF_M
                            Case DependentPropertyEnums.cnvgdpRPM
                                'no image
                            Case DependentPropertyEnums.cnvgdpQRatio
                                FormImageCtrl.Image = My.Resources.eqQR_M ' q/rpm
                            Case DependentPropertyEnums.cnvgdpPossU 'Use possible U to enter pr as the dependent parameter
                                FormImageCtrl.Image = My.Resources.eqU_M 'Use possible U to enter pr as the dependent parameter
                            Case DependentPropertyEnums.cnvgdpPossPR
                                FormImageCtrl.Image = My.Resources.eqPR_M 'Use possible U to enter pr as the dependent parameter
                            Case Else
                                WriteLog()
                        End Select
                    ' The V and R independents offer only step head and pressure difference, with
                    ' no logging for other dependent values.
                    Case IndependentPropertyEnums.cndpdInd_DischargeV
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqDH_V
                            Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                FormImageCtrl.Image = My.Resources.eqDP_V
                        End Select
                    Case IndependentPropertyEnums.cndpdInd_ReducedRadius
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqDH_R
                            Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                FormImageCtrl.Image = My.Resources.eqDP_R
                        End Select
                    ' These raw integer cases, 5 and 6 with dependent 10, both show the same
                    ' PR-versus-M image and fall through silently for any other dependent value.
                    Case 5
                        Select Case DepParameter
                            Case 10
                                FormImageCtrl.Image = My.Resources.eqPR_M
                        End Select
                    Case 6
                        Select Case DepParameter
                            Case 10
                                FormImageCtrl.Image = My.Resources.eqPR_M
                        End Select

                End Select
            Case curvefittypeEnums.curvefittypeXYInterpolation
                ' In XY interpolation the raw dependent codes 4 and 5 are tested before the
                ' general table; each picks its image from whether the independent parameter is
                ' the Q or the M member, and logs anything else.
                If DepParameter = 4 Then

                    Select Case IndParameter
                        Case IndependentPropertyEnums.cndpdInd_DischargeQ
                            FormImageCtrl.Image = My.Resources.eqXY_CV_H

                        Case IndependentPropertyEnums.cndpdInd_DischargeM
                            FormImageCtrl.Image = My.Resources.eqXY_CV_P
                        Case Else
                            WriteLog()
                    End Select

                ElseIf DepParameter = 5 Then

                    Select Case IndParameter
                        Case IndependentPropertyEnums.cndpdInd_DischargeQ
                            FormImageCtrl.Image = My.Resources.Eqn_Kv_f_dH

                        Case IndependentPropertyEnums.cndpdInd_DischargeM
                            FormImageCtrl.Image = My.Resources.Eqn_Kv_f_dP
                        Case Else
                            WriteLog()
                    End Select

                Else
                    ' The general XY table mirrors the polynomial one but uses the eqXY_ images,
                    ' except that the QRatio and PossU cases share the polynomial pictures.
                    Select Case IndParameter
                        Case IndependentPropertyEnums.cndpdInd_DischargeQ 'q
                            Select Case DepParameter
                                Case DependentPropertyEnums.cnvgdpStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_DH_Q
                                Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                    FormImageCtrl.Image = My.Resources.eqXY_DP_Q
                                Case DependentPropertyEnums.cnvgdpSuctionStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_NPSH_Q
                                Case DependentPropertyEnums.cnvgdpSuctionPressure '        suction pressure
                                    FormImageCtrl.Image = My.Resources.eqXY_NPSP_Q
                                Case DependentPropertyEnums.cnvgdpEfficiencyQ 'efficiency
                                    FormImageCtrl.Image = My.Resources.eqXY_EFF_Q
                                Case DependentPropertyEnums.cnvgdpRPM
                                    'no image
                                Case DependentPropertyEnums.cnvgdpQRatio
                                    FormImageCtrl.Image = My.Resources.eqQR_Q ' q/rpm
                                Case DependentPropertyEnums.cnvgdpPossU 'Use possible U to enter pr as the dependent parameter
                                    FormImageCtrl.Image = My.Resources.eqU_Q 'Use possible U to enter pr as the dependent parameter
                                Case DependentPropertyEnums.cnvgdpPossPR
                                    FormImageCtrl.Image = My.Resources.eqXY_PR_Q 'Use possible U to enter pr as the dependent parameter

                                Case Else
                                    WriteLog()
                            End Select
                        Case IndependentPropertyEnums.cndpdInd_DischargeM
                            Select Case DepParameter
                                Case DependentPropertyEnums.cnvgdpStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_DH_M
                                Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                    FormImageCtrl.Image = My.Resources.eqXY_DP_M
                                Case DependentPropertyEnums.cnvgdpSuctionStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_NPSH_M
                                Case DependentPropertyEnums.cnvgdpSuctionPressure '        suction pressure
                                    FormImageCtrl.Image = My.Resources.eqXY_NPSP_M
                                Case DependentPropertyEnums.cnvgdpEfficiencyQ 'efficiency
                                    FormImageCtrl.Image = My.Resources.eqXY_EFF_M
                                Case DependentPropertyEnums.cnvgdpRPM
                                    'no image
                                Case DependentPropertyEnums.cnvgdpQRatio
                                    FormImageCtrl.Image = My.Resources.eqQR_M ' q/rpm
                                Case DependentPropertyEnums.cnvgdpPossU 'Use possible U to enter pr as the dependent parameter
                                    FormImageCtrl.Image = My.Resources.eqU_M 'Use possible U to enter pr as the dependent parameter
                                Case DependentPropertyEnums.cnvgdpPossPR

                                    FormImageCtrl.Image = My.Resources.eqXY_PR_M

                                Case Else
                                    WriteLog()
                            End Select
                        Case IndependentPropertyEnums.cndpdInd_DischargeV
                            Select Case DepParameter
                                Case DependentPropertyEnums.cnvgdpStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_DH_V
                                Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                    FormImageCtrl.Image = My.Resources.eqXY_DP_V
                            End Select
                        Case IndependentPropertyEnums.cndpdInd_ReducedRadius
                            Select Case DepParameter
                                Case DependentPropertyEnums.cnvgdpStep_Head
                                    FormImageCtrl.Image = My.Resources.eqXY_DH_R
                                Case DependentPropertyEnums.cnvgdpPressureDiff 'dp
                                    FormImageCtrl.Image = My.Resources.eqXY_DP_R
                            End Select
                        Case 5
                            Select Case DepParameter
                                Case 10
                                    FormImageCtrl.Image = My.Resources.eqXY_PR_M
                            End Select
                        Case 6
                            Select Case DepParameter
                                Case 10
                                    FormImageCtrl.Image = My.Resources.eqXY_PR_M
                            End Select

                    End Select
                End If
            ' Fluid-property fits reuse the dependent-property members Step_Head and PressureDiff
            ' as selectors, plus literal 2, 3 and 4, to choose among the fluid-property images.
            Case curvefittypeEnums.curvefittypePolynomialFluid
                Select Case IndParameter
                    Case IndependentPropertyEnums.cndpdInd_DischargeQ
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqRHO_T
                            Case DependentPropertyEnums.cnvgdpPressureDiff
                                FormImageCtrl.Image = My.Resources.eqMU_T
                            Case 2
                                FormImageCtrl.Image = My.Resources.eqCP_T
                            Case 3
                                FormImageCtrl.Image = My.Resources.eqK_T
                            Case 4
                                FormImageCtrl.Image = My.Resources.eqPV_T
                            Case Else
                                WriteLog()
                        End Select
                    ' The M and V independents select the same pair of images, and neither logs an
                    ' unmatched dependent value.
                    Case IndependentPropertyEnums.cndpdInd_DischargeM
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqRHO_S
                            Case DependentPropertyEnums.cnvgdpPressureDiff
                                FormImageCtrl.Image = My.Resources.eqMu_s
                        End Select
                    Case IndependentPropertyEnums.cndpdInd_DischargeV
                        Select Case DepParameter
                            Case DependentPropertyEnums.cnvgdpStep_Head
                                FormImageCtrl.Image = My.Resources.eqRHO_S
                            Case DependentPropertyEnums.cnvgdpPressureDiff
                                FormImageCtrl.Image = My.Resources.eqMu_s
                        End Select
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Trims the tab caption and sets its image from whether notes text is present.
    ''' </summary>
    Friend Sub CheckNotesOnTab(ByRef Tab1 As RENVEVIATabPage, ByRef NotesText As String)
        With Tab1
            .Text = Tab1.Text.Trim
            ' Whitespace-only notes are not null or empty, so they still get the notes image; only
            ' Nothing or "" sets ImageIndex to -1.
            If String.IsNullOrEmpty(NotesText) = False Then
                .ImageIndex = 7
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub


    Friend Function FontExists(ByRef LocalFontName As String) As Boolean

        Err.Clear()
        If Err.Number Then
            Return False
        Else
            Return True
        End If

    End Function

End Module
