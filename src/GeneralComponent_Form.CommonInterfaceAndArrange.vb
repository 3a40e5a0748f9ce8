Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1Report
Imports Northwoods.Go
Imports System.Math
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.CodeCompletion
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb
Imports ParametricDataDotNetStandard
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.XtraEditors.ColorPickEdit
Imports DevExpress.XtraSpreadsheet.Mouse
Imports DevExpress.Dialogs.Core.Views
Imports DevExpress.Dialogs.Core
Imports DevExpress.XtraEditors.Controls
Imports System.Security.Cryptography

Partial Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization


#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.

#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents _FRM_DesignAlerts As Panel
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents Label3 As Label
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents BTN_DAInvert As Button
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents BTN_DAAll As Button
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents BTN_DANone As Button
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
    Public WithEvents BTN_DAManager As Button
#Enable Warning BC40001 ' Type or member is not CLS-compliant.

#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.

#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.

#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.
#Disable Warning BC40001 ' Type or member is not CLS-compliant.
#Enable Warning BC40001 ' Type or member is not CLS-compliant.



#Region " Common Declares Region "


    Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()

    End Sub

    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property

    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            JumpToJctIndex = value
        End Set
    End Property


    ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property

    ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(ByVal value As Integer)
            CurrentJctIndex = value
        End Set
    End Property

    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            Return FormUsage
        End Get
        Set(ByVal value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property

    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(ByVal value As String)
            RawDataFileName = value
        End Set
    End Property


    ReadOnly Property cTXT_JctNumber As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property

    ReadOnly Property cCHK_DefaultIconSize As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property

    ReadOnly Property cCHK_DisplayName As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property

    ReadOnly Property cCHK_DisplayNumber As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property
    ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property


    ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property


    ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property

    ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property

    ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property


    ReadOnly Property cFRM_Icon As GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property

    ReadOnly Property cIMG_Icon As PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property

    ReadOnly Property cLBL_IconSize As Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
           Return LBL_IconSize
        End Get
    End Property


    ReadOnly Property cLBL_InitialTemperature As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property


    ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property

    ReadOnly Property cTXT_DesignFactorJct As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property
    ReadOnly Property cTXT_Elevation As TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property

    ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut
        End Get
    End Property

    ReadOnly Property cTXT_InitialPressure As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property
    ReadOnly Property cTXT_InitialTemperature As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property
    ReadOnly Property cTXT_Notes As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property
    ReadOnly Property cOPT_InitialPressureHead As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property
    ReadOnly Property cOPT_InitialPressurePressure As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    ''' <summary>
    ''' This form has no transient option, so each read builds a new button that belongs to no form.
    ''' Anything set on it is lost, and two reads never return the same object.
    ''' </summary>
    ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New RadioButton
        End Get
    End Property


    ''' <summary>
    ''' Same placeholder as the ignore option: a fresh button on each read that this form never
    ''' shows or reads back.
    ''' </summary>
    ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New RadioButton
        End Get
    End Property


    ''' <summary>
    ''' Same placeholder. Setting Checked on it changes nothing on the form.
    ''' </summary>
    ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property

    ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return OPT_SpecialCondition_None
        End Get
    End Property

    ''' <summary>
    ''' Alt1 maps to the Closed condition. None and Closed are the only special conditions this form
    ''' shows.
    ''' </summary>
    ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return OPT_SpecialCondition_Closed
        End Get
    End Property

    ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            ' Alt2 gives a fresh button that is on no form, while Alt3 gives Nothing, so callers
            ' have to handle both cases.
            Return New RadioButton
        End Get
    End Property

    ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            ' Returns Nothing rather than a control, so a caller that uses this property without a
            ' Nothing check will fail.
            Return Nothing
        End Get
    End Property


    ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
           Return CMB_BaseAreaType
        End Get
    End Property

    ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property

    ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property

    ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property

    ReadOnly Property cLBL_ConnectedPipe_Upstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    ReadOnly Property cLBL_ConnectedPipe_Downstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property


    ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property

    ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property

    ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property

    ReadOnly Property cGRA_Curve As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property



#End Region


#Region " Curve Object Data Declares and Handlers Region "

    Property cTempRawDataObj As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(ByVal value As RawDataSet)
            TempRawDataObj = value
        End Set
    End Property

    ReadOnly Property cFRM_LossModel As GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return FRM_LossModel
        End Get
    End Property

    ReadOnly Property cIMG_Equation As PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property

    ReadOnly Property cTXT_MaxAxisValue As TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get
            Return TXT_MaxAxisValue
        End Get
    End Property

    ReadOnly Property cBTN_UpdateGraph As Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return BTN_UpdateGraph
        End Get
    End Property

    ReadOnly Property cFormJctObj As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

#End Region
    ReadOnly Property cGRD_Constants As C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property

    ReadOnly Property cGRD_LossMultiplier As C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return GRD_LossMultiplier
        End Get
    End Property

    Public Property cCMB_MultiplierDiameterUnits As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(value As UnitComboBox)
            ' Assigning here replaces only the field reference. The combo box already on the form
            ' stays in its Controls collection.
            CMB_MultiplierDiameterUnits = value
        End Set
    End Property

    Public Property cLBL_OptionalColor As Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(value As Label)
            ' Assigning here replaces only the field reference. The label already on the form
            ' stays where it is.
            LBL_OptionalColor = value
        End Set
    End Property

    ''' <summary>
    ''' This private member satisfies iSpecWinOptimization. The public cLBL_ConnectedPipe_Upstream
    ''' above serves other callers and implements no interface.
    ''' </summary>
    Private Property cLBL_ConnectedPipe_Upstream1 As Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream
#Disable Warning BC40003 ' Name of an imported member differs only by capitalization.
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(value As Label)
            ' Assigning here replaces only the field reference. The label already placed on the
            ' form stays in its Controls collection.
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property
#Enable Warning BC40003 ' Name of an imported member differs only by capitalization.

    Private Property IsLoadingUnits As Boolean

#Region "Form General Methods Region"

    ''' <summary>
    ''' Any exception from disposal is discarded, so disposal errors never stop the form from
    ''' closing.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Form Arrange and Set Up Region"

    Private Sub ArrangeForm()
        Dim OldTop As Integer
        Dim OldRdoText As String
        Dim i As Integer

        SetGridMaxRows(GRD_LossMultiplier, 1)

        SetFormStyles(Me, 0)

        'Elevation Group
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        TXT_ElevationOut.Visible = False
        CHK_ElevationSame.Visible = False


        'Line up Elevation Controls
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85
        FRM_Elevation.Height = 51

        ' The group is titled for the subsonic loss model only.
        FRM_LossModel.Text = "Subsonic Loss Model"

        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False

        ' TAB_Sizing stays visible only when no automated sizing is used anywhere and cost mode is
        ' full cost. In that case it is relabeled as a cost report page with two choices.
        If IsAutomatedSizingUsedAny() = False Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                ' This is a relative change: every run of ArrangeForm takes another 20 off the
                ' frame, so the method has to run only once per form instance.
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If

            ' With no automated sizing in use, the loss multiplier tab and all constraint controls
            ' are hidden, and the cost list grows into the space they used.
            TAB_LossMultipliers.TabVisible = False
            LST_Constraints.Visible = False
            LBL_Constraints.Visible = False
            BTN_SizingSummary.Visible = False

            BTN_Constraints.Visible = False
            BTN_SelectConstraint_All.Visible = False
            BTN_SelectConstraint_None.Visible = False
            BTN_SelectConstraint_Invert.Visible = False

            LST_CostsInfo.Height = 212
            ' This depends on the height set just above. The button lands 8 below the list's new
            ' bottom, e.g. a list Top of 40 gives 40 + 212 + 8 = 260.
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 8

        Else
            TAB_Sizing.TabVisible = False
        End If

        ' One tab stop at 50 aligns the text that follows a tab in each line of the cost list.
        i = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})

        ' This block runs after the sizing block, so at this complexity level the design alerts
        ' and sizing tabs stay hidden whatever the sizing block chose.
        If ComplexityLevel >= 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False

            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            ' These offsets are relative too. A second call would push both controls another 5
            ' down.
            TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
            CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
            ' The Display frame height is copied here so both frames line up once the temperature
            ' controls are hidden.
            FRM_InitialPressure.Height = FRM_Display.Height

            FRM_Design.Visible = False
            ' The icon frame moves up into the space of the hidden design frame, 7 below the
            ' pressure frame. FRM_InitialPressure has to be resized first because its Height feeds
            ' this Top.
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7

        End If

        ' The loss model tab is the one selected when the form opens.
        TAB_Specs.SelectedTab = TAB_LossModel

    End Sub

    Public Property FormUsage() As specwinUsageEnum
        'FormUsage is set by the calling form to let this form know how it is being used (changing an actual junction,
        '   changing the global pipe, or viewing someone else's junction
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)

            mvarFormUsage = Value

            ' Setting this usage only hides the status tab. Setting another usage later does not
            ' show it again.
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If

        End Set
    End Property

    Private Sub SetFormObj()
        'Assumes that the master object has a valid pipe object

        'We have to set the form object to the right class of j.

        FormJctObj = Nothing
        ' Any earlier form object is dropped and replaced by a new one that is marked as
        ' temporary.
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType(20)

    End Sub

    Private Sub TransferOptimizationData()

        ' Once reached, On Error Resume Next applies to the end of the sub. Outside EXE mode, any
        ' error goes to the caller instead.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        With FormJctObj.JGenComp
            ' The checks run in priority order: do-not-include, then report-only, then all. If
            ' none is checked, OptimizeFlag keeps the value it already held.
            If OPT_IncludeCost_DoNotInclude.Checked = True Then
                .OptimizeFlag = optimizeflagEnum.optimizeflagNone
            Else
                If OPT_IncludeCost_CostReportOnly.Checked = True Then
                    .OptimizeFlag = optimizeflagEnum.optimizeflagReportOnly
                Else
                    If OPT_IncludeCost_All.Checked = True Then
                        .OptimizeFlag = optimizeflagEnum.optimizeflagOnlyCategory
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' The read-only label takes the place of the hidden OK button. The same-as and custom lists
    ''' are disabled so the shown junction cannot be replaced from this form.
    ''' </summary>
    Private Sub SetupReadOnly()
        'Update the appearance of the form to be read only
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' CustomIndex has to be a valid index into ComponentData.CustomJctObj, because every step
    ''' below reads that entry.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        'Sub sets up a custom junction in the form's master
        Dim TempStr As String
        Dim TempRawIndex As Integer
        Dim TempKey As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        'Set the flag to prevent junction updates for type and size
        LoadFlag = True

        'First load the FormObj with all the information determined by
        '   whether the user is loading from a custom object or from an existing junction

        'Now Transfer some key information from the custom object to the master object
        With ComponentData.CustomJctObj(CustomIndex)
            ' The custom data is set up here and released by UnloadCustomData below. The copy into
            ' FormJctObj and the raw data read have to stay between these two calls.
            Call .SetUpCustomData(TempRawIndex, TempKey) 'set up the data from the file
        End With

        Call FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))

        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

        'Now set up the optimization check boxes
        TransferOptimizationData()

        'Now take care of the raw data if necessary
        With ComponentData.CustomJctObj(CustomIndex)
            ' Only data set 1 is checked and copied. When it is absent, TempRawDataObj keeps
            ' whatever it held before this call.
            If .IsThereRawData(1) = True Then
                TempRawDataObj = Nothing
                TempRawDataObj = New RawDataSet
                ' Raw data taken from a custom component gets "None" as both its file name and its
                ' reference key.
                FormJctObj.RawDataFileName = "None"
                TempStr = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
                TempRawDataObj.ParseDataSetData(TempStr, 1, True)
                TempRawDataObj.RefKey = "None"
            End If

        End With

        ' This runs only after the raw data has been parsed into TempRawDataObj and the junction
        ' data has been copied into FormJctObj.
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        Call Load_GenCompData()

        ' LoadFlag is cleared only after Load_GenCompData, so the controls filled there are
        ' populated while updates are suppressed.
        LoadFlag = False

        'We need to check if we're supposed to be highlighting old stuff.  A little hokey to 'toggle'
        '   highlighting twice, but it works, and it doesn't require significant reprogramming below
        If HighlightOn = True Then
            Call ToggleHighlightTwice()
        End If


    End Sub

#End Region

End Class
