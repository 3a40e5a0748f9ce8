' Declares the controls of the database-editing tab as public, event-raising fields of this
' partial form, with Option Strict Off allowing late-bound calls and implicit narrowing
' conversions in this file. A source group holds radio buttons, a select button, title and
' file-name labels, a section combo box, and a checked item list with all, none and invert
' buttons. Separate labels head the target database details. WithEvents lets handlers anywhere in
' the class attach through Handles clauses.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports ArrowGlobal

Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Being Public, these fields let code outside the form read or replace the controls directly.
	''' </summary>
	Public WithEvents LBL_TargetDBTitle As System.Windows.Forms.Label
	Public WithEvents LBL_ChangingDBFileNameHeader As System.Windows.Forms.Label
	Public WithEvents LBL_TargetItemsHeader As System.Windows.Forms.Label
	Public WithEvents FRM_EditDB As System.Windows.Forms.GroupBox
    Public WithEvents BTN_SelSource_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelSource_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelSource_Invert As System.Windows.Forms.Button
	Public WithEvents CMB_SourceSection As RENVEVIAComboBox
    Public WithEvents BTN_SelectSourceDB As System.Windows.Forms.Button
	Public WithEvents LST_SourceDBItems As RENVEVIACheckedListBox
    Public WithEvents OPT_SourceDBType_Other As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SourceDBType_LocalUDB As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SourceDBType_CurrentModel As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SourceDBType_AvailableExt As System.Windows.Forms.RadioButton
    Public WithEvents LBL_SourceSectionType As System.Windows.Forms.Label
	Public WithEvents LBL_SourceDBTitle As System.Windows.Forms.Label
	Public WithEvents LBL_SourceDBTitleHeader As System.Windows.Forms.Label
	Public WithEvents LBL_SourceDBFileName As System.Windows.Forms.Label
	Public WithEvents LBL_SourceItemsHeader As System.Windows.Forms.Label
	Public WithEvents LBL_SourceDBFileNameHeader As System.Windows.Forms.Label
	Public WithEvents FRM_SourceDB As System.Windows.Forms.GroupBox
	Public WithEvents TAB_EditDatabase As RENVEVIATabPage
	Public WithEvents TAB_Databases As RENVEVIATab
End Class
