Imports C1.Win.C1FlexGrid.Classic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the controls below, this is Public and not WithEvents, so code outside the assembly
    ''' can reach it and no Handles clause can bind to its events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmSameAsParent As ContextMenuStrip
    Friend WithEvents mDatabaseSections As ToolStripMenuItem
    Friend WithEvents mAddEngineeringDatabase As ToolStripMenuItem
    Friend WithEvents mAddCostDatabase As ToolStripMenuItem
    Friend WithEvents mAddEnergyCostDatabase As ToolStripMenuItem
    Friend WithEvents mRemoveSelectedDatabase As ToolStripMenuItem
    Friend WithEvents cmEditAvailableList As ContextMenuStrip
    Friend WithEvents TVW_AvailableDB As TreeView
    Friend WithEvents TVW_ConnectedDB As TreeView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents BTN_AddRemove As AFTButtonSplit
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
    Friend WithEvents mSeparator As ToolStripSeparator

    'General Variables
    Dim NumEngDBs As Integer
    ''' <summary>
    ''' Class-level Dim declares a Private field. Each array here stays Nothing until ReDim sizes
    ''' it, so UBound or an index on it before then throws, while the Integer counts start at 0.
    ''' </summary>
    Dim EngDBFilename() As String
    Dim EngDBDescription() As String
    Dim EngDBSourceType() As DatabaseObject.dbsourcetypeEnum
    Dim EngDBIsPipeMatType() As Boolean
    Dim NumCostDBs As Integer
    Dim CostDBFilename() As String
    Dim CostDBType() As DatabaseObject.dbcategoryEnum
    Dim CostDBDescription() As String
    Dim CostDBEngLinkFilename() As String
    Dim CostDBEngLinkDesc() As String
    Dim CostDBSourceType() As DatabaseObject.dbsourcetypeEnum
    Dim NumEnergyCostDBs As Integer 'Number of Available Energy Cost Databases
    Dim EnergyDBFilename() As String 'Active Energy Cost Database
    Dim EnergyDBDescription() As String
    Dim EnergyDBSourceType() As DatabaseObject.dbsourcetypeEnum

    'Declarations for Databases Tab
    Dim NumSourceDBItems As Integer 'Number of Items in Source Database selected for Copy/Move
    ''' <summary>
    ''' Like the database arrays, these are Nothing until ReDim sizes them. A later ReDim without
    ''' Preserve drops every entry already stored.
    ''' </summary>
    Dim SourceDBDataLine() As String 'Source Database Item Data String
    Dim SourceDBItemName() As String 'Source Database Item Database Names
    Dim NumTargetDBItems As Integer 'Number of Items in Target Database selected for Copy/Move
    Dim TargetDBDataLine() As String 'Target Database Item Data String
    Dim TargetDBItemName() As String 'Target Database Item Database Names

    'Switch Flag
    Dim SwitchFlag As Boolean
    ''' <summary>
    ''' SwitchFlag starts as False and ReadPref as Nothing. ReadPref has no element to read until it
    ''' is sized.
    ''' </summary>
    Dim ReadPref() As Boolean

    'Moved to Available databases Form
    Dim AvailableChanged As Boolean 'Flag indicating that at least one item in the AvailableDatabases list has changed

    'Internal Variables for Use while Running Form
    Dim SourceDBNum As Integer
    ''' <summary>
    ''' Starts at 0, which is also the first index of a VB array, so an unset value cannot be told
    ''' apart from the first entry by its value alone.
    ''' </summary>
    Dim ActiveCostDBIndex As Integer 'Temp Variable for Comparison to Active Cost Database
    Dim TempSourceDBObj As DatabaseObject 'Active Database Object in Modeless Database Manager
    Dim TempTargetDBObj As DatabaseObject 'Active Database Object in Modeless Database Manager

    'Internal Variables for Pass/Fail
    Dim DataChangedFlag As Boolean

    'Database Manager
    'Internal Variables
    Private Const PipeMatDBHeader As String = "Pipe_Mat_Header"

End Class
