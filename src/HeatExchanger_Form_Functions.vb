Option Strict Off
Option Explicit On

Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iCommonJunctionTransientform
	Implements Junction_Mod.iSpecWinCurveData
	Implements Junction_Mod.iSpecWinOptimization
	
	''' <summary>
	''' Private, so other code reaches the form's usage only through members of this class.
	''' </summary>
	Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
	
    ''' <summary>
    ''' These Private constants run from 0 to 6 with no gaps. Each name must keep a distinct value
    ''' so code that compares against them can tell the quantities apart, so a new one would take 7
    ''' rather than reuse a number.
    ''' </summary>
    Const HEAT_RATE As Integer = 0
    Const HT_AREA As Integer = 1
    Const HT_COEF As Integer = 2
    Const SEC_FLOW As Integer = 3
    Const SEC_CP As Integer = 4
    Const SEC_TEMP As Integer = 5
    Const OUT_TEMP As Integer = 6
 
    ''' <summary>
    ''' Both strings are Nothing until they are assigned.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
	''' <summary>
	''' Public and typed by ModelSaveFlagEnum. Until it is assigned, it holds that enum's zero
	''' value.
	''' </summary>
	Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum

    Friend RawDataHeatFileName As String
    ''' <summary>
    ''' This starts at 0 before any trigger type is stored, so an unset value reads the same as a
    ''' stored 0.
    ''' </summary>
    Private PreviousTransientTriggerType As Integer

    ' for Design Alerts
    ''' <summary>
    ''' This is the Windows Forms designer container for non-visual components, and it is Nothing
    ''' until it is created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
End Class
