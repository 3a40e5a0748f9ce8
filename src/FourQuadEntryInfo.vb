' Holds the inertia-estimate and four-quadrant transformation settings for a pump, starting from
' the same defaults the entry form opens with: -1 for unset numbers and "None" for unset units.
' LoadInfoInto4QInfoObj copies values from the junction's JPump. Most fields are overwritten only
' when the stored value is not its -1 or "None" sentinel, so unset pump fields keep their
' defaults. Option Compare Text makes the "None" tests ignore case.
Option Compare Text

Friend Class FourQuadEntryInfo

#Region "Class Variables"

    'Note: default values if no pump entered are the same as those used when first opening form

    ' Note: No Aplicable variables are default most applicable string variables to initail ui state (i.e. ("None"))


    Public ns_FlowType As GlobalDeclarations.FlowTypeEnum = GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
    Public ns_PressType As GlobalDeclarations.PressureTypeEnum = GlobalDeclarations.PressureTypeEnum.TYPE_HGL
    Public ns_isFlowPressCustom As Boolean = False
    ''' <summary>
    ''' A value of -1 means nothing has been entered, and the loader keeps it when the pump also
    ''' holds -1.
    ''' </summary>
    Public ns_Flow As Single = -1
    Public ns_Pressure As Single = -1
    Public ns_FlowUnits As String = "None"
    Public ns_PressUnits As String = "None"
    Public ns_numStages As Integer = 1
    Public ns_PumpSpeed As Single = -1
    Public ns_ImpMax As Single = -1
    Public ns_ImpAct As Single = -1
    Public ns_impUnits As String = "None"

    Public transMethod As FourQuadTransformationTypeEnum = FourQuadTransformationTypeEnum.fqtBEP
    Public trans_FlowType As GlobalDeclarations.FlowTypeEnum = GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
    Public trans_PressType As GlobalDeclarations.PressureTypeEnum = GlobalDeclarations.PressureTypeEnum.TYPE_HGL
    Public trans_Flow As Single = -1
    Public trans_Pressure As Single = -1

    ''' <summary>
    ''' Field initializers run in declaration order, so this gets trans_Flow's starting value of -1.
    ''' It does not track later changes to trans_Flow.
    ''' </summary>
    Public trans_Tested4QOPFlow As Single = trans_Flow


    Public FilteredCategories As New List(Of Pump_Mod.FourQuadQualityCategory)

    Public FourQuadSSOPOnEntry As Boolean

#End Region

    Public Sub LoadInfoInto4QInfoObj(ByVal FormJctObjIn As JunctionCommon, ByVal ratedSpeedRPM As Single, ByVal FourQuadSSOPOnEntryIn As Boolean)

        FourQuadSSOPOnEntry = FourQuadSSOPOnEntryIn

        ''Inertial values
        With FormJctObjIn.JPump

            ns_isFlowPressCustom = .InertiaEstimate_isCustom

            ' The enum types are cast straight from the stored values with no sentinel check, so
            ' they always replace the defaults.
            ns_FlowType = CType(.InertiaEstimate_FlowType, GlobalDeclarations.FlowTypeEnum)

            If .InertiaEstimate_RatedFlow <> -1 Then

                ns_Flow = .InertiaEstimate_RatedFlow

            End If

            If .InertiaEstimate_RatedFlowUnits <> "None" Then

                ns_FlowUnits = CType(.InertiaEstimate_RatedFlowUnits, String)


            End If

            ns_PressType = CType(.InertiaEstimate_PressType, GlobalDeclarations.PressureTypeEnum)

            If .InertiaEstimate_RatedHead <> -1 Then

                ns_Pressure = .InertiaEstimate_RatedHead

            End If

            If .InertiaEstimate_RatedHeadUnits <> "None" Then

                ns_PressUnits = CType(.InertiaEstimate_RatedHeadUnits, String)

            End If


            If .InertiaEstimate_NumStages <> -1 Then
                ns_numStages = .InertiaEstimate_NumStages

            End If


            ' The rated speed comes from the caller rather than the pump and is assigned
            ' unconditionally.
            ns_PumpSpeed = ratedSpeedRPM


            If .InertiaEstimate_ImpellerMax <> -1 Then
                ns_ImpMax = .InertiaEstimate_ImpellerMax

            End If


            If .InertiaEstimate_ImpellerActual <> -1 Then
                ns_ImpAct = .InertiaEstimate_ImpellerActual

            End If


            ' The Else branch sets "None" explicitly. If the object is loaded a second time, units
            ' from an earlier load are cleared rather than kept.
            If .InertiaEstimate_ImpellerUnits <> "None" Then
                ns_impUnits = CType(.InertiaEstimate_ImpellerUnits, String)

            Else
                ns_impUnits = "None"


            End If

            ' Any rated-condition type other than these two cases leaves transMethod as it was:
            ' fqtBEP on a fresh object.
            Select Case FormJctObjIn.JPump.FourQuadRatedConditions

                Case GlobalDeclarations.FourQuadRatedConditionType.BEP_Estimate

                    transMethod = FourQuadTransformationTypeEnum.fqtBEP

                Case GlobalDeclarations.FourQuadRatedConditionType.Design_Transformed_Trans_Flow
                    ' A transform flow type of 0 picks BEP, and any other value picks custom. The
                    ' same value is also cast into trans_FlowType below.
                    If .FourQuadEntry_TransformFlowType = 0 Then
                        transMethod = FourQuadTransformationTypeEnum.fqtBEP
                    Else

                        transMethod = FourQuadTransformationTypeEnum.fqtCustom

                    End If

            End Select


            trans_FlowType = CType(.FourQuadEntry_TransformFlowType, GlobalDeclarations.FlowTypeEnum)
            trans_PressType = CType(.FourQuadEntry_TransformPressureType, GlobalDeclarations.PressureTypeEnum)


            If .FourQuadEntry_TransformFlow <> -1 Then
                trans_Flow = .FourQuadEntry_TransformFlow
            End If


            If .FourQuadEntry_TransformPressure <> -1 Then
                trans_Pressure = .FourQuadEntry_TransformPressure
            End If


            If .FourQuadEntry_TransformTestedOP <> -1 Then
                trans_Tested4QOPFlow = .FourQuadEntry_TransformTestedOP

            End If

        End With
    End Sub

End Class
