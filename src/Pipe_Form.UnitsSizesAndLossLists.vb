' Fills the pipe form's selection lists from program data: unit lists, flow parameter types,
' geometries, heat transfer models, insulation counts, interface location types, the user
' material's sizes and types, other pipe names and numbers, and a summary of added losses with its
' total loss coefficient. Each list is rebuilt between BindStart and BindEnd calls on its control.
' The size list depends on the selected material, and the type list depends on both material and
' selected size, so sizes must be loaded before types. When automated sizing is in use,
' optimization is checked and a size range is picked, sizes and types come from that range's
' discrete size list instead of the full material catalog. Option Compare Text makes the string
' equality tests here ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EpanetDotNet
Imports SharedCode
Imports SharedCode.Shared_Mod
Imports SharedCodeDcl.Shared_Dcl
Imports SharedCodeDcl.SharedCodeDclClasses
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Variable and Constant Declarations"
#End Region

#Region "Controls"
    ''' <summary>
    ''' Unit selectors are declared WithEvents so the form's handlers can react when the user
    ''' changes a unit.
    ''' </summary>
    Public WithEvents CMB_WavespeedUnits As UnitComboBox
    Public WithEvents CMB_ModulusElasticityUnits As UnitComboBox
    Public WithEvents CMB_WallThicknessUnits As UnitComboBox
    ''' <summary>
    ''' Filled by LoadPipeGeometries inside Load_Units.
    ''' </summary>
    Public WithEvents CMB_Geometry As RENVEVIAComboBox
    Public WithEvents CMB_FrictionUnits As UnitComboBox
    Public WithEvents CMB_Length As UnitComboBox
    ''' <summary>
    ''' Built by LoadAddLossLocal. Item values are the loss item index for catalog rows, the negated
    ''' category for header rows, -1 for blank separator rows and 0 for rows computed in place.
    ''' </summary>
    Public WithEvents LST_Summary As RENVEVIAListBox
    Public WithEvents CMB_RefPressureUnits As UnitComboBox
    ''' <summary>
    ''' Shown by LoadAddLossLocal only when a listed catalog loss item has the Darby3K source.
    ''' </summary>
    Public WithEvents LBL_PlusDynamicLosses As System.Windows.Forms.Label
#End Region

#Region "Units, Geometries, Heat Transfer Types, Roughness Text"
    Private Sub Load_Units()
        ' In EXE_Mode a failing load call is skipped so the remaining combos still fill; otherwise
        ' the error propagates to the caller.
        If EXE_Mode Then On Error Resume Next

        Load_Length_Units(CMB_Length)
        ' Diameter units are reused for every length-like dimension on the form: friction,
        ' non-cylinder sizes, insulation and wall thickness.
        Load_Diameter_Units(CMB_InnerDiameterUnits)
        Load_Diameter_Units(CMB_FrictionUnits)
        Load_Diameter_Units(CMB_NonCylinder1Units)
        Load_Diameter_Units(CMB_NonCylinder2Units)
        Load_Diameter_Units(CMB_InsulationThicknessUnits)
        ' Only the insulation thickness combo is preset here, to the entry stored at position 10
        ' of ParameterData.PreferredUnits.
        SetListIndexToUnits(CMB_InsulationThicknessUnits, ParameterData.PreferredUnits(10))
        Load_HeatFlux_Units(CMB_HeatFluxUnits)
        Load_Length_Units(CMB_ElevationUnits)
        Load_Pressure_Units(CMB_RefPressureUnits)
        Load_Diameter_Units(CMB_WallThicknessUnits)
        Load_PressureAbsolute_Units(CMB_ModulusElasticityUnits)
        ' Each entry's value is the FPT constant itself, so the selected value maps back to the
        ' constant whatever the list order; index 0 selects the length/diameter entry.
        With CMB_FlowParameterType
            .BindStart()
            .RENVEVIAListAdd(FlowParameterText(FPT_Length_Diameter, 0), FPT_Length_Diameter)
            .RENVEVIAListAdd(FlowParameterText(FPT_K, 0), FPT_K)
            .RENVEVIAListAdd(FlowParameterText(FPT_Loss_Per_100_Length, 0), FPT_Loss_Per_100_Length)
            .BindEnd()
            .SelectedIndex = 0
        End With

        'Load Pipe Geometry Combo
        Dim tempFlag As Boolean = LoadFlag 'PURPOSE: Prevent form level flags from being reset by Click event
        Call LoadPipeGeometries(Me.CMB_Geometry)
        LoadFlag = tempFlag 'END PURPOSE: Restore original flag

        ' Heat transfer, roughness and material lists are loaded after the geometry combo, outside
        ' the LoadFlag save and restore.
        LoadHeatTransferTypes()
        Call Load_Roughness_Text(Me.CMB_FrictionType)

        'Load Material Combo
        LoadUserMats()

        Load_Velocity_Units(CMB_WavespeedUnits)

        FillIntermediateElevationsCombobox()

        ' Called without ExternalOnly, so the combo offers 0 through 9 insulations.
        FillComboNumInsulations()

        Load_Velocity_Units(CMB_FluidVelocity_PipeDepthUnits)
    End Sub

    ''' <summary>
    ''' Item values are model codes, not list positions, so gaps in the list are expected.
    ''' HeatXferAvailable = 2 gives all eight models, 1 gives four (adiabatic, isothermal, constant
    ''' flux, constant rate), and any other value only the first two. The two conditions exclude
    ''' each other, so codes 3 and 4 never appear twice.
    ''' </summary>
    Private Sub LoadHeatTransferTypes()
        'Load Combobox with heat transfer model options
        With CMB_HeatTransferModel

            .BindStart()
            .RENVEVIAListAdd("Adiabatic (Perfectly Insulated)", 0)

            .RENVEVIAListAdd("Isothermal", 1)

            If SystemData.HeatXferAvailable = 2 Then
                .RENVEVIAListAdd("Convective Heat Transfer", 2)
                .RENVEVIAListAdd("Conv. Heat Transfer and Heat Flux", 5)
                .RENVEVIAListAdd("Conv. Heat Transfer with Heat Tracing", 6)
                .RENVEVIAListAdd("Constant Heat Flux", 3)
                .RENVEVIAListAdd("Constant Heat Rate", 4)
                .RENVEVIAListAdd("Buried Pipe", 7)
            End If
            If SystemData.HeatXferAvailable = 1 Then
                .RENVEVIAListAdd("Constant Heat Flux", 3)
                .RENVEVIAListAdd("Constant Heat Rate", 4)
            End If

            .BindEnd()
            ' Index 0 is always the adiabatic model, since it is added first in every case.
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' ExternalOnly = True gives four entries (0 to 3), otherwise ten (0 to 9). Each entry's value
    ''' equals its count N. No selection is made here.
    ''' </summary>
    Private Sub FillComboNumInsulations(Optional ExternalOnly As Boolean = False)
        Dim N As Integer
        Dim strNumber As String

        With CMB_NumInsulations
            .BindStart()

            If ExternalOnly = True Then
                For N = 0 To 3
                    strNumber = GetNumInsulationsText(N)
                    .RENVEVIAListAdd(strNumber, N)
                Next
            Else
                For N = 0 To 9
                    strNumber = GetNumInsulationsText(N)
                    .RENVEVIAListAdd(strNumber, N)
                Next
            End If

            .BindEnd()
        End With
    End Sub

    Private Sub FillComboInterfaceLocationType()
        With Me.CMB_FillingDraining_InterfaceLocationType
            .BindStart()
            ' The "Percent Full" text maps to the Quality member, so callers must read the value,
            ' not the text.
            .RENVEVIAListAdd("Percent Full", InterfaceLocationType.Quality)
            .RENVEVIAListAdd("Length", InterfaceLocationType.Length)
            .RENVEVIAListAdd("Volume", InterfaceLocationType.Volume)
            .BindEnd()
        End With
    End Sub
#End Region

#Region "Grand totals"
    ''' <summary>
    ''' Sums column 1 of GRD_PipeElev over rows 1 to Rows - 2, so row 0 and the last row never
    ''' count, and subtracts that from TXT_Length. Example: length 100, rows of 20, 30 and 10,
    ''' NeglectRow = 2 gives 100 - (20 + 10) = 70. The default NeglectRow of 0 excludes nothing
    ''' because the loop starts at 1. An empty TXT_Length leaves the result at 0.
    ''' </summary>
    Private Function LengthRemainder(Optional ByRef NeglectRow As Integer = 0) As Single
        Dim PrevElements As Single
        Dim I As Integer

        'Add up all the elements from previous rows. Leave NeglectRow out
        With Me.GRD_PipeElev
            For I = 1 To .Rows - 2
                If I <> NeglectRow Then
                    PrevElements = PrevElements + CSingle(.TextMatrix(I, 1), False, False)
                End If
            Next
        End With

        If Not String.IsNullOrEmpty(Me.TXT_Length.Text) Then LengthRemainder = CSingle(TXT_Length.Text, False, False) - PrevElements
    End Function

    ''' <summary>
    ''' Item values are the material's size indexes: from GetSizeIndex for range entries, or the
    ''' catalog loop index otherwise. With no material selected (MaterialNum of 0 or less) the list
    ''' ends up empty.
    ''' </summary>
    Private Sub Load_User_PipeSizes()
        Dim I, J, MaterialNum, SizeIndex As Integer
        Dim PipeRangeNumber As Integer
        Dim addflag As Boolean

        If EXE_Mode Then On Error Resume Next

        MaterialNum = CMB_Material.RENVEVIAListSelectedValue

        CMB_Size.BindStart()
        If IsAutomatedSizingUsedAny() Then
            ' All three conditions must hold to restrict sizes to the chosen range; otherwise the
            ' full catalog for the material is listed.
            If MaterialNum > 0 And OPT_Optimize_Optimize.Checked And LST_SizeRanges.SelectedIndex > -1 Then
                'Fill with pipe sizes in the range you are working with.
                PipeRangeNumber = GetPipeSizeRangeNumber(Me.LST_SizeRanges.Text)
                With PipeSizeRange(PipeRangeNumber)
                    For I = 1 To .NumDiscreteSizes
                        addflag = False
                        ' A range can list the same size several times with different types, so
                        ' the current list is scanned to add each size name once; the match
                        ' ignores case under Option Compare Text.
                        For J = 0 To Me.CMB_Size.RENVEVIAList.Count - 1
                            If Me.CMB_Size.RENVEVIAList(J).Name = .DiscreteSizeList(I).MSize Then
                                addflag = True
                                Exit For
                            End If
                        Next

                        If addflag = False Then
                            Me.CMB_Size.RENVEVIAListAdd(.DiscreteSizeList(I).MSize, PipeMaterialList(MaterialNum).GetSizeIndex(.DiscreteSizeList(I).MSize))
                        End If
                    Next
                End With
            Else
                'Load pipe with all possible values if there is no optimization
                If MaterialNum > 0 Then
                    With PipeMaterialList(MaterialNum)
                        For SizeIndex = 1 To .NumSizes
                            CMB_Size.RENVEVIAListAdd(.PipeSize(SizeIndex).Name, SizeIndex)
                        Next SizeIndex
                    End With
                End If
            End If
        Else
            If MaterialNum > 0 Then
                With PipeMaterialList(MaterialNum)
                    For SizeIndex = 1 To .NumSizes
                        CMB_Size.RENVEVIAListAdd(.PipeSize(SizeIndex).Name, SizeIndex)
                    Next SizeIndex
                End With
            End If
        End If
        CMB_Size.BindEnd()
    End Sub

    ''' <summary>
    ''' Needs a size already chosen by Load_User_PipeSizes. With no size selected, the routine exits
    ''' before BindStart, so CMB_Type keeps its previous entries.
    ''' </summary>
    Private Sub Load_User_PipeTypes()
        Dim I, SizeIndex, TypeIndex, MaterialNum As Integer
        Dim PipeRangeNumber, J As Integer
        Dim addflag As Boolean

        If EXE_Mode Then On Error Resume Next

        MaterialNum = CMB_Material.RENVEVIAListSelectedValue
        If Me.CMB_Size.SelectedItem Is Nothing Then
            SizeIndex = -1
            Exit Sub
        End If
        SizeIndex = CMB_Size.RENVEVIAListSelectedValue
        CMB_Type.BindStart()
        If IsAutomatedSizingUsedAny() Then
            ' Besides the conditions used for sizes, the range is applied only when a size is
            ' selected and the optimization level is above NoSize.
            If MaterialNum > 0 And SizeIndex > 0 And OPT_Optimize_Optimize.Checked And LST_SizeRanges.SelectedIndex > -1 _
                    And OptimizationData.OptimizeLevel > OptimizeLevels.NoSize Then
                'Fill with pipe sizes in the range you are working with.
                PipeRangeNumber = GetPipeSizeRangeNumber(Me.LST_SizeRanges.Text)
                With PipeSizeRange(PipeRangeNumber)
                    For I = 1 To .NumDiscreteSizes
                        addflag = False
                        ' Only range entries whose size matches the selected size text contribute
                        ' types, each type name added once. Its value comes from GetTypeIndex on
                        ' the selected catalog size.
                        If (Me.CMB_Size.Text = .DiscreteSizeList(I).MSize) Then
                            For J = 0 To Me.CMB_Type.RENVEVIAList.Count - 1
                                If (Me.CMB_Type.RENVEVIAList(J).Name = .DiscreteSizeList(I).MType) Then
                                    addflag = True
                                    Exit For
                                End If
                            Next

                            If addflag = False Then
                                'Code for a match of size name but not of type name in CMB_Size to
                                'DiscreteSizeList.
                                Me.CMB_Type.RENVEVIAListAdd(.DiscreteSizeList(I).MType, PipeMaterialList(MaterialNum).PipeSize(SizeIndex).GetTypeIndex(.DiscreteSizeList(I).MType))
                            End If
                        End If
                    Next
                End With
            Else
                'Load pipe with all possible values if there is no optimization
                If MaterialNum > 0 And SizeIndex > 0 Then
                    With (PipeMaterialList(MaterialNum).PipeSize(SizeIndex))
                        For TypeIndex = 1 To .NumTypes
                            CMB_Type.RENVEVIAListAdd(.PipeType(TypeIndex).Name, TypeIndex)
                        Next TypeIndex
                    End With
                End If
            End If
        Else
            If MaterialNum > 0 And SizeIndex > 0 Then
                With (PipeMaterialList(MaterialNum).PipeSize(SizeIndex))
                    For TypeIndex = 1 To .NumTypes
                        CMB_Type.RENVEVIAListAdd(.PipeType(TypeIndex).Name, TypeIndex)
                    Next TypeIndex
                End With
            End If
        End If
        CMB_Type.BindEnd()

        ' The warning appears whenever no type was added, including when no material or size is
        ' selected.
        If Me.CMB_Type.RENVEVIAList.Count = 0 Then
            Dim msg As String = "Could not find specified custom pipe material size and type in user data file."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If

    End Sub
#End Region

#Region "Add Losses, Assign Colors, Comboboxes"
    ''' <summary>
    ''' Calls ParseLossString repeatedly on TempLossDataString and adds one summary row per loss,
    ''' plus a header row at each category change. The loop stops once ParseLossString returns a
    ''' negative addLossNum. The running TotalLossCoeff is written to TXT_TotalK at the end.
    ''' </summary>
    Private Sub LoadAddLossLocal()
        Dim LossCat As FittingLossItem.addlossCatEnum
        Dim StartCount As Integer
        Dim addLossNum As Integer
        Dim LastCategory As FittingLossItem.addlossCatEnum
        Dim TempStr As String
        Dim LoopLoss As Single
        Dim BendAngle As Single
        Dim ABKF As Single
        Dim AngleText As String
        Dim TotalLossCoeff As Single
        Dim ElementFactor As Integer
        Dim ItemCount As Integer
        Dim OneLoss As Single ' element loss value (multiplied by # elements)
        Dim localDia As Single
        Dim DynamicFlag As Boolean = False

        If EXE_Mode Then On Error Resume Next

        'Prepare to read out the losses
        If EmptyString(TempLossDataString) Or String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
            With LST_Summary
                .BindStart()
                .BindEnd()
            End With
            LBL_PlusDynamicLosses.Visible = DynamicFlag
            Exit Sub
        End If

        StartCount = 1
        TotalLossCoeff = 0.0#
        LastCategory = FittingLossItem.addlossCatEnum.addlossUnknown
        'Load the contents of the list box. Each category gets a label row,
        'followed by one data row per loss.
        With LST_Summary
            .BindStart()
            ' localDia feeds CalcLossForItem below, so diameter-dependent K values follow the
            ' pipe's current size.
            FindCurrentPipeDia(Nothing, localDia, False)
            Do
                'Read the data string.
                ComponentData.AddLossMgr.ParseLossString(StartCount, TempLossDataString, LossCat, addLossNum, ElementFactor, BendAngle, ABKF, ItemCount)
                If addLossNum > -1 Then
                    With LST_Summary
                        'enum offset is to properly sort with negative values
                        If LossCat <> LastCategory And addLossNum <> 800 Then
                            If .RENVEVIAList.Count > 0 Then .RENVEVIAListAdd("", -1)

                            .RENVEVIAListAdd(ToUpperAFT(ComponentData.AddLossMgr.GetAddLossCatText(LossCat, addLossNum)), -LossCat)
                            LastCategory = LossCat
                        End If

                        ' Catalog items show tab-separated name, K, count and total. Dynamic K and
                        ' flange items show special output text in place of K and total and add
                        ' nothing to TotalLossCoeff. For other items, the count scales K: K 0.3
                        ' with ElementFactor 4 shows 0.30, 4, 1.20 and adds 1.2.
                        If LossCat >= FittingLossItem.addlossCatEnum.addlossCatInElement1 And ItemCount > 0 Then

                            TempStr = ComponentData.AddLossMgr.AddLossItem(ItemCount).GetDisplayName(2, True)

                            If ComponentData.AddLossMgr.AddLossItem(ItemCount).IsDynamicK Then

                                TempStr = TempStr & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                TempStr = TempStr & vbTab & CStr(ElementFactor)

                                TempStr = TempStr & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))

                            ElseIf ComponentData.AddLossMgr.AddLossItem(ItemCount).Category = FittingLossItem.addlossCatEnum.addlossCatFlange Then    'Flange special output fields
                                TempStr = TempStr & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                TempStr = TempStr & vbTab & CStr(ElementFactor)

                                TempStr = TempStr & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False))

                            Else
                                Dim fittingLoss As FittingLossItem = ComponentData.AddLossMgr.AddLossItem(ItemCount)
                                LoopLoss = fittingLoss.CalcLossForItem(-1, localDia, 0)
                                OneLoss = LoopLoss * ElementFactor
                                TotalLossCoeff = TotalLossCoeff + OneLoss
                                TempStr = TempStr & vbTab & Format(LoopLoss, "###0.00")
                                TempStr = TempStr & vbTab & ToSTR(ElementFactor)
                                TempStr = TempStr & vbTab & Format(OneLoss, "###0.00")
                            End If

                            .RENVEVIAListAdd("    " & TempStr, ItemCount)

                            ' Checked after the branch, so a Darby3K item turns the label on
                            ' whether or not its K was shown.
                            If ComponentData.AddLossMgr.AddLossItem(ItemCount).Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then DynamicFlag = True
                        Else
                            'Load losses for individual elements: abrupt, reducing
                            Select Case addLossNum
                                ' An angle outside 1 to 179 degrees is labelled Abrupt. The angle
                                ' is rounded by CInt before the K calculation.
                                Case FittingLossItem.addlossCatEnum.Abrupt_90_Reducing, FittingLossItem.addlossCatEnum.Abrupt_Expansion, FittingLossItem.addlossCatEnum.Abrupt_Reducing, FittingLossItem.addlossCatEnum.Abrupt_Square
                                    If BendAngle > 179 Or BendAngle < 1 Then
                                        AngleText = "Abrupt"
                                    Else
                                        AngleText = "Angle=" & ToSTR(BendAngle) & " deg."
                                    End If

                                    Select Case addLossNum
                                        Case FittingLossItem.addlossCatEnum.Abrupt_Reducing 'abrupt reducing.
                                            TempStr = "Contraction to Smaller Area, " & AngleText & ", AR=" & ToSTR(ABKF)
                                            LoopLoss = Calc_PipeAreaChange_K(addLossNum, CInt(BendAngle), ABKF)
                                            OneLoss = LoopLoss * ElementFactor
                                            TempStr = TempStr & vbTab & Format(LoopLoss, "###0.00")
                                            TempStr = TempStr & vbTab & ToSTR(ElementFactor)
                                            TempStr = TempStr & vbTab & Format(OneLoss, "###0.00")
                                        Case FittingLossItem.addlossCatEnum.Abrupt_Expansion 'abrupt expand
                                            TempStr = "Expansion to Pipe Area, " & AngleText & ", AR=" & ToSTR(ABKF)
                                            LoopLoss = Calc_PipeAreaChange_K(addLossNum, CInt(BendAngle), ABKF)
                                            OneLoss = LoopLoss * ElementFactor
                                            TempStr = TempStr & vbTab & Format(LoopLoss, "###0.00")
                                            TempStr = TempStr & vbTab & ToSTR(ElementFactor)
                                            TempStr = TempStr & vbTab & Format(OneLoss, "###0.00")
                                        ' For this case and Abrupt_Square, the computed K is
                                        ' divided by ABKF squared: K 0.5 with ABKF 2 gives 0.125,
                                        ' shown as 0.13.
                                        Case FittingLossItem.addlossCatEnum.Abrupt_90_Reducing
                                            TempStr = "Contraction to Pipe Area, " & AngleText & ", AR=" & ToSTR(ABKF)
                                            LoopLoss = CSng(Calc_PipeAreaChange_K(addLossNum, CInt(BendAngle), ABKF) / Math.Pow(CDbl(ABKF), 2))
                                            OneLoss = LoopLoss * ElementFactor
                                            TempStr = TempStr & vbTab & Format(LoopLoss, "###0.00")
                                            TempStr = TempStr & vbTab & ToSTR(ElementFactor)
                                            TempStr = TempStr & vbTab & Format(OneLoss, "###0.00")
                                        Case FittingLossItem.addlossCatEnum.Abrupt_Square
                                            TempStr = "Expansion to Larger Area, " & AngleText & ", AR=" & ToSTR(ABKF)
                                            LoopLoss = CSng(Calc_PipeAreaChange_K(addLossNum, CInt(BendAngle), ABKF) / Math.Pow(CDbl(ABKF), 2))
                                            OneLoss = LoopLoss * ElementFactor
                                            TempStr = TempStr & vbTab & Format(LoopLoss, "###0.00")
                                            TempStr = TempStr & vbTab & ToSTR(ElementFactor)
                                            TempStr = TempStr & vbTab & Format(OneLoss, "###0.00")
                                    End Select

                                    TotalLossCoeff = TotalLossCoeff + OneLoss

                                    .RENVEVIAListAdd("    " & TempStr, 0)

                                ' This gets its own header and separator, and the header is added
                                ' without a value. Its K is added once, not scaled by
                                ' ElementFactor.
                                Case FittingLossItem.addlossCatEnum.addlossFlangeGasket
                                    If .RENVEVIAList.Count > 0 Then
                                        .RENVEVIAListAdd("", -1)
                                    End If

                                    .RENVEVIAListAdd(ToUpperAFT(ComponentData.AddLossMgr.GetAddLossCatText(LossCat, FittingLossItem.addlossCatEnum.addlossFlangeGasket)))
                                    TempStr = "Added K value" & vbTab & vbTab & vbTab & Format(BendAngle, "###0.00") 'bend angle variable holds K value
                                    TotalLossCoeff = TotalLossCoeff + BendAngle
                                    .RENVEVIAListAdd("    " & TempStr, 0)

                            End Select
                        End If
                    End With
                End If
            Loop Until addLossNum < 0

            .BindEnd()

            ' "###0.00" gives two decimals, so a total of 1.2 shows as 1.20.
            Me.TXT_TotalK.Text = Format(TotalLossCoeff, "###0.00")
            LBL_PlusDynamicLosses.Visible = DynamicFlag

            ' Runs after the total is set.
            CheckAdditionalLossesOnTab()
        End With
    End Sub

    ''' <summary>
    ''' The Hashtable keeps each pipe name to one entry; string keys compare with case, so names
    ''' differing only in case both appear. An entry that throws, such as a Nothing name, which
    ''' Hashtable rejects as a key, is skipped by the empty Catch. Every entry's value is -1, so
    ''' selection is by name, as the final call does for this form's pipe.
    ''' </summary>
    Private Sub LoadComboNames()
        Dim i As Integer
        Dim A As System.Collections.Hashtable = New System.Collections.Hashtable
        With CMB_Name
            .BindStart()
            For i = 1 To GlobalDeclarations.MaxPipeIndex
                Try
                    If Not A.Contains(GlobalDeclarations.PipeObj(i).Name) Then
                        A.Add(GlobalDeclarations.PipeObj(i).Name, -1)
                        .RENVEVIAListAdd(GlobalDeclarations.PipeObj(i).Name, -1)
                    End If
                Catch ex As Exception
                End Try
            Next
            .BindEnd()
            .RENVEVIAListSetSelectedItem(FormPipeObj.Name, True)
        End With
    End Sub

    ''' <summary>
    ''' Collects the numbers of every pipe except CurrentPipeIndex into OtherNums(1 to Count), sorts
    ''' them, and maps each number back to its array index with PipeIndexFromTag. Example: pipes
    ''' numbered 7, 3 and 5 with the current pipe being 3 list 5 then 7.
    ''' </summary>
    Private Sub LoadOtherPipeNums()
        Dim OtherNums(GlobalDeclarations.MaxPipeIndex) As Integer
        Dim N As Integer
        Dim Count As Integer
        Dim ParentIndex As Integer
        Dim OtherPipeIndex As Integer
        'GET AN ARRAY OF ALL OTHER PIPE NUMBERS (NOT INCLUDING THE DISPLAYED ONE)
        If EXE_Mode Then On Error Resume Next
        If GlobalDeclarations.MaxPipeIndex > 0 Then
            Count = 0
            For N = 1 To GlobalDeclarations.MaxPipeIndex
                If N <> CurrentPipeIndex Then
                    Count = Count + 1
                    OtherNums(Count) = GlobalDeclarations.PipeObj(N).Number
                End If
            Next N
        End If
        'SORT THE ARRAY
        Call Sort_Integer_Array(OtherNums, Count)
        'LOAD THE COMBO WITH OTHER NUMBERS AND THIS ONE'S PARENT PIPE DATA
        With CMB_SameAs
            .BindStart()
            ' The parent entry comes first and carries the parent array index from
            ' FindParentArrayIndex, not a pipe index; it is left out when that index is not
            ' positive.
            ParentIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(2, GlobalDeclarations.PipeObj(CurrentPipeIndex).Number)
            If ParentIndex > 0 Then .RENVEVIAListAdd("Parent Pipe Data", ParentIndex)
            For N = 1 To Count
                OtherPipeIndex = PipeIndexFromTag(OtherNums(N))
                .RENVEVIAListAdd(GlobalDeclarations.PipeObj(OtherPipeIndex).NumberAndName(False, 1, False), OtherPipeIndex)
            Next
            .BindEnd()
            ' Clearing the selection leaves no pipe chosen until the user picks one.
            CMB_SameAs.SelectedIndex = -1
        End With
    End Sub
#End Region

End Class
