' Copies the settings edited on this fluid and environment control into the shared SystemData
' structure, and loads saved fluids back into the project-fluid tree. TransferSystemData is the
' entry point: it runs TransferFluid, then TransferEnvironmentalProperties, then
' FluidData.SyncInternalData. TransferFluid branches on the checked database option. The Chempak
' and REFPROP branches rebuild the 1-based ProjectFluid array from the tree's top-level nodes,
' turning each mixture node's children into mixture items. The standard and ASME branches keep a
' single fluid or fall back to the "None" placeholder. AddFluidToTree and LoadChempakIntoTree do
' the reverse, writing each stored fraction into a child node's Tag so that the save routines can
' read it back from the Tag.
Option Strict Off
Option Explicit On
Imports Go = Northwoods.Go
Partial Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents OPT_Database_RefProp As System.Windows.Forms.RadioButton
    Public WithEvents BTN_AccuracyHelp As System.Windows.Forms.Button

#Region "Form Globals"
    ''' <summary>
    ''' Runs when the control is disposed, not when a form closes. Any exception from
    ''' DisposeControls is swallowed so that disposal still completes.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A separate instance created in New and filled from the caller's data, so edits on this
    ''' control work on this object rather than on the one that was passed in. TransferSystemData
    ''' calls SyncInternalData on it after every transfer.
    ''' </summary>
    Friend FluidData As AnalysisSetup.FluidPropertiesData

    Friend Sub New(FluidDataIn As AnalysisSetup.FluidPropertiesData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' A new object is created before CopyMeFrom is called, so FluidData never refers to
        ' FluidDataIn itself.
        Me.FluidData = New AnalysisSetup.FluidPropertiesData()
        Me.FluidData.CopyMeFrom(FluidDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

    End Sub


    ''' <summary>
    ''' Resets SystemData to one placeholder fluid named "None", using the AFT Standard source,
    ''' Redlich-Kwong state and generalized enthalpy. It is reached when the standard or ASME tree
    ''' does not hold exactly one fluid, and when a Chempak save finds no top-level nodes.
    ''' </summary>
    Private Sub SetFluidToNone()

        'would only be used for steady and explicit state
        With SystemData
            ' ReDim with upper bound 1 creates elements 0 and 1. Only index 1 is filled, which
            ' matches the 1-based use of ProjectFluid throughout this file.
            ReDim .ProjectFluid(1)
            .ProjectFluid(1) = New Fluid()
            .DatabaseSource = FluidDatabase.AFTStandard
            .StateModel = StateModelEnum.StateModelRedlichKwong
            .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelGeneralized
            With .ProjectFluid(1)
                .FluidName = "None"
                .StateModel_NOTUSED = 0
                .EnthalpyModel_NOTUSED = 0
            End With
        End With


    End Sub

    ''' <summary>
    ''' Operates in the Transient Solution mode only.
    ''' </summary>
    Friend Function TransferSystemData(Optional ByVal DataBlockToTransfer As SystemPropertiesDataBlock = SystemPropertiesDataBlock.All, Optional ByVal ViaTimer As Boolean = False) As Boolean

        ' In EXE_Mode a runtime error moves execution on to the next statement. A failed step
        ' therefore still lets the function reach Return True, unless TransferFluid itself
        ' returned False.
        If EXE_Mode Then On Error Resume Next

        ' Or does not short-circuit, so both comparisons are always evaluated. A False result from
        ' TransferFluid (the user declining a library switch) returns at once, which skips the
        ' environmental transfer and the sync.
        If DataBlockToTransfer = SystemPropertiesDataBlock.All Or DataBlockToTransfer = SystemPropertiesDataBlock.Fluid Then
            If TransferFluid(ViaTimer) = False Then Return False
        End If

        If DataBlockToTransfer = SystemPropertiesDataBlock.All Or DataBlockToTransfer = SystemPropertiesDataBlock.EnvironmentalProperties Then
            TransferEnvironmentalProperties()
        End If

        ' Runs for every block choice, including a transfer of environmental properties only.
        FluidData.SyncInternalData()

        Return True

    End Function
    ''' <summary>
    ''' Operates in the Transient Solution mode only.
    ''' </summary>
    Private Function TransferFluid(Optional ByVal ViaTimer As Boolean = False) As Boolean ' Add fluid from library to system data structure.

        Dim Idx As Integer
        Dim Result As DialogResult
        Dim LocalNode As TreeNode

        ' Exactly one branch runs, picked by the first checked database option in this order. If
        ' none is checked, only the shared accuracy, gamma and concentration settings below are
        ' written.
        If OPT_Database_Chempak.Checked Then
            SaveChempakFluid()

        ElseIf OPT_Database_AFTStandard.Checked = True Or OPT_Database_UserLib.Checked = True Then

            With SystemData

                'user switches to standard/custom library from another library
                If TempNumChempakFluids > 0 Then ' Changing Databases.
                    ' Timer-driven transfers skip the prompt and go ahead without asking. An
                    ' interactive No sets Cancelled and returns False.
                    If ViaTimer = False Then
                        Cursor.Current = Cursors.Default
                        Dim LibraryName = "Chempak"
                        If (SaveSystemData.NumberOfProjectFluids > 0) Then LibraryName = If(SaveSystemData.ProjectFluid(1).FluidType = FluidDatabase.Chempak, "Chempak", "REFPROP")
                        Result = ShowMessage(("You have selected fluids or have created mixtures from the " & LibraryName & " library but have changed to the " & AFTAppName & " Standard Library. These fluids and mixtures will be lost. Do you want to continue?"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                        If Result = DialogResult.No Then Cancelled = True : Return False
                    End If
                End If

                ' TreeView.Nodes holds only the root nodes, so this counts fluids and mixtures,
                ' not their components.
                .NumberOfProjectFluids = TVW_ProjectFluids.Nodes.Count

                'if only one project selected it will be a standard fluid
                If .NumberOfProjectFluids = 1 Then

                    ' A positive custom-fluid index means the single node names a custom fluid.
                    ' ProjectFluid(1) is then rebuilt from the custom data with DatabaseSource 1.
                    ' Otherwise the existing ProjectFluid(1) is kept and only refreshed by
                    ' SaveStandardFluid.
                    If GetCustomFluidIndex(TVW_ProjectFluids.Nodes(0).Text) > 0 Then
                        'user switches to standard database from another database
                        ReDim .ProjectFluid(1)
                        .ProjectFluid(1) = New Fluid()
                        .DatabaseSource = 1
                        Dim node As TreeNode = TVW_ProjectFluids.Nodes(0)
                        SetUpCustomFluidData(node.Text, .ProjectFluid(1), 0, Idx)
                    Else
                        'user switches between standard fluids in standard database
                    End If
                    SaveStandardFluid(.ProjectFluid(1))

                    .StateModel = CMB_EquationOfState.RENVEVIAListSelectedValue()
                    .EnthalpyModel = CMB_EnthalpyModel.RENVEVIAListSelectedValue()
                    .CompressibilityFactorUser = 0
                    ' A constant-Z model needs a positive Z. For example, TXT_Z "0" leaves
                    ' CompressibilityFactorUser at 0 and switches the state model to
                    ' Redlich-Kwong, so a non-positive value never reaches the solver.
                    If .StateModel = StateModelEnum.StateModelZConstant Then
                        .CompressibilityFactorUser = CSingle(TXT_Z.Text, False, False)
                        If .CompressibilityFactorUser <= 0 Then .StateModel = StateModelEnum.StateModelRedlichKwong
                    End If

                Else
                    ' Zero nodes or more than one node cannot be stored as a single standard
                    ' fluid, so the placeholder is used.
                    SetFluidToNone()
                End If

            End With

        ElseIf OPT_Database_ASME.Checked Then
            ' Uses the same library-switch prompt as the standard branch. A single ASME fluid is
            ' always built fresh, with the Engineering type, steam-table state and enthalpy
            ' models, and any mixtures cleared.
            With SystemData
                If TempNumChempakFluids > 0 Then ' Changing Databases.
                    If ViaTimer = False Then
                        Cursor.Current = Cursors.Default
                        Dim LibraryName = "Chempak"
                        If (SaveSystemData.NumberOfProjectFluids > 0) Then LibraryName = If(SaveSystemData.ProjectFluid(1).FluidType = FluidDatabase.Chempak, "Chempak", "REFPROP")
                        Result = ShowMessage(("You have selected fluids or have created mixtures from the " & LibraryName & " library but have changed to the " & AFTAppName & " Standard Library. These fluids and mixtures will be lost. Do you want to continue?"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                        If Result = DialogResult.No Then Cancelled = True : Return False
                    End If
                End If
                .NumberOfProjectFluids = TVW_ProjectFluids.Nodes.Count
                'if only one project selected it will be a standard fluid
                If .NumberOfProjectFluids = 1 Then
                    'user switches to ENG92 database from another database
                    ReDim .ProjectFluid(1)
                    .ProjectFluid(1) = New Fluid()
                    .ProjectFluid(1).FluidType = FluidDatabase.Engineering
                    'user switches between standard fluids in Eng92 database
                    .DatabaseSource = FluidDatabase.Engineering
                    .StateModel = StateModelEnum.StateModelSteamTables
                    .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelSteamTables
                    With .ProjectFluid(1)
                        .FluidName = TVW_ProjectFluids.Nodes(0).Text
                        .FluidNameAlias = GetAliasName(.FluidName)
                        .ClearAllMixtures()
                    End With
                Else
                    SetFluidToNone()
                End If
            End With
        ElseIf OPT_Database_RefProp.Checked Then
            ' The REFPROP branch skips the switch prompt and rebuilds the fluid list directly from
            ' the tree.
            SaveRefPropFluid()
        End If

        With SystemData

            ' Accuracy codes are 2 for standard and 1 for high. When neither button is checked,
            ' the previous value stays. The same coding applies to gamma and sonic-speed accuracy
            ' below.
            If OPT_PropertyAccuracy_Standard.Checked Then
                .InterpolationAccuracy = 2
            ElseIf OPT_PropertyAccuracy_High.Checked Then
                .InterpolationAccuracy = 1
            End If

            If OPT_MixtureFraction_Mass.Checked Then
                .FractionUnitsType = MixtureFractionUnits.MixtureMassFraction
            ElseIf OPT_MixtureFraction_Mole.Checked Then
                .FractionUnitsType = MixtureFractionUnits.MixtureMoleFraction
            End If

            If OPT_GammaAccuracy_Standard.Checked Then
                .GammaAccuracy = 2
            ElseIf OPT_GammaAccuracy_High.Checked Then
                .GammaAccuracy = 1
            End If

            If OPT_SonicAccuracy_Standard.Checked Then
                .SonicSpeedAccuracy = 2
            ElseIf OPT_SonicAccuracy_High.Checked Then
                .SonicSpeedAccuracy = 1
            End If

            If OPT_SpecificHeatRatioSource_Database.Checked Then
                .GammaSource = 0
            ElseIf OPT_SpecificHeatRatioSource_User.Checked Then
                .GammaSource = 1
            End If

            ' A user gamma is kept only when the source is User and the value exceeds 1. For
            ' example, an entry of 1.0 resets GammaSource to 0 (database) and GammaUser to 0. And
            ' does not short-circuit, so the text is converted even when the source is the
            ' database.
            If .GammaSource = 1 And CSingle(TXT_SpecificHeatRatio.Text, False, False) > 1 Then
                .GammaUser = CSingle(TXT_SpecificHeatRatio.Text, False, False)
            Else
                .GammaSource = 0
                .GammaUser = 0
            End If

            ' Counts leaf items: a root node with children adds its child count, and a root
            ' without children adds 1. For example, a three-component mixture plus one pure fluid
            ' gives 4.
            Dim NumPipeSegments As Integer = 0

            For Each LocalNode In TVW_ProjectFluids.Nodes
                If LocalNode.GetNodeCount(False) > 0 Then
                    NumPipeSegments = NumPipeSegments + LocalNode.GetNodeCount(False)
                Else
                    NumPipeSegments = NumPipeSegments + 1
                End If

            Next LocalNode

            ' Concentration balancing is switched on only for Chempak or REFPROP fluids with more
            ' than one counted item. A single pure Chempak fluid gives 1, so it is off; a
            ' two-component mixture gives 2, so it is on.
            Select Case .ProjectFluid(1).FluidType
                Case FluidDatabase.NoneDefined, FluidDatabase.AFTStandard, FluidDatabase.Engineering
                    SolutionData.ConcentrationBalance = False
                Case FluidDatabase.Chempak, FluidDatabase.RefProp
                    If NumPipeSegments = 1 Then
                        SolutionData.ConcentrationBalance = False
                    Else
                        SolutionData.ConcentrationBalance = True
                    End If
            End Select

            ' Source junctions are updated only on interactive transfers. Timer-driven calls leave
            ' them unchanged.
            If ViaTimer = False Then ChangeAllSourceJunctions()

            GeneralPref.ShowASFluidAccuracy = CHK_FluidAccuracySettings.Checked

        End With
        Return True

    End Function

    ''' <summary>
    ''' Operates in the Transient Solution mode only.
    ''' </summary>
    Private Sub TransferEnvironmentalProperties()

        With SystemData
            ' A blank pressure stores units "None" and the default 14.7 psia, and leaves
            ' AmbientPressure unchanged. Otherwise the entered value is converted to psia from the
            ' chosen units.
            If String.IsNullOrEmpty(TXT_AtmosphericPressure.Text) Then
                .AmbientPressureUnits = "None" 'always store none
                .PAmbientPSIA = 14.7
            Else
                .AmbientPressure = CSingle(TXT_AtmosphericPressure.Text, False, False)
                .AmbientPressureUnits = CMB_AtmosphericPressureUnits.Text
                .PAmbientPSIA = ConvertPressure(.AmbientPressure, .AmbientPressureUnits, "psia", -1)
            End If
            If OPT_AccerelerationType_Gravitational.Checked Then
                .AccelerationSource = 0
            ElseIf OPT_AccerelerationType_Rotational.Checked Then
                .AccelerationSource = 1
            End If
            ' A blank acceleration value stores 0 instead of converting empty text.
            If String.IsNullOrEmpty(TXT_Gravity.Text) Then
                .Gravity = 0
            Else
                .Gravity = CSingle(TXT_Gravity.Text, False, False)
            End If
            ' A blank STP entry only marks its units "None" and leaves the stored value as it was.
            ' The temperature block below follows the same rule.
            If String.IsNullOrEmpty(TXT_STPPressure.Text) Then
                .STPPressureUnits = "None" 'always store none
            Else
                .STPPressure = CSingle(TXT_STPPressure.Text, False, False)
                .STPPressureUnits = CMB_STPPressureUnits.Text
            End If
            If String.IsNullOrEmpty(TXT_STPTemperature.Text) Then
                .STPTemperatureUnits = "None" 'always store none
            Else
                .STPTemperature = CSingle(TXT_STPTemperature.Text, False, False)
                .STPTemperatureUnits = CMB_STPTemperatureUnits.Text
            End If
            ' The laminar and turbulent transition Reynolds numbers are converted with no blank
            ' check, unlike the fields above.
            .ReTransLam = CSingle(TXT_Laminar.Text, False, False)
            .ReTransTurb = CSingle(TXT_Turbulent.Text, False, False)
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds ProjectFluid from the tree for the REFPROP database. The first pass sizes the array
    ''' and the second fills one Fluid per root node, numbering mixtures in the order they are met.
    ''' </summary>
    Private Sub SaveRefPropFluid()

        'Transfers data from tree to structure.

        If EXE_Mode Then On Error Resume Next

        Dim NumPipeSegments As Integer = 0
        Dim LocalNode As TreeNode

        ' Counts root nodes only, so NumberOfProjectFluids equals the number of pure fluids plus
        ' mixtures.
        For Each LocalNode In TVW_ProjectFluids.Nodes
            NumPipeSegments = NumPipeSegments + 1
        Next LocalNode

        SystemData.NumberOfProjectFluids = NumPipeSegments
        If SystemData.NumberOfProjectFluids > 0 Then
            ReDim SystemData.ProjectFluid(SystemData.NumberOfProjectFluids)
            SystemData.ProjectFluid(1) = New Fluid()
            SystemData.ProjectFluid(1).ClearAllMixtures()
        End If

        ' Reset so that the counter can serve as the 1-based write index in the second pass.
        NumPipeSegments = 0

        Dim I As Integer = 0
        Dim J As Integer
        Dim NumNodes As Integer

        For Each LocalNode In TVW_ProjectFluids.Nodes
            If LocalNode.Parent Is Nothing Then
                NumPipeSegments = NumPipeSegments + 1
                SystemData.ProjectFluid(NumPipeSegments) = New Fluid()

                With SystemData.ProjectFluid(NumPipeSegments)
                    ' FluidType follows whichever database option is checked when this runs.
                    If OPT_Database_AFTStandard.Checked Then
                        .FluidType = FluidDatabase.AFTStandard
                    Else
                        If OPT_Database_ASME.Checked Then
                            .FluidType = FluidDatabase.Engineering
                        Else
                            If OPT_Database_Chempak.Checked Then
                                .FluidType = FluidDatabase.Chempak
                            Else
                                If OPT_Database_RefProp.Checked Then
                                    .FluidType = FluidDatabase.RefProp
                                End If
                            End If
                        End If
                    End If

                    If SysPropFluidType(LocalNode.Tag) = 1 Then
                        .FluidName = RemoveEndParentheticalString(LocalNode.Text)
                        .FluidNameAlias = GetAliasName(.FluidName)
                        I = I + 1
                        .CPFluid_IR = 0

                        .CPMixtureNumber = I

                        J = 0

                        ' Each child becomes one mixture item. Item J is written only when
                        ' CPNumFluidsInMixture has reached J after AddMixtureItem. The fraction is
                        ' read from the child's Tag, which holds the 0-to-1 value, not the
                        ' percentage shown in the text.
                        For NumNodes = 0 To LocalNode.Nodes.Count - 1

                            J = J + 1
                            .AddMixtureItem()
                            If J <= .CPNumFluidsInMixture Then
                                .CPMixture(J).Fluidname = RemoveEndParentheticalString(LocalNode.Nodes.Item(NumNodes).Text)
                                .CPMixture(J).FluidNameAlias = GetAliasName((.CPMixture(J).Fluidname))
                                .CPMixture(J).Fluid_IR = SysPropGetIR(LocalNode.Nodes.Item(NumNodes).Name)
                                .CPMixture(J).MixtureFraction = CSingle(CStr(LocalNode.Nodes.Item(NumNodes).Tag), False, False)
                            End If
                        Next NumNodes
                    Else
                        ' A pure fluid uses its node text as the name and takes its IR from the
                        ' node Tag, with mixture number 0.
                        .FluidName = LocalNode.Text
                        .FluidNameAlias = GetAliasName(.FluidName)
                        .CPMixtureNumber = 0
                        .CPFluid_IR = SysPropGetIR(LocalNode.Tag)
                    End If

                    ' Every fluid gets the current temperature limits, stored in the preferred
                    ' temperature units.
                    .MaxTemp = TempMaxTemperature
                    .MinTemp = TempMinTemperature
                    .TemperatureUnits = ParameterData.PreferredUnits(ParameterCodeEnum.Temperature)

                End With
            End If
        Next LocalNode

        SystemData.DatabaseSource = FluidDatabase.RefProp

    End Sub

    ''' <summary>
    ''' Adds one root node for a fluid. A positive CPFluid_IR makes a pure-fluid node keyed by the
    ''' individual-fluid prefix plus the IR. Otherwise it makes a mixture node keyed by the mixture
    ''' number, with one child per component, and registers each name's alias.
    ''' </summary>
    Private Sub AddFluidToTree(ByRef LocalFluid As Fluid)

        'Loads fluid from library into treeview.

        If EXE_Mode Then On Error Resume Next

        Dim LocalNode As TreeNode
        Dim ChildNode As TreeNode
        Dim MixtureKey As String

        With LocalFluid
            Select Case .CPFluid_IR
                Case Is > 0
                    LocalNode = AddNodeToTreeView(TVW_ProjectFluids,
                                                  "",
                                                  MixKey(FluidIndexType.IndividualFluid, 0) & CStr(.CPFluid_IR),
                                                  .FluidName, -1, Nothing)
                    AddNewAlias((LocalNode.Text))
                    SetAliasName((LocalNode.Text), .FluidNameAlias)
                Case Else
                    Dim I As Integer

                    MixtureKey = MixKey(FluidIndexType.MixtureFluid, .CPMixtureNumber)

                    LocalNode = AddNodeToTreeView(TVW_ProjectFluids,
                                                  "",
                                                  MixtureKey,
                                                  .FluidName & " (mixture)", -1, Nothing)

                    ' Child text shows the percentage: a fraction of 0.25 becomes "Name (25%)".
                    ' The raw 0.25 is stored in Tag so that the save routines can recover it
                    ' exactly.
                    For I = 1 To LocalFluid.CPNumFluidsInMixture
                        ChildNode = AddNodeToTreeView(TVW_ProjectFluids,
                                                      MixtureKey,
                                                      MixKey(FluidIndexType.MixtureFraction, .CPMixtureNumber) & CStr(.CPMixture(I).Fluid_IR),
                                                      .CPMixture(I).Fluidname & " (" & CStr(100 * .CPMixture(I).MixtureFraction) & "%)", -1, Nothing)
                        AddNewAlias(.CPMixture(I).Fluidname)
                        SetAliasName(.CPMixture(I).Fluidname, .CPMixture(I).FluidNameAlias)
                        ChildNode.Tag = .CPMixture(I).MixtureFraction
                    Next

                    ' Expanded so the components are visible as soon as the mixture is loaded.
                    LocalNode.Expand()

            End Select
        End With
        LocalNode = Nothing

    End Sub


    ''' <summary>
    ''' Fills the tree from SystemData, the reverse of SaveChempakFluid, and selects the first root
    ''' node when there is one.
    ''' </summary>
    Private Sub LoadChempakIntoTree()

        'Loads data from structure into treeview.

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        With SystemData
            For I = 1 To .NumberOfProjectFluids
                AddFluidToTree(.ProjectFluid(I))
            Next

            If TVW_ProjectFluids.Nodes.Count > 0 Then
                TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes(0)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Saves the tree as Chempak fluids in two passes. The first counts roots and allocates the
    ''' array, falling back to the placeholder when there are none. The second fills each fluid in
    ''' tree order.
    ''' </summary>
    Private Sub SaveChempakFluid()

        'Saves treeview contents to sysinfo.

        If EXE_Mode Then On Error Resume Next

        Dim MainPipeCount As Integer = 0 'counts main pipes
        Dim ChildCount As Integer 'counts child pipes
        Dim LocalNode As TreeNode
        Dim I As Integer
        Dim J As Integer
        Dim NumNodes As Integer

        For Each LocalNode In TVW_ProjectFluids.Nodes
            If LocalNode.Parent Is Nothing Then MainPipeCount = MainPipeCount + 1
        Next LocalNode

        If MainPipeCount = 0 Then
            SetFluidToNone()
            Exit Sub 'failsafe.
        End If

        With SystemData

            .DatabaseSource = FluidDatabase.Chempak
            ' Phase is fixed at 1 whenever Chempak fluids are saved.
            .ChempakPhase = 1
            .NumberOfProjectFluids = MainPipeCount
            ReDim .ProjectFluid(.NumberOfProjectFluids)

            ' Each slot gets its own Fluid before the fill pass, so With blocks on
            ' ProjectFluid(MainPipeCount) never work on an empty element.
            For I = 1 To .NumberOfProjectFluids
                .ProjectFluid(I) = New Fluid()
            Next

            MainPipeCount = 0
            ChildCount = 0

            For Each LocalNode In TVW_ProjectFluids.Nodes
                If LocalNode.Parent Is Nothing Then
                    MainPipeCount = MainPipeCount + 1

                    With SystemData.ProjectFluid(MainPipeCount)
                        .FluidType = FluidDatabase.Chempak

                        ' ChildCount rises once per mixture node, not once per component, and
                        ' becomes that mixture's CPMixtureNumber. For example, the tree pure,
                        ' mixture, mixture gives mixture numbers 1 and 2.
                        If SysPropFluidType(LocalNode.Tag) = 1 Then
                            .FluidName = RemoveEndParentheticalString(LocalNode.Text)
                            .FluidNameAlias = GetAliasName(.FluidName)
                            ChildCount = ChildCount + 1
                            .CPFluid_IR = 0

                            .CPMixtureNumber = ChildCount

                            J = 0

                            ' Child text carries the " (n%)" suffix added by AddFluidToTree, so
                            ' the name is taken through RemoveEndParentheticalString. The fraction
                            ' comes from the child's Tag.
                            For Each ChildNode As TreeNode In LocalNode.Nodes
                                J = J + 1
                                .AddMixtureItem()
                                NumNodes = ChildNode.Index
                                If J <= .CPNumFluidsInMixture Then
                                    .CPMixture(J).Fluidname = RemoveEndParentheticalString(ChildNode.Text)
                                    .CPMixture(J).FluidNameAlias = GetAliasName(.CPMixture(J).Fluidname)
                                    .CPMixture(J).Fluid_IR = SysPropGetIR(ChildNode.Name)
                                    .CPMixture(J).MixtureFraction = CSingle(CStr(ChildNode.Tag), False, False)
                                End If
                            Next
                        Else
                            .FluidName = LocalNode.Text
                            .FluidNameAlias = GetAliasName(.FluidName)
                            .CPMixtureNumber = 0
                            .CPFluid_IR = SysPropGetIR(LocalNode.Tag)
                        End If

                        .MaxTemp = TempMaxTemperature
                        .MinTemp = TempMinTemperature
                        .TemperatureUnits = ParameterData.PreferredUnits(ParameterCodeEnum.Temperature)

                    End With
                End If
            Next LocalNode

        End With
    End Sub

    ''' <summary>
    ''' Clears the fluid references in SaveSystemData for slots 1 to NumberOfProjectFluids. The
    ''' array size and the count are left unchanged.
    ''' </summary>
    Private Sub UnloadFormObjects()

        'Destroys data structures on form close.

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        With SaveSystemData
            For I = 1 To .NumberOfProjectFluids
                .ProjectFluid(I) = Nothing
            Next I
        End With

    End Sub


End Class
