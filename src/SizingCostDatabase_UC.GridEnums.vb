' Declares the private enumerations of the sizing cost database control that give names to fixed
' integers. These are grid column and row positions for the assign and modify grids of each object
' kind (pipes, pumps, control valves and general junctions), plus codes for modifier kinds, units,
' table modes and change kinds. Several enums give one value two or more names, so those names
' always compare equal. Nothing here holds state or runs. Renumbering a member changes which cell
' or code every use of that name refers to.
Option Explicit On

Imports DevExpress.XtraBars
Imports Northwoods.Go
Imports ARROWDecision
Imports ARROWGrid.Classic
Imports Arrow.SubNet.Drawing.Layers
Imports ARROW_Decision_Tools
Imports DevExpress.Spreadsheet


Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Any function that takes a child row index and returns an untyped Object can be bound to this
    ''' delegate.
    ''' </summary>
    Public Delegate Function Edit(childRow As Integer) As Object

#Region "Constants"

    ''' <summary>
    ''' rowNotInGroup is the only negative code. The three group-related kinds count up from 0.
    ''' </summary>
    Private Enum dbGRDAssignPipeRowTypeEnum
        rowNotInGroup = -1
        rowCommonSizeGroups = 0
        rowRangeSet = 1
        rowPipe = 2
    End Enum

    ''' <summary>
    ''' The assign grid's two header rows sit at indices 0 and 1: titles first, then database
    ''' selections.
    ''' </summary>
    Private Enum dbGRDAssignRowEnum
        rowHeaderTitles = 0
        rowHeaderDatabaseSelections = 1
    End Enum

    Private Enum dbGRDAssignValveColEnum
        colWkspNumber = 0
        colName = 1
        ''' <summary>
        ''' colGroupName aliases colName, so both read column 1.
        ''' </summary>
        colGroupName = colName
        colAllCDBs = 2
        colSelectedCDBs = 3
    End Enum

#End Region

#Region "Constants"

    Private Enum dbGRDAssignGeneralColEnum
        colWkspNumber = 0
        colName = 1
        colAllCDBs = 2
        colSelectedCDBs = 3
    End Enum

    Private Enum dbGRDAssignJctColEnum
        colWkspNumber = 0
        ' The junction name is in column 0 (the modify grid's layout: 0 name, 1 junction type).
        colGroupName = 0
        colJctType = 1
        colAllCDBs = 2
        colSelectedCDBs = 3
    End Enum

    Private Enum dbGRDAssignPipeColEnum
        colGroupName = 0
        ' The workspace number is the cell data of the first column.
        colWkspNumber = 0
        colName = 1
        colAllCDBs = 2
        colSelectedCDBs = 3
    End Enum

    ''' <summary>
    ''' The modify grid has three header rows, with units on the last one (index 2).
    ''' </summary>
    Private Enum dbGRDModifyRowEnum
        rowHeader1 = 0
        rowHeader2 = 1
        rowUnits = 2
    End Enum

    Private Enum dbGRDAssignPumpColEnum
        colWkspNumber = 0
        colName = 1
        colGroupName = colName
        colAllCDBs = 2
        colSelectedCDBs = 3
    End Enum

    ''' <summary>
    ''' The two negative codes mark rows with no cost group data. Cost group rows are 0 and their
    ''' children are 1.
    ''' </summary>
    Private Enum dbGRDModifyPipeRowTypeEnum
        rowNoPipesInGroup = -2
        rowNoCostGroup = -1
        rowCostGroup = 0
        rowCostGroupChild = 1
    End Enum

    ''' <summary>
    ''' Two layouts share this enum, so values repeat. For example, colWkspNumber and
    ''' colCostSetNumber are both 0, and colMultInstallation and colCostMult are both 2. A value
    ''' compare can't tell such members apart, and ToString on a repeated value may return either
    ''' name.
    ''' </summary>
    Private Enum dbGRDModifyGeneralColEnum
        colWkspNumber = 0
        colMultMaterial = 1
        colMultInstallation = 2
        colMultMaintenance = 3
        colMultLosses_Operation = 4
        colDurFull = 5
        colDurPartial = 6
        colDurStart = 7
        colDurEnd = 8

        ''' <summary>
        ''' These start and end markers (9 to 12) come after colDurEnd (8), so they fall outside the
        ''' nine general columns 0 to 8.
        ''' </summary>
        colMultipliersStartCol = 9
        colMultipliersEndCol = 10
        colDurationStartCol = 11
        colDurationEndCol = 12

        ' Names used by SizingCostDatabase_UC.FormSetup.vb and SizingCostDatabase_UC.GridCheckBoxStates.vb for the pipes-tab columns, set from
        ' the pipe layout built in SizingCostDatabase_UC.ModifyHeaderAndAssignRows.vb (0 group, 1 apply to group, 2-5 the
        ' four multipliers in order, 6 apply to group, 7 Full / 8 Partial radios, 9 Start, 10 End).
        ' The cost set number is the cell data of the group column.
        colCostSetNumber = 0
        colAllPipesInGroup = 1
        colCostMult = 2
        colNPipes = 3
        colMatCost = 4
        colMFR = 5
        colNonConforming = 6
        colUseNoCostGroupModifier = 7
        colDur_NominalCostDB = 8
        colCost_NominalCostDB = 9
        colUsed_NominalCostDB = 10
    End Enum
    Private Enum dbGRDModifyJctColEnum
        colWkspNumber = 0
        colJctType = 1
        colMultMaterial = 2
        colMultInstallation = 3
        colMultMaintenance = 4
        colDurFull = 5
        colDurPartial = 6
        colDurStart = 7
        colDurEnd = 8
    End Enum


    ''' <summary>
    ''' Column 1 is the apply flag for the four multiplier columns 2 to 5. Column 6 is the apply
    ''' flag for the four duration columns 7 to 10.
    ''' </summary>
    Private Enum dbGRDModifyPipeColEnum
        colGroupName = 0
        colApplyAllMultipliers = 1
        colMultMaterial = 2
        colMultInstallation = 3
        colMultMaintenance = 4
        colMultLosses = 5
        colApplyAllDuration = 6
        colDurFull = 7
        colDurPartial = 8
        colDurStart = 9
        colDurEnd = 10
        ''' <summary>
        ''' The two "use" names alias the apply-flag columns 1 and 6.
        ''' </summary>
        colUseMult = colApplyAllMultipliers
        colUseFullDur = colApplyAllDuration
        ' Guess: the column hidden on the pipes tab because "a pipe doesn't have service life"
        ' is taken to be the duration apply column.
        colServiceLife = colApplyAllDuration
    End Enum


    Private Enum dbGRDModifyValveColEnum
        colWkspNumber = 0
        colName = 1
        colMultMaterial = 2
        colMultInstallation = 3
        colMultMaintenance = 4
        colDurFull = 5
        colDurPartial = 6
        colDurStart = 7
        colDurEnd = 8
    End Enum

    ''' <summary>
    ''' Pumps add colMultOperation at 5, which shifts the duration columns to 6 through 9, one to
    ''' the right of the valve layout's 5 through 8.
    ''' </summary>
    Private Enum dbGRDModifyPumpColEnum
        colWkspNumber = 0
        colName = 1
        colMultMaterial = 2
        colMultInstallation = 3
        colMultMaintenance = 4
        colMultOperation = 5
        colDurFull = 6
        colDurPartial = 7
        colDurStart = 8
        colDurEnd = 9
    End Enum
#End Region

#Region "Constants"

    Private Enum dbGRDModifyModifierType
        modMultipliers = 0
        modDuration = 1
        modDiscrete = 2
        modContinuous = 3
    End Enum

    Private Enum gridTypeEnum
        Assign = 0
        Modify = 1
    End Enum

    Private Enum unitChangeType
        unitChangeMultipliers = 0
        unitChangeDuration = 1
    End Enum

    ''' <summary>
    ''' Multipliers are shown either as percentages or as plain decimals.
    ''' </summary>
    Private Enum dbMultiplierUnitType
        dbMultUnitPercent = 0
        dbMultUnitDecimal = 1
    End Enum

    ''' <summary>
    ''' Units run from largest (years, 0) to smallest (seconds, 6).
    ''' </summary>
    Private Enum dbServiceDurationUnitType
        dbServiceUnitYears = 0
        dbServiceUnitMonths = 1
        dbServiceUnitWeeks = 2
        dbServiceUnitDays = 3
        dbServiceUnitHours = 4
        dbServiceUnitMinutes = 5
        dbServiceUnitSeconds = 6
    End Enum


    Private Enum dbCostTableMode
        dbCostTablesContinuous = 0
        dbCostTablesDiscrete = 1
        dbCostTablesMixed = 2
    End Enum

    ''' <summary>
    ''' optbuttonNothing (-1) means no icon. The other four follow the same order, 0 to 3, as
    ''' dbObjectTypeEnum: pipe, pump, control valve, general junction.
    ''' </summary>
    Private Enum optbuttonIconsEnum
        optbuttonNothing = -1
        optbuttonPipeParameters = 0
        optbuttonPumpParameters = 1
        optbuttonControlValveParameters = 2
        optbuttonGeneralJctParameters = 3
    End Enum

    Private Enum dbObjectTypeEnum
        dbPipes = 0
        dbPumps = 1
        dbCVs = 2
        dbJcts = 3

    End Enum

    ''' <summary>
    ''' The two database kinds, CDB and EDB, are coded 0 and 1.
    ''' </summary>
    Private Enum dbTypeEnum
        CDB = 0
        EDB = 1
    End Enum

    'In the Modify Grid, you are either modifying Individual or Discrete data
    ', multipliers, or duration values
    Private Enum dbChangeType As Integer
        ''' <summary>
        ''' No values are given, so the 19 members number from 0 to 18 in the order they are
        ''' declared. For example, dbModifyMultMaterial is 8. Adding or moving a member shifts every
        ''' member after it.
        ''' </summary>
        dbAssignCBDAll
        dbAssignCBDSelected
        dbAssignCBDCheckSingle
        dbAssignCDBUncheckSingle
        dbAssignEDBAll
        dbAssignEDBSelected
        dbAssignEDBCheckSingle
        dbAssignEDBUncheckSingle
        dbModifyMultMaterial
        dbModifyMultInstallation
        dbModifyMultMaintenance
        dbModifyLosses_or_Operation
        dbModifyServiceStart
        dbModifyServiceEnd
        dbModifyServiceBoth
        dbModifyServiceFull
        dbModifyServicePartial
        dbModifyDiscreteNo
        dbModifyDiscreteYes
    End Enum
#End Region

End Class
