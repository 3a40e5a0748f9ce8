' Backs a user control for linking Fathom heat exchanger junctions to Arrow heat exchangers: an
' on/off choice, a relative heat-rate tolerance and a grid pairing one junction from each side per
' row. The constructor fills two fresh settings objects from the caller's data, a working one the
' form edits and an initial one kept for comparison, then LoadData puts their values into the
' controls. TransferData writes the controls back into the link manager, rebuilds the links from
' the grid rows only while the grid is visible, reruns validation and then, unless called from a
' timer, lets ToggleLinkToFathom confirm a change of the on/off state against the initial data.
' Validation stores one message per grid cell in gridUndefinedExplanations; the cell icons, the
' hover tooltips and TransferData's per-link validity flag all read that shared array.
Option Explicit On
Option Strict Off

#Region "Imports"
Imports System.Collections.Generic
Imports System.Security.Principal

Imports AFT
Imports CodeBase.AnalysisSetup
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
#End Region

Partial Public Class AS_ThermalLinkUC
#Region "Declarations"
    ''' <summary>
    ''' Working settings that every control on this form reads and writes; it is reachable from the
    ''' rest of the assembly so the owner can collect the edited values.
    ''' </summary>
    Friend SolutionUtilitiesData As AnalysisSetup.SolutionUtilitiesData
    ''' <summary>
    ''' Snapshot filled once in the constructor; ToggleLinkToFathom compares its
    ''' RunCrossAppHXLinking with the working value to decide whether linking was switched on or
    ''' off.
    ''' </summary>
    Dim InitialSolutionUtilitiesData As AnalysisSetup.SolutionUtilitiesData

    ''' <summary>
    ''' The instance created here is replaced in the constructor by the working settings'
    ''' HeatExchangerLinkManager, and every later read and write goes to that one.
    ''' </summary>
    Dim HXLinkManager As New HeatExchangerLinkManager_Cls
    ''' <summary>
    ''' True only while LoadData runs; GRD_Links_BeforeEdit returns at once while it is set, but no
    ''' other handler checks it.
    ''' </summary>
    Dim Loadflag As Boolean = False
    Dim isFormCompletelyLoaded As Boolean = False

    ''' <summary>
    ''' Keyed by Arrow junction tag number; checkHeatExchangerLinks refills it from the link manager
    ''' and looks up the number parsed from each Arrow cell.
    ''' </summary>
    Dim ArrowHeatExchangerTagsList As New SortedList(Of Integer, String)
    ''' <summary>
    ''' Indexed by (grid row, grid column), with columns 1 and 2 in use; an empty string or Nothing
    ''' means the cell passed validation. checkHeatExchangerLinks resizes it to the grid,
    ''' MouseEnterCell shows its text, and TransferData turns it into each link's isLinkValid.
    ''' </summary>
    Dim gridUndefinedExplanations(1, 2) As String

    ''' <summary>
    ''' Shows the rich hover hints built in ShowTooltip; GRD_Links_MouseLeaveCell hides them.
    ''' </summary>
    Dim TTController As New ToolTipController
#End Region
#Region "Custom Methods"
    ''' <summary>
    ''' Each of the two settings objects is created new and filled by CopyMeFrom from the input with
    ''' every section in the group, so the form never holds the caller's instance itself.
    ''' </summary>
    Friend Sub New(ByVal solutionUtilitiesDataIn As AnalysisSetup.SolutionUtilitiesData)
        ' This call is required by the Windows Form Designer. 
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Private SolutionUtilitiesData. defines the data values on this form.
        Me.SolutionUtilitiesData = New AnalysisSetup.SolutionUtilitiesData
        Me.SolutionUtilitiesData.CopyMeFrom(solutionUtilitiesDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        'Private SolutionUtilitiesData defines the initial values for the Utility Data so any changes can be undone
        InitialSolutionUtilitiesData = New AnalysisSetup.SolutionUtilitiesData
        InitialSolutionUtilitiesData.CopyMeFrom(solutionUtilitiesDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        ' Must follow the copy into the working settings, because LoadData reads the tolerance and
        ' the on/off state from this manager.
        HXLinkManager = SolutionUtilitiesData.HeatExchangerLinkManager
        LoadData()

    End Sub

    ''' <summary>
    ''' Sets up the control in its reduced layout: the link grid, its three buttons, the tolerance
    ''' controls and the imbalance label are hidden, and only the option buttons, status frame and
    ''' the label below it stay in view.
    ''' </summary>
    Private Sub LoadData()
        Loadflag = True

        LBL_DirectUserToFathomUC.Visible = True
        ' Places the label left-aligned with the status frame and 10 pixels under its bottom edge.
        LBL_DirectUserToFathomUC.Left = FRM_ThermalLinkStatus.Left
        LBL_DirectUserToFathomUC.Top = FRM_ThermalLinkStatus.Bottom + 10

        BTN_NewLink.Visible = False
        BTN_DeleteLink.Visible = False
        BTN_DeleteAllLinks.Visible = False
        GRD_Links.Visible = False

        LBL_HeatRateTolerance.Visible = False
        TXT_HeatRateTolerance.Visible = False
        ' The tolerance text is filled even though the box is hidden, because TransferData parses
        ' this text back into RelativeHeatRateTolerance on every call.
        TXT_HeatRateTolerance.Text = CStr(HXLinkManager.RelativeHeatRateTolerance)

        LBL_HeatRateImbalanceInfo.Visible = False

        ' Setting Checked here can raise OPT_On.CheckedChanged, which runs validation straight
        ' away; Loadflag does not stop that handler.
        If HXLinkManager.RunCrossAppHXLinking Then
            OPT_On.Checked = True
        Else
            OPT_Mode_Ignore.Checked = True
        End If

        Loadflag = False
    End Sub

    ''' <summary>
    ''' Copies the controls into the link manager. ViaTimer = True skips the confirmation dialogs in
    ''' ToggleLinkToFathom, so a timer-driven call never stops to ask the user.
    ''' </summary>
    Friend Sub TransferData(Optional ByVal ViaTimer As Boolean = False)
        Dim RowIndex As Integer
        Dim LinkID As Integer
        Dim tagTest As Integer

        HXLinkManager.RunCrossAppHXLinking = OPT_On.Checked

        With HXLinkManager
            .RelativeHeatRateTolerance = CommonNumbers.CSingle(TXT_HeatRateTolerance.Text)
            ' Links are cleared and then added again one per row. The loop at 397 reads .Item(i)
            ' for grid row i, so it relies on the links being added in row order. This happens
            ' only while the grid is in use.
            If GRD_Links.Visible Then
            .ClearLinks()
            With GRD_Links
                ' Row 0 is the header, so data rows 1 to Rows - 1 each become one link.
                For RowIndex = 1 To .Rows - 1
                    ' AddLink returns the index of the new entry, which addresses it in
                    ' HeatExchangerLinkObj for the rest of this pass.
                    LinkID = HXLinkManager.AddLink
                    ' RowData carries the ID of a link loaded earlier; rows added by
                    ' BTN_NewLink_Click have no RowData, CInt gives 0, and GetLinkIDToUse supplies
                    ' a new ID instead.
                    tagTest = CInt(.RowData(RowIndex))
                    If tagTest = 0 Then
                        HXLinkManager.HeatExchangerLinkObj(LinkID).LinkID = HXLinkManager.GetLinkIDToUse
                    Else
                        HXLinkManager.HeatExchangerLinkObj(LinkID).LinkID = tagTest
                    End If
                    HXLinkManager.HeatExchangerLinkObj(LinkID).FathomJctName = .TextMatrix(RowIndex, grdVarColEnum.grdVarColObjTag)
                    HXLinkManager.HeatExchangerLinkObj(LinkID).ArrowJctName = .TextMatrix(RowIndex, grdVarColEnum.grdVarColObjLinkTag)

                    With HXLinkManager.HeatExchangerLinkObj(LinkID)
                        ' "None" or an empty cell becomes tag -1; otherwise the first character is
                        ' dropped and the text up to the first space is parsed, so a cell reading
                        ' "J12 Cooler" gives "J12", then "12", then tag 12. A non-numeric
                        ' remainder makes CInt throw out of this method.
                        If .FathomJctName = "None" OrElse .FathomJctName = "" Then
                            .FathomJctTag = -1
                        Else
                            If .FathomJctName.IndexOf(" ") = -1 Then
                                .FathomJctTag = CInt(.FathomJctName.Substring(1))
                            Else
                                .FathomJctTag = CInt(.FathomJctName.Remove(.FathomJctName.IndexOf(" ")).Substring(1))
                            End If
                        End If
                        ' Same parsing for the Arrow column, again with -1 for "None" or an empty
                        ' cell.
                        If .ArrowJctName = "None" OrElse .ArrowJctName = "" Then
                            .ArrowJctTag = -1
                        Else
                            If .ArrowJctName.IndexOf(" ") = -1 Then
                                .ArrowJctTag = CInt(.ArrowJctName.Substring(1))
                            Else
                                .ArrowJctTag = CInt(.ArrowJctName.Remove(.ArrowJctName.IndexOf(" ")).Substring(1))
                            End If
                        End If
                    End With
                Next
            End With
            End If

            ' Validation runs before the links are marked so gridUndefinedExplanations reflects
            ' the grid as it stands now; the Arrow connection state is taken from whether the
            ' could-not-connect label is showing.
            ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)

            ' Link i is matched with grid row i, and it counts as valid only when neither the
            ' Fathom column nor the Arrow column holds a message for that row.
            Try
                For i As Integer = 1 To GRD_Links.Rows - 1
                    .HeatExchangerLinkObj(i).isLinkValid = True
                    For ii As Integer = 1 To 2
                        If gridUndefinedExplanations(i, ii) <> "" Then
                            .HeatExchangerLinkObj(i).isLinkValid = False
                        End If
                    Next
                Next
            Catch ex As Exception
                'This occurs where an error occurs in the above entering new tags and validating data or trying to access the selected items in the link grid.  This only occurs when there is a problem with the grid data
            End Try

            If ViaTimer = False Then ToggleLinkToFathom()
        End With
    End Sub

    ''' <summary>
    ''' Acts only when the on/off state differs from the initial settings. Switching on asks for
    ''' permission, requires an administrator account and reopens the host connection; a refusal, a
    ''' missing role or a failed open each set linking off again. Switching off asks for
    ''' confirmation and closes the host, or puts linking back on if the user declines. When both
    ''' states match nothing happens.
    ''' </summary>
    Public Sub ToggleLinkToFathom()
        Dim sc As New System.Text.StringBuilder

        Dim response As DialogResult
        Dim OnInInitial As Boolean = InitialSolutionUtilitiesData.HeatExchangerLinkManager.RunCrossAppHXLinking
        Dim OnInCurrent As Boolean = HXLinkManager.RunCrossAppHXLinking

        If OnInCurrent AndAlso OnInInitial = False Then
            sc.AppendLine("You have started Heat Exchanger Linking. Allow Arrow to connect to Fathom?")
            response = ShowMessage(sc, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If response = System.Windows.Forms.DialogResult.Yes Then
                ' identity and principal are typed As Object, so IsInRole is resolved late at run
                ' time, which Option Strict Off permits.
                Dim identity As Object = WindowsIdentity.GetCurrent()
                Dim principal As Object = New WindowsPrincipal(identity)
                Dim IsRunAsAdministrator As Boolean = principal.IsInRole(WindowsBuiltInRole.Administrator)
                If Not IsRunAsAdministrator Then
                    MsgBox("You need to run Arrow as an administrator to connect to Fathom.")
                    HXLinkManager.RunCrossAppHXLinking = False
                Else
                    ' HostClose runs before HostOpen, so each accepted switch-on starts from a
                    ' closed host; linking stays on only when HostOpen returns True.
                    AFTAPI.HostClose()
                    If AFTAPI.HostOpen Then
                        'Do Nothing
                    Else
                        sc.Clear()
                        sc.AppendLine("Could not connect to Fathom. Turning off Thermal Linking.")
                        ShowMessage(sc, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        HXLinkManager.RunCrossAppHXLinking = False
                    End If
                End If
            Else
                ' Answering No to the permission prompt also turns linking off; only the manager's
                ' flag changes here, not the option buttons.
                sc.Clear()
                sc.AppendLine("Turning off Thermal Linking.")
                ShowMessage(sc, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                HXLinkManager.RunCrossAppHXLinking = False
            End If
        ElseIf OnInCurrent = False AndAlso OnInInitial Then
            sc.AppendLine("You have turned off Heat Exchanger Linking.")
            sc.AppendLine("This will disconnect Arrow from Fathom.")
            sc.AppendLine("Would you like to continue?")
            response = ShowMessage(sc, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If response = System.Windows.Forms.DialogResult.Yes Then
                ' Yes closes the host and leaves RunCrossAppHXLinking False as the user set it.
                AFTAPI.HostClose()
            Else
                sc.Clear()
                sc.AppendLine("Turning Thermal Linking back on.")
                ShowMessage(sc, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                HXLinkManager.RunCrossAppHXLinking = True
            End If
        Else
            'Do Nothing
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the fixed column as 1, 2, 3 and so on after a row is removed; deleting row 2 of 4
    ''' leaves labels 1, 2, 3 instead of 1, 3, 4.
    ''' </summary>
    Private Sub ResetGridIndices(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        Dim i As Integer
        With Grid1
            For i = 1 To .Rows - 1
                .TextMatrix(i, grdVarColEnum.grdVarColFixed) = ToSTR(i)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Builds the pipe-separated ComboList text for the Fathom column from the sorted junctions,
    ''' for example "A|B" for two junctions, with no pipe after the last entry. It returns "None"
    ''' when there are no junctions or that component-type count is zero.
    ''' </summary>
    Private Function FathomHeatExchangerList_ForComboBox() As String
        Dim Idx As Integer
        Dim I As Integer
        Dim Order(1) As Integer
        Dim N As Integer
        If GlobalDeclarations.MaxJctIndex < 1 OrElse ComponentData.NumberOfComponentTypes(15) = 0 Then
            Return "None"
        Else
            ' SortedObjects sets N and fills Order, and Order(1) to Order(N) are read as junction
            ' indexes in sorted order.
            CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetJctType, N, Order, 15)
            For I = 1 To N
                Idx = Order(I)
                With GlobalDeclarations.JctObj(Idx)
                    ' The function's own name is the accumulator; it starts as Nothing, which &=
                    ' treats as an empty string.
                    FathomHeatExchangerList_ForComboBox &= .NumberAndName
                    If I < N Then
                        FathomHeatExchangerList_ForComboBox &= "|"
                    End If
                End With
            Next
        End If
    End Function

    Private Function ArrowHeatExchangerList_ForComboBox() As String
    End Function

    ''' <summary>
    ''' When linking is on, this flags a conflict with a parametric study, checks the tolerance text
    ''' and then checks every grid row. When linking is off, the two control icons and every cell
    ''' icon are cleared, while gridUndefinedExplanations keeps its contents.
    ''' </summary>
    Private Sub ValidateControlInputs(ByVal connectedToArrow As Boolean)
        If OPT_On.Checked Then
            If SolutionUtilitiesData.ParametricStudyManager.RunParametric Then
                Call Graphics.ShowControlUndefinedIcon(OPT_On, ArrowDirection.Right, TT_WhyUndefined, "Fathom to Arrow Heat Exchanger Linking cannot be used while running a Parametric Study")
            Else
                Call Graphics.HideControlUndefinedIcon(OPT_On)
            End If
            ' The tolerance must pass CommonNumbers.ValueOK as a float between 0 and
            ' Single.MaxValue, the same test the Leave handler applies.
            If Not CommonNumbers.ValueOK(TXT_HeatRateTolerance.Text, CStr(0), False, CStr(Single.MaxValue), True, CommonNumbers.ValidationDataType.Float) Then
                Call Graphics.ShowControlUndefinedIcon(TXT_HeatRateTolerance, ArrowDirection.Right)
            Else
                Call Graphics.HideControlUndefinedIcon(TXT_HeatRateTolerance)
            End If
            Call checkHeatExchangerLinks(connectedToArrow)
        Else
            Call Graphics.HideControlUndefinedIcon(OPT_On)
            Call Graphics.HideControlUndefinedIcon(TXT_HeatRateTolerance)
            HideAllCellUndefinedIcons(GRD_Links)
        End If
    End Sub

    ''' <summary>
    ''' Checks each grid row in two passes. The first validates the Fathom junction and records its
    ''' model settings; the second validates the Arrow heat exchanger and compares it with the
    ''' Fathom side. Each failure sets a cell icon and a message, and a final sweep clears the icons
    ''' of cells whose message ended empty.
    ''' </summary>
    Public Sub checkHeatExchangerLinks(ByVal connectedToArrow As Boolean)
        Dim sTag As String
        Dim jtag As String
        Dim iJct As Integer
        Dim i As Integer

        ' These per-row arrays are sized Rows - 1 so grid row i is index i; index 0, the header,
        ' is never used.
        Dim FathomHexType(GRD_Links.Rows - 1) As GlobalDeclarations.HexEnum
        Dim FathomHexOverallUMode(GRD_Links.Rows - 1) As HeatExchanger.OverallUMode
        Dim FathomSecondArea(GRD_Links.Rows - 1) As Single
        Dim FathomSecondAreaUnits(GRD_Links.Rows - 1) As String
        Dim FathomSecondCoefficient(GRD_Links.Rows - 1) As Single
        Dim FathomSecondCoefficientUnits(GRD_Links.Rows - 1) As String
        Dim FathomMetalConductivity(GRD_Links.Rows - 1) As Single
        Dim FathomMetalConductivityUnits(GRD_Links.Rows - 1) As String
        Dim FathomMetalThickness(GRD_Links.Rows - 1) As Single
        Dim FathomMetalThicknessUnits(GRD_Links.Rows - 1) As String
        Dim ConstantInletModel(GRD_Links.Rows - 1) As Boolean

        Dim ArrowHexType(GRD_Links.Rows - 1) As GlobalDeclarations.HexEnum
        Dim ArrowHexOverallUMode(GRD_Links.Rows - 1) As HeatExchanger.OverallUMode
        Dim ArrowArea(GRD_Links.Rows - 1) As Single
        Dim ArrowAreaUnits(GRD_Links.Rows - 1) As String
        Dim ArrowOverallU(GRD_Links.Rows - 1) As Single
        Dim ArrowOverallUUnits(GRD_Links.Rows - 1) As String
        Dim ArrowMetalConductivity(GRD_Links.Rows - 1) As Single
        Dim ArrowMetalConductivityUnits(GRD_Links.Rows - 1) As String
        Dim ArrowEffectiveConductiveLength(GRD_Links.Rows - 1) As Single
        Dim ArrowEffectiveConductiveLengthUnits(GRD_Links.Rows - 1) As String

        ' With only the header row the method returns before the ReDim, so the messages from the
        ' previous check stay in place.
        If GRD_Links.Rows = 1 Then Exit Sub

        ' ReDim without Preserve resets every message to Nothing, and Nothing = "" is True in VB,
        ' so each cell starts out counted as valid.
        ReDim gridUndefinedExplanations(GRD_Links.Rows - 1, GRD_Links.Cols - 1)

        Dim column As Integer = grdVarColEnum.grdVarColObjTag
        For i = 1 To GRD_Links.Rows - 1
            sTag = GRD_Links.TextMatrix(i, column)
            If sTag = "" OrElse sTag = "None" Then
                ShowCellUndefinedIcon(GRD_Links, i, column)
                gridUndefinedExplanations(i, column) = "A heat exchanger must be selected."
            Else
                If sTag.IndexOf(" ") = -1 Then
                    jtag = CommonNumbers.CInteger(sTag.Substring(1))
                Else
                    jtag = CommonNumbers.CInteger(sTag.Remove(sTag.IndexOf(" ")).Substring(1))
                End If
                ' A junction index above 0 means the tag exists in the Fathom model; iJct is used
                ' below only when this check left the message empty.
                iJct = Workspace_Mod.JctIndexFromTag(CInt(jtag))
                If iJct > 0 Then
                    gridUndefinedExplanations(i, column) = ""
                Else
                    ShowCellUndefinedIcon(GRD_Links, i, column)
                    gridUndefinedExplanations(i, column) = "Heat exchanger does not exist in Fathom scenario."
                End If
            End If

            If gridUndefinedExplanations(i, column) = "" Then
                FathomHexType(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.HexType
                ' Only heat exchanger types from 1 to 6 pass directly. Outside that range only
                ' HexHeatInConstant is accepted, and it marks the row as a constant-inlet model.
                If FathomHexType(i) < 1 OrElse FathomHexType(i) > 6 Then
                    If FathomHexType(i) = GlobalDeclarations.HexEnum.HexHeatInConstant Then
                        ConstantInletModel(i) = True
                        gridUndefinedExplanations(i, column) = ""
                    Else
                        ConstantInletModel(i) = False
                        ShowCellUndefinedIcon(GRD_Links, i, column)
                        gridUndefinedExplanations(i, column) = "Heat exchanger Thermal Model is not valid. Thermal Model must allow Secondary Fluid Data input or be Specified Heat Rate In Constant."
                    End If
                Else
                    gridUndefinedExplanations(i, column) = ""
                End If
            End If

            ' Constant-inlet rows skip every Overall U and geometry check, on this side and
            ' against Arrow.
            If Not ConstantInletModel(i) Then

                If gridUndefinedExplanations(i, column) = "" Then
                    FathomHexOverallUMode(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.OverallUCalculationMode
                    ' VaryWithFlow is rejected; Constant and Estimated go on to have their values
                    ' recorded.
                    If FathomHexOverallUMode(i) = HeatExchanger.OverallUMode.VaryWithFlow Then
                        ShowCellUndefinedIcon(GRD_Links, i, column)
                        gridUndefinedExplanations(i, column) = "Heat exchanger Overall Heat Transfer Coefficient's calculation mode cannot be Variable vs Flow when thermal linking."
                    Else
                        gridUndefinedExplanations(i, column) = ""
                    End If
                End If

                If gridUndefinedExplanations(i, column) = "" Then
                    ' Area is recorded for both modes; Constant adds the secondary convection
                    ' coefficient, and Estimated adds metal conductivity and thickness. Each value
                    ' keeps its unit string for the exact comparison with Arrow below.
                    FathomSecondArea(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.SecondArea
                    FathomSecondAreaUnits(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.SecondAreaUnits
                    If FathomHexOverallUMode(i) = HeatExchanger.OverallUMode.Constant Then
                        FathomSecondCoefficient(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.SecondConvCoefficient
                        FathomSecondCoefficientUnits(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.SecondConvCoefficientUnits
                    ElseIf FathomHexOverallUMode(i) = HeatExchanger.OverallUMode.Estimated Then
                        FathomMetalConductivity(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.MetalConductivity
                        FathomMetalConductivityUnits(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.MetalConductivityUnits
                        FathomMetalThickness(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.MetalThickness
                        FathomMetalThicknessUnits(i) = GlobalDeclarations.JctObj(iJct).JHeatExch.MetalThicknessUnits
                    End If
                End If

            Else
                gridUndefinedExplanations(i, column) = ""
            End If

        Next i

        column = grdVarColEnum.grdVarColObjLinkTag

        ' Without an Arrow connection every row's Arrow cell gets the same message and no Arrow
        ' data is read.
        If Not connectedToArrow Then
            For i = 1 To GRD_Links.Rows - 1
                Call ShowCellUndefinedIcon(GRD_Links, i, column)
                gridUndefinedExplanations(i, column) = "Could not connect to Arrow."
            Next
        Else
            ArrowHeatExchangerTagsList = HXLinkManager.GetArrowHeatExchangerList()
            ' An empty Arrow list shows the could-not-connect label and skips the row loop, so the
            ' Arrow cells get no message and the final sweep hides their icons.
            If ArrowHeatExchangerTagsList.Count = 0 Then
                LBL_CouldNotConnectToArrow.Visible = True
            Else
                For i = 1 To GRD_Links.Rows - 1
                    sTag = GRD_Links.TextMatrix(i, column)
                    If sTag = "" OrElse sTag = "None" Then
                        ShowCellUndefinedIcon(GRD_Links, i, column)
                        gridUndefinedExplanations(i, column) = "A heat exchanger must be selected."
                    Else
                        If sTag.IndexOf(" ") = -1 Then
                            jtag = CommonNumbers.CInteger(sTag.Substring(1))
                        Else
                            jtag = CommonNumbers.CInteger(sTag.Remove(sTag.IndexOf(" ")).Substring(1))
                        End If

                        If ArrowHeatExchangerTagsList.Count = 0 Then
                            LBL_CouldNotConnectToArrow.Visible = True
                            ShowCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = "Heat exchanger does not exist in Arrow scenario."
                        ElseIf ArrowHeatExchangerTagsList.ContainsKey(CInt(jtag)) Then
                            LBL_CouldNotConnectToArrow.Visible = False
                            HideCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = ""
                        Else
                            LBL_CouldNotConnectToArrow.Visible = False
                            ShowCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = "Heat exchanger does not exist in Arrow scenario."
                        End If

                    End If
                    If gridUndefinedExplanations(i, column) = "" Then
                        ' A type of -1 from the manager is treated as a missing heat exchanger.
                        ' Unlike the Fathom side, Arrow has no constant-inlet exception, so any
                        ' type outside 1 to 6 fails.
                        ArrowHexType(i) = HXLinkManager.GetArrowHeatExchangerType(CInt(jtag))
                        If ArrowHexType(i) = -1 Then
                            ShowCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = "Heat exchanger does not exist in Arrow scenario."
                        ElseIf ArrowHexType(i) < 1 OrElse ArrowHexType(i) > 6 Then
                            ShowCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = "Heat exchanger Thermal Model is not valid. Thermal Model must allow Secondary Fluid Data input."
                        End If
                    End If

                    ' Once both cells are clean, the two types must match unless the Fathom side
                    ' is constant-inlet. A mismatch flags both cells with a message for each side.
                    If gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "" AndAlso gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "" Then
                        If FathomHexType(i) <> ArrowHexType(i) AndAlso Not ConstantInletModel(i) Then
                            ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjTag)
                            ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjLinkTag)
                            gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "Linked heat exchangers must have the same Thermal Model or be Specified Heat Rate In Constant."
                            gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "Linked heat exchangers must have the same Thermal Model if Fathom Heat Exchanger is not set to Specified Heat Rate In Constant."
                        Else
                            gridUndefinedExplanations(i, column) = ""
                        End If
                    End If
                    ' Reads the Arrow Overall U mode only when the Arrow cell is still clean, and
                    ' rejects VaryWithFlow as the Fathom side does.
                    If gridUndefinedExplanations(i, column) = "" Then
                        ArrowHexOverallUMode(i) = HXLinkManager.GetArrowOverallUCalculationMode(CInt(jtag))
                        If ArrowHexOverallUMode(i) = HeatExchanger.OverallUMode.VaryWithFlow Then
                            ShowCellUndefinedIcon(GRD_Links, i, column)
                            gridUndefinedExplanations(i, column) = "Heat exchanger Overall Heat Transfer Coefficient's calculation mode cannot be Variable vs Flow when thermal linking."
                        Else
                            gridUndefinedExplanations(i, column) = ""
                        End If
                    End If
                    If Not ConstantInletModel(i) Then
                        If gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "" AndAlso gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "" Then
                            ' The two calculation modes must be equal. A mismatch flags both cells
                            ' and stops the geometry comparison below, because that needs both
                            ' messages empty.
                            If FathomHexOverallUMode(i) <> ArrowHexOverallUMode(i) Then
                                ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjTag)
                                ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjLinkTag)
                                gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "Linked heat exchangers must use the same Overall Heat Transfer Coefficient calculation mode"
                                gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "Linked heat exchangers must use the same Overall Heat Transfer Coefficient calculation mode"
                            Else
                                gridUndefinedExplanations(i, column) = ""
                            End If
                        End If

                        If Not ConstantInletModel(i) Then
                            If gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "" AndAlso gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "" Then
                                ' Values and unit strings are compared exactly, with no unit
                                ' conversion. For example, 1 m2 against 10.7639 ft2 fails even
                                ' though the areas are equal. In Estimated mode the Fathom metal
                                ' thickness is compared with the Arrow effective conductive
                                ' length.
                                HXLinkManager.GetArrowHeatExchangerArea(CInt(jtag), ArrowArea(i), ArrowAreaUnits(i))

                                If ArrowHexOverallUMode(i) = HeatExchanger.OverallUMode.Constant Then
                                    HXLinkManager.GetArrowHeatExchangerOverallU(CInt(jtag), ArrowOverallU(i), ArrowOverallUUnits(i))
                                    If FathomSecondArea(i) <> ArrowArea(i) OrElse FathomSecondAreaUnits(i) <> ArrowAreaUnits(i) OrElse FathomSecondCoefficient(i) <> ArrowOverallU(i) OrElse FathomSecondCoefficientUnits(i) <> ArrowOverallUUnits(i) Then
                                        ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjTag)
                                        ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjLinkTag)
                                        gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "Linked heat exchangers must use the same Area and Overall Heat Transfer Coefficient"
                                        gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "Linked heat exchangers must use the same Area and Overall Heat Transfer Coefficient"
                                    Else
                                        gridUndefinedExplanations(i, column) = ""
                                    End If
                                ElseIf ArrowHexOverallUMode(i) = HeatExchanger.OverallUMode.Estimated Then
                                    HXLinkManager.GetArrowHeatExchangerMetalConductivity(CInt(jtag), ArrowMetalConductivity(i), ArrowMetalConductivityUnits(i))
                                    HXLinkManager.GetArrowHeatExchangerEffConductiveLength(CInt(jtag), ArrowEffectiveConductiveLength(i), ArrowEffectiveConductiveLengthUnits(i))
                                    If FathomSecondArea(i) <> ArrowArea(i) OrElse FathomSecondAreaUnits(i) <> ArrowAreaUnits(i) OrElse FathomMetalConductivity(i) <> ArrowMetalConductivity(i) OrElse FathomMetalConductivityUnits(i) <> ArrowMetalConductivityUnits(i) OrElse FathomMetalThickness(i) <> ArrowEffectiveConductiveLength(i) OrElse FathomMetalThicknessUnits(i) <> ArrowEffectiveConductiveLengthUnits(i) Then
                                        ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjTag)
                                        ShowCellUndefinedIcon(GRD_Links, i, grdVarColEnum.grdVarColObjLinkTag)
                                        gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjTag) = "Linked heat exchangers must use the same Area, Metal Conduction Coefficient, and Effective Conductive Length"
                                        gridUndefinedExplanations(i, grdVarColEnum.grdVarColObjLinkTag) = "Linked heat exchangers must use the same Area, Metal Conduction Coefficient, and Effective Conductive Length"
                                    Else
                                        gridUndefinedExplanations(i, column) = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next i
            End If
        End If

        ' Cells that were flagged in an earlier step and later cleared still carry an icon, so
        ' this sweep removes the icon from every cell whose message ended empty.
        For i = 1 To GRD_Links.Rows - 1
            For ii As Integer = 1 To 2
                If gridUndefinedExplanations(i, ii) = "" Then
                    HideCellUndefinedIcon(GRD_Links, i, ii)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Sets the undefined image on the cell. The message a user sees comes from
    ''' gridUndefinedExplanations through MouseEnterCell, which shows a hint for any cell carrying
    ''' an image.
    ''' </summary>
    Public Sub ShowCellUndefinedIcon(ByVal grid As RENVEVIAGrid, ByVal row As Integer, ByVal column As Integer, Optional ByRef ToolTip As ToolTip = Nothing, Optional ByVal ToolTipMessage As String = "")
        If row > grid.Rows Then Exit Sub
        If column > grid.Cols Then Exit Sub
        grid.SetCellImage(row, column, My.Resources.aft16_AnalysisSetup_Undefined)
    End Sub

    ''' <summary>
    ''' Passing Nothing to SetCellImage removes the icon; MouseEnterCell then shows no hint for that
    ''' cell.
    ''' </summary>
    Public Sub HideCellUndefinedIcon(ByVal grid As RENVEVIAGrid, ByVal row As Integer, ByVal column As Integer)
        If row > grid.Rows Then Exit Sub
        If column > grid.Cols Then Exit Sub
        grid.SetCellImage(row, column, Nothing)
    End Sub

    ''' <summary>
    ''' Loops start at 1, so the header row and the fixed row-number column are never touched.
    ''' </summary>
    Public Sub HideAllCellUndefinedIcons(ByVal grid As RENVEVIAGrid)
        If grid Is Nothing Then Exit Sub

        For i As Integer = 1 To GRD_Links.Rows - 1
            For j As Integer = 1 To GRD_Links.Cols - 1
                Call HideCellUndefinedIcon(grid, i, j)
            Next
        Next
    End Sub


#End Region

    ''' <summary>
    ''' Shows the hint 10 pixels right of and 30 pixels above the cursor, with HTML text allowed.
    ''' AutoHide is off, so the hint stays until MouseLeaveCell calls HideHint.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim p As Point = Cursor.Position
        p.X += 10
        p.Y -= 30
        Dim args As New ToolTipControllerShowEventArgs
        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False

        TTController.ShowHint(args, p)
    End Sub

    ''' <summary>
    ''' Appends a row labelled with its own index and "None" in both link columns, scrolls it into
    ''' view and selects its Fathom cell. When EXE_Mode is set, any error in the rest of the handler
    ''' is skipped.
    ''' </summary>
    Private Sub BTN_NewLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_NewLink.Click
        Dim Row As Integer
        Dim Idx(1) As Integer

        If EXE_Mode Then On Error Resume Next
        With GRD_Links
            .Rows = .Rows + 1
            Row = .Rows - 1
            .TextMatrix(Row, 0) = CStr(Row)
            .Cell(CellPropertySettings.flexcpPictureAlignment, Row, 0, Row, 0) = PictureAlignmentSettings.flexPicAlignLeftCenter

            .TextMatrix(Row, 1) = "None"
            .TextMatrix(Row, 2) = "None"

            ' No RowData is set for the new row, so TransferData gives its link a new ID from
            ' GetLinkIDToUse.
            HXLinkManager.SetLinkGridAlignment(GRD_Links)
        End With
        GRD_Links.TopRow = GRD_Links.Rows - 1
        GRD_Links.LeftCol = 1
        GRD_Links.Select(GRD_Links.Rows - 1, 1)


        ' Revalidating right away flags the new row's "None" cells with "A heat exchanger must be
        ' selected." while linking is on.
        ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)

    End Sub

    Private Sub BTN_DeleteLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DeleteLink.Click
        With GRD_Links
            ' Row 0 is the header, so a value above 0 means a data row is selected.
            If .Row > 0 Then
                Dim response As DialogResult
                Dim sc As New System.Text.StringBuilder
                sc.Append("Delete Row ").Append(ToSTR(.Row)).Append("?")
                Dim s As String = sc.ToString()
                response = ShowMessage(s, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
                If response = System.Windows.Forms.DialogResult.Yes Then
                    .RemoveItem(.Row)
                    ' Renumbers the fixed column so the row labels stay consecutive after the
                    ' removal.
                    ResetGridIndices(GRD_Links)
                End If
            Else
                Dim s As String = "No row is selected for deletion."
                ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

            End If
        End With
        ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)

    End Sub

    Private Sub BTN_DeleteAllLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DeleteAllLinks.Click
        Dim response As DialogResult
        With GRD_Links
            If .Rows > 1 Then
                Dim s As String = "Delete all Rows?"
                response = ShowMessage(s, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me)
                If response = System.Windows.Forms.DialogResult.Yes Then
                    ' Setting Rows to 1 keeps only the header. The following validation then
                    ' leaves by the single-row early exit in checkHeatExchangerLinks.
                    .Rows = 1
                End If
            End If
        End With
        ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)
    End Sub

    Private Sub GRD_Links_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Links.BeforeEdit
        'Verifies that the object can be edited before allowing changes.
        If Loadflag Then Exit Sub

        ' The header row and the row-number column can never be edited.
        If e.Row = 0 Or e.Col = grdVarColEnum.grdVarColFixed Then
            e.Cancel = True
        Else
            With GRD_Links 'RENVEVIAGrid
                ' ComboList is cleared first so that only the two link columns get a drop-down
                ' list. The Fathom list is rebuilt on every edit, so it shows the junctions as
                ' they are now.
                .ComboList = ""
                Select Case e.Col
                    Case grdVarColEnum.grdVarColObjTag
                        .ComboList = FathomHeatExchangerList_ForComboBox()
                    Case grdVarColEnum.grdVarColObjLinkTag
                        .ComboList = ArrowHeatExchangerList_ForComboBox()
                End Select
            End With
        End If
    End Sub

    Private Sub GRD_Links_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Links.AfterEdit
        Dim i As Integer
        With GRD_Links
            ' Every column is auto-sized after an edit so the longer junction names fit.
            For i = 0 To .Cols - 1
                .AutoSizeCol(i, 20)
            Next
        End With

        ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)

    End Sub

    Private Sub GRD_Links_MouseEnterCell(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Links.MouseEnterCell
        If e.Row > GRD_Links.Rows Then Exit Sub
        If e.Col > GRD_Links.Cols Then Exit Sub
        ' Cells without an icon have no message to show, so no hint appears for them.
        If GRD_Links.GetCellImage(e.Row, e.Col) Is Nothing Then
            Exit Sub
        End If

        ' The hint text is the validation message stored for this exact row and column.
        ShowTooltip("", gridUndefinedExplanations(e.Row, e.Col))

    End Sub

    Private Sub GRD_Links_MouseLeaveCell(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Links.MouseLeaveCell
        TTController.HideHint()
    End Sub

    Private Sub TXT_HeatRateTolerance_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_HeatRateTolerance.Leave
        ' Runs the same range check as ValidateControlInputs, but whether or not linking is on.
        If Not CommonNumbers.ValueOK(TXT_HeatRateTolerance.Text, CStr(0), False, CStr(Single.MaxValue), True, CommonNumbers.ValidationDataType.Float) Then
            Call Graphics.ShowControlUndefinedIcon(TXT_HeatRateTolerance, ArrowDirection.Right)
        Else
            Call Graphics.HideControlUndefinedIcon(TXT_HeatRateTolerance)
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when OPT_On becomes checked and when it becomes unchecked, so the
    ''' icons are set or cleared to match.
    ''' </summary>
    Private Sub OPT_On_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_On.CheckedChanged
        ValidateControlInputs(Not LBL_CouldNotConnectToArrow.Visible)

    End Sub

    ''' <summary>
    ''' Grid columns: 0 holds row numbers, 1 holds the Fathom junction, 2 holds the Arrow heat
    ''' exchanger, and grdVarColMax equals the last column index.
    ''' </summary>
    Private Enum grdVarColEnum As Integer
        grdVarColFixed = 0
        grdVarColObjTag = 1
        grdVarColObjLinkTag = 2
        grdVarColMax = 2
    End Enum

End Class
