' Holds the main form's analysis-mode and display-option properties, each kept in a backing field.
' The analysis-type and cost-mode setters do more than store: they keep the Analysis menu's check
' marks and the checklist or workspace labels in step with the chosen mode. The analysis-type
' setter first limits the value by the enabled feature flags, then recomputes the checklist
' entries for that mode, then calls UpdateCheckList. The cost-mode setter also sets
' CostSettings.CostLevel before calling UpdateWorkspaceLabels. The toolbar and tooltip properties
' only store and return their values.
Imports EPASWMM
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports Northwoods.Go
Imports DevExpress.XtraSpreadsheet.Commands

Partial Friend Class MDI_Form

    Inherits System.Windows.Forms.Form


    Friend Property SlurryModulesAccess() As GlobalDeclarations.slurrymodulesAccessEnum
        Get
            SlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesUnavailable
        End Get
        Set(ByVal value As GlobalDeclarations.slurrymodulesAccessEnum)


            mvarSlurryModulesAccess = value

            ' When SSL is not enabled, any requested access level is stored as unavailable.
            If Not GlobalDeclarations.SSLEnabled Then mvarSlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesUnavailable
            If mvarSlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesSettling And Not GlobalDeclarations.SSLEnabled Then mvarSlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesUnavailable


        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored value. The setter may store a different value than the one
    ''' passed in.
    ''' </summary>
    Friend Property AnalysisType() As GlobalDeclarations.analysisTypeEnum
        Get
            AnalysisType = mvarAnalysisType
        End Get
        Set(ByVal value As GlobalDeclarations.analysisTypeEnum)

            ' Without XTS, every request becomes steady, e.g. assigning analysisTypeTransientWH
            ' stores analysisTypeSteady and checks the Steady menu item.
            If Not GlobalDeclarations.XTSEnabled Then value = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady

            mvarAnalysisType = value

            Select Case mvarAnalysisType
                ' Both transient kinds share one menu item, so the menu cannot show which
                ' transient method is active.
                Case GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS, GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH ' TRANSIENT TYPE OF ANALYSIS IS SELECTED

                    FORMMenus.tb_Analysis_Transient.Checked = True
                    FORMMenus.tb_Analysis_Steady.Checked = False
                    FORMMenus.tb_Analysis_MOCSteady.Checked = False
                    ' Only this branch sets Enabled on the transient-control item; the steady
                    ' branches leave it as it was.
                    FORMMenus.tb_Analysis_TransientControl.Enabled = True

                    CheckList_Status(CheckListConstants.CL_FluidProperties) = Fluid_Mod.IsFluidAllDefined

                    ' The project-settings entry is rechecked only while it is already true, so a
                    ' false entry stays false here.
                    If CheckList_Status(CheckListConstants.CL_ProjectSettings) Then CheckList_Status(CheckListConstants.CL_ProjectSettings) = Workspace_Mod.CheckAllDefined()

                    CheckList_Status(CheckListConstants.CL_TransientControls) = CheckTransientControlComplete()

                Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteady ' STEADY ANALYSIS IS SELECTED

                    CheckList_Status(CheckListConstants.CL_FluidProperties) = Fluid_Mod.IsFluidAllDefined

                    FORMMenus.tb_Analysis_Transient.Checked = False
                    FORMMenus.tb_Analysis_Steady.Checked = True
                    FORMMenus.tb_Analysis_MOCSteady.Checked = False

                Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteadyMOC

                    CheckList_Status(CheckListConstants.CL_FluidProperties) = Fluid_Mod.IsFluidAllDefined


                    FORMMenus.tb_Analysis_Transient.Checked = False
                    FORMMenus.tb_Analysis_Steady.Checked = False
                    FORMMenus.tb_Analysis_MOCSteady.Checked = True

            End Select
            ' This runs after every branch, and also for a value no Case matches, so the checklist
            ' display reflects the statuses just set.
            UpdateCheckList()

        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the value; no toolbar is redrawn by this property.
    ''' </summary>
    Friend Property ToolbarsTextStyle() As Integer
        Get
            ToolbarsTextStyle = mvarToolbarsTextStyle
        End Get
        Set(ByVal value As Integer)
            mvarToolbarsTextStyle = value
        End Set
    End Property

    Friend Property ShowTooltipsOnToolbars() As Boolean
        Get
            ShowTooltipsOnToolbars = mvarShowTooltipsOnToolbars
        End Get
        Set(ByVal value As Boolean)
            mvarShowTooltipsOnToolbars = value
        End Set
    End Property
    Friend Property ShowTooltipsOnToolbox() As Boolean
        Get
            ShowTooltipsOnToolbox = mvarShowTooltipsOnToolbox
        End Get
        Set(ByVal value As Boolean)
            mvarShowTooltipsOnToolbox = value
        End Set
    End Property

    Friend Property ShowTooltipsOnJunctions() As Boolean
        Get
            ShowTooltipsOnJunctions = mvarShowTooltipsOnJunctions
        End Get
        Set(ByVal value As Boolean)
            mvarShowTooltipsOnJunctions = value
        End Set
    End Property

    ''' <summary>
    ''' An unmatched enum value is still stored, but the menus and CostSettings stay unchanged.
    ''' </summary>
    Friend Property costcalcMode() As GlobalDeclarations.costcalcmodeEnum
        Get
            costcalcMode = mvarCostCalcMode
        End Get
        Set(ByVal value As GlobalDeclarations.costcalcmodeEnum)
            mvarCostCalcMode = value


            Select Case mvarCostCalcMode

                ' In each branch exactly one of the three cost menu items ends up checked.
                Case GlobalDeclarations.costcalcmodeEnum.costcalcDoNotCalc  'COST ITEM IS CHECKED
                    FORMMenus.tb_Analysis_Cost_DontCalc.Checked = True
                    FORMMenus.tb_Analysis_Cost_PumpEnergy.Checked = False
                    FORMMenus.tb_Analysis_Cost_Calculate.Checked = False
                    CostSettings.CostLevel = CostlevelEnum.CostNoCost

                Case GlobalDeclarations.costcalcmodeEnum.costcalcPumpEnergy 'COST ITEM IS CHECKED OR TAB IS FORCED
                    FORMMenus.tb_Analysis_Cost_DontCalc.Checked = False
                    FORMMenus.tb_Analysis_Cost_PumpEnergy.Checked = True
                    FORMMenus.tb_Analysis_Cost_Calculate.Checked = False
                    CostSettings.CostLevel = CostlevelEnum.CostCostAnsPumpEnergy

                Case GlobalDeclarations.costcalcmodeEnum.costcalcFullCost
                    FORMMenus.tb_Analysis_Cost_DontCalc.Checked = False
                    FORMMenus.tb_Analysis_Cost_PumpEnergy.Checked = False
                    FORMMenus.tb_Analysis_Cost_Calculate.Checked = True
                    ' Full cost maps to the same CostLevel as pump energy, so only
                    ' mvarCostCalcMode and the menu tell the two modes apart.
                    CostSettings.CostLevel = CostlevelEnum.CostCostAnsPumpEnergy

            End Select
            ' This is called after CostLevel is set, so the labels read the updated value.
            UpdateWorkspaceLabels()


        End Set
    End Property


End Class
