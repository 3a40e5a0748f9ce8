' Lets the user pick where candidate pumps come from and builds the form's in-memory pump list
' from one or more engineering library files. The source-library button and the form's Load
' handler drive the work: the chosen source sets SourceDBNum and TempSourceDBObj, and
' BuildAllPumpArray then reads pump records from the matching files into TempPump. The pump
' helpers at the end evaluate each candidate pump at the shared operating flow and density,
' returning head, NPSH and pressure rise at that flow, or the best-efficiency flow, in fixed
' units. All methods share form-level arrays and counters: TempPump, AllDBPumpsWithCurve,
' ValidDBPumps and the EngDB arrays, each indexed from 1.
#Region "imports"
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports System.IO
Imports System.Text
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class PumpSuggestForm
    Inherits System.Windows.Forms.Form

    'CSS_Header tages for specific data

    'Default values for initial display of data

#Region "Private Event Handlers"
    ''' <summary>
    ''' Maps the checked source option to a numeric code, opens a picker only for the
    ''' external-library and other-file codes, then rebuilds the pump list. If no option is checked,
    ''' SelectedSourceType keeps its Integer default of 0, so the external-library picker opens.
    ''' </summary>
    Private Sub BTN_SelectSourceDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSourceDB.Click
        Dim SelectedSourceType As Integer
        If OPT_SourceDBType_AllConnected.Checked Then
            SelectedSourceType = 1
        ElseIf OPT_SourceDBType_AllAvailable.Checked Then
            SelectedSourceType = 4
        ElseIf OPT_SourceDBType_LocalUserDB.Checked Then
            SelectedSourceType = 2
        ElseIf OPT_SourceDBType_AvailableExternal.Checked Then
            SelectedSourceType = 0
        ElseIf OPT_SourceDBType_Other.Checked Then
            SelectedSourceType = 3
        ElseIf OPT_SourceDBType_Internet.Checked Then
            SelectedSourceType = 5
        End If

        ' Codes 1, 2, 4 and 5 have no case here, so those sources skip the picker and go straight
        ' to the rebuild below using whatever source state already exists.
        Select Case SelectedSourceType
            Case 0 'Available external library
                Dim DBForm As New DBSelect_Form
                With DBForm
                    .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
                    .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork
                    ' The picker is filled from the EngDB arrays that LoadAvailableDB built, so
                    ' those arrays must be loaded before this button can work.
                    .LoadBDListFromExisting(NumEngDBs, EngDBFilename, EngDBDescription, EngDBSourceType, EngDBIsPipeMaterial)
                    .BTN_Browse.Visible = False
                End With
                ' Cancelling, or closing with no file chosen, leaves the current source and grid
                ' untouched because both exits come before the rebuild.
                Dim SelectResult As DialogResult = DBForm.ShowDialog(Me)
                If SelectResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                'Load information if database file was selected
                Dim DBFile As String = DBForm.SelectedDBFilename
                If DBFile = "" Then
                    Exit Sub
                End If
                'Determine title of selected library
                LBL_SourceDBFileName.Text = TrimFileName(DBFile, 100)
                Dim DBTitle As String = GetDBName(DBFile, False)
                LBL_SourceDBTitle.Text = DBTitle
                ' The index is looked up by library title, so with duplicate titles the first
                ' entry wins; a title that is not found gives 0, and LoadSourceDBInfo then builds
                ' no new TempSourceDBObj.
                SourceDBNum = GetAvailableDBIndex(DBTitle)

                'Load other information pertaining to open file
                Call LoadSourceDBInfo()

            Case 3 'Other user-selected engineering library (.dat)
                ' The chosen path is read back from FORMMDI.CMDialogOpen below rather than from a
                ' return value.
                Dim SelectResult As DialogResult = DisplayOpenFileDialog("Select External Library", "Library (*.dat)|*.dat|All (*.*)|*.*", ".dat", "*.dat", Me, Nothing)
                If SelectResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                'Give error message and exit if error occurred when opening DB file
                If Err.Number <> 0 Then
                    Dim MsgString As New StringBuilder
                    MsgString.Append("The following error occurred while selecting library:")
                    MsgString.AppendLine()
                    MsgString.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
                    ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If

                'Modify data for selected library
                Dim DBFile As String = FORMMDI.CMDialogOpen.FileName

                LBL_SourceDBFileName.Text = TrimFileName(DBFile, 100)
                Dim DBType As String
                Dim DBTitle As String = GetDBName(DBFile, False)
                LBL_SourceDBTitle.Text = DBTitle

                ' SourceDBNum of -1 marks a file chosen outside the available list;
                ' LoadSourceDBInfo does nothing for -1, so TempSourceDBObj is built right here
                ' instead.
                SourceDBNum = -1    '-1 indicates other
                TempSourceDBObj = Nothing
                TempSourceDBObj = New DatabaseObject

                ' Builds the comma-separated descriptor that ParseDBInfo expects: a leading 0, the
                ' title, the engineering activity, the engineering category, then None. For a file
                ' titled Pumps it reads "0,Pumps,<activity>,<category>,None".
                DBType = "0"
                DBType &= "," & DBTitle
                DBType &= "," & ToSTR(DatabaseObject.dbactivityEnum.dbactivityEngineering)
                DBType &= "," & ToSTR(DatabaseObject.dbcategoryEnum.dbcategoryEngineering)
                DBType &= ",None"

                TempSourceDBObj.ParseDBInfo(DBType, DBFile, False)
                Dim ErrString As String

                ' A file with no library sections is rejected: the labels are cleared and the
                ' object dropped, and the method exits before any rebuild.
                If TempSourceDBObj.IsValidDBFile(False) = False Then
                    ErrString = "This is not a valid engineering library. It does not contain any library sections."
                    ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    Call ClearSourceDBInfo()
                    TempSourceDBObj = Nothing
                    Exit Sub
                End If
        End Select

        'Display data and select focus on search button
        ClearGrid(True, True)
        BuildAllPumpArray()
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                Call ButtonFlash(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds TempSourceDBObj for a library picked from the available list. The descriptor has the
    ''' same layout as the one for a user-chosen file, but takes its description and source type
    ''' from the EngDB arrays at SourceDBNum. For -1 and 0 the existing object is left as it is. In
    ''' EXE_Mode, errors are skipped rather than raised.
    ''' </summary>
    Private Sub LoadSourceDBInfo()
        'Purpose: Loads additional database information for selected source library
        'Date: 11/9/06
        If EXE_Mode Then On Error Resume Next

        Select Case SourceDBNum
            Case -1 'This is a user-selected mdb file or rtf file
            Case 0 'Don't need to do anything here - reach when user selects other library
            Case Is > 0
                TempSourceDBObj = Nothing
                TempSourceDBObj = New DatabaseObject
                Dim DBType As String = "0"
                DBType &= "," & EngDBDescription(SourceDBNum)
                DBType &= "," & ToSTR(DatabaseObject.dbactivityEnum.dbactivityEngineering)
                DBType &= "," & ToSTR(CInt(EngDBSourceType(SourceDBNum)))
                DBType &= ",None"

                TempSourceDBObj.ParseDBInfo(DBType, EngDBFilename(SourceDBNum), False)
        End Select
    End Sub

    ''' <summary>
    ''' Linear search over the 1-based EngDBDescription array up to NumEngDBs. It returns the first
    ''' exact, case-sensitive match and 0 when nothing matches, which callers treat as "no listed
    ''' library".
    ''' </summary>
    Private Function GetAvailableDBIndex(ByRef DBDescription As String) As Integer
        'Purpose: Returns index value in DB array of DB given name
        'Input: DBDescription - name of pumps db in DB array
        'Return value - Index value
        'Date: 11/9/06
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        With Me
            For I = 1 To NumEngDBs
                If EngDBDescription(I) = DBDescription Then
                    Return I
                End If
            Next I
        End With
        Return 0
    End Function

    ''' <summary>
    ''' Sets up defaults and tag strings, fills the source and basis-pump lists, applies default
    ''' settings, then runs an initial search. LoadFlag stays True for the whole setup and is
    ''' cleared only before the final grid display.
    ''' </summary>
    Private Sub PumpSuggestForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call SetFonts(Me)
        ' Percent bands for the search: head from 100 to 125 percent and BEP flow from 70 to 110
        ' percent, with the low NPSH limit at 100 percent.
        DefaultHeadHigh = 125.0F    ' 125% OF Head
        DefaultHeadLow = 100.0F      'Default % for lowHead
        DefaultBEPHigh = 110.0F     ' 110% OF BEP
        DefaultBEPLow = 70.0F     ' 70% OF BEP
        DefaultNPSHLow = 100.0F    'Default % for Low NPSH
        LoadFlag = True
        DefaultIQHeadUnits = "meters"
        DefaultIQVolFlowUnits = "m3/hr"

        ' Markup tags used to find performance data in pump files, covering curve names, model,
        ' impeller size, speed and point lists.
        NodeTitle = "<performanceDetails"
        HeadCurveName = "headCurveWater"
        EfficiencyCurveName = "efficiencyCurveWater"
        NPSHCurveName = "npshCurveWater"

        PumpModelHeading = "<productSize>"
        PumpImpellerSizeHeading = "<diaRatedRounded>"
        PumpSpeedHeading = "<speedRated>"
        CurveTypeHeading = "<performanceCurve type="
        CurveSectionHeading = "<section>"
        BeginPointsHeading = "<points>"
        EndPointsHeading = "</points>"
        PointDataHeading = "<point>"

        RecentDatabase = -1

        Cursor.Current = Cursors.WaitCursor

        If EXE_Mode Then On Error Resume Next

        LoadFlag = True
        OriginalDirectory = CurDir()

        ' Order matters: the graph and layout are arranged first, then the available libraries and
        ' the basis pumps are loaded, because the defaults, basis-pump selection and search below
        ' read those lists.
        ArrangeForm()               'Initialize graph controls
        Call LoadAvailableDB()      'Load names of all available DBs
        Call LoadBasisPumps()       'Load names of all valid basis pumps
        With Me
            ' The selector is the constant PumpSortPressure, so the operating-point proximity sort
            ' option is the one checked.
            Select Case PumpSortEnum.PumpSortPressure
                Case PumpSortEnum.PumpSortPressure
                    .OPT_Sort_OPProximity.Checked = True
                Case PumpSortEnum.PumpSortBEP
                    .OPT_Sort_BEPProximity.Checked = True
                Case PumpSortEnum.PumpSortAlphabet
                    .OPT_Sort_Alphabetically.Checked = True
            End Select
            ' The default and search handlers are called directly with a new EventArgs, so they
            ' run exactly as if clicked.
            Call .BTN_Default_Click(.BTN_Default, New System.EventArgs())
            Call .SelectInitialBasisPump()
            .OPT_SourceDBType_AllConnected.Checked = True
            ' The initial search runs only when SelectInitialBasisPump left a basis pump selected
            ' (index 0 or above).
            If .CMB_BasisPump.SelectedIndex >= 0 Then
                Call .BTN_Search_Click(.BTN_Search, New System.EventArgs())
            End If
            'Default to all connected for initial

        End With
        LoadFlag = False
        Call ClearGrid(True, True)
        Call DisplayValidPumps()
        SizeGridGeneric(GRD_Pumps, 10, 0, False, False)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Releases each pump reference, from the highest used index down to 1, in all three pump
    ''' arrays. Index 0 is never touched, in line with the 1-based convention.
    ''' </summary>
    Private Sub PumpSuggestForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim I As Integer
        For I = NumTempPumps To 1 Step -1
            TempPump(I) = Nothing
        Next I
        For I = NumDBPumpsWithCurve To 1 Step -1
            AllDBPumpsWithCurve(I) = Nothing
        Next I
        For I = NumValidDBPumps To 1 Step -1
            ValidDBPumps(I) = Nothing
        Next I
    End Sub

    ''' <summary>
    ''' Uses the grid's current row at mouse release, so the file data shown follows the row the
    ''' user just clicked.
    ''' </summary>
    Private Sub GRD_Pumps_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Pumps.MouseUp
        Call UpdatePumpFiledata(GRD_Pumps.Row)
    End Sub
#End Region

    Private Sub ClearSourceDBInfo()
        'Purpose: Clears information pertaining to selected source DB (layers, pumps, etc)
        'Date: 11/9/06
        LBL_SourceDBFileName.Text = ""
        LBL_SourceDBTitle.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the basis-pump combo with sorted junctions from SortedObjects. That call returns a
    ''' count and a 1-based index array. Junctions whose SpecialCondition is not 0 are skipped. Each
    ''' entry shows the junction's number and name and stores its junction index as item data.
    ''' BindStart and BindEnd bracket the adds.
    ''' </summary>
    Private Sub LoadBasisPumps()
        'Purpose: loads valid basis pumps (with property data) to list
        'Date: 11/22/06
        Dim Counter As Integer
        Dim NumValidJcts As Integer
        Dim ValidBasisPumpIndex() As Integer

        Call SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetJctType, NumValidJcts, ValidBasisPumpIndex, 17)

        With CMB_BasisPump
            .BindStart()

            For Counter = 1 To NumValidJcts
                If JctObj(ValidBasisPumpIndex(Counter)).SpecialCondition = 0 Then   'Skip junction if zeroflow or deadend
                    .RENVEVIAListAdd(JctObj(ValidBasisPumpIndex(Counter)).NumberAndName(True, 1, False), ValidBasisPumpIndex(Counter))
                End If
            Next Counter
            .BindEnd()
        End With
    End Sub

    'Purpose: Build pump array with valid data for rough head
    Private Sub BuildAllPumpArray()
        'Purpose: Initializes the array of pumps available for use in pressure pump change
        'Date: 5/23'06
        Dim CustomDataLayerNumber As Integer
        Dim I As Integer
        Dim CustomDataColNum As Integer
        Dim DBPumpCount As Integer
        Dim CustFileNum As Integer

        Dim PrevCursor As System.Windows.Forms.Cursor
        PrevCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Resets both arrays and their counts before loading, so each rebuild starts empty and
        ' nothing from a previous source is carried over.
        With Me
            For I = .NumDBPumpsWithCurve To 1 Step -1
                .AllDBPumpsWithCurve(I) = Nothing
            Next I
            .NumDBPumpsWithCurve = 0
            .AllDBPumpsWithCurve = Nothing

            For I = .NumTempPumps To 1 Step -1
                .TempPump(I) = Nothing
            Next I
            .NumTempPumps = 0
            .TempPump = Nothing

            DBPumpCount = 0

            Dim CurrentEnumTypeHeader As String

            ' Each branch below follows one pattern. It opens a library file shared for input and
            ' notes the current pump count. It reads the pump records only when FindHeading leaves
            ' CustomDataColNum at 0. It closes the file in Finally, even if reading throws. It
            ' then sets up only the newly appended pumps, from the old count plus 1 to the new
            ' count, and copies curve-type pumps with CopyCustomDataToAllDBPumps.
            If .OPT_SourceDBType_LocalUserDB.Checked Then
                CustomDataLayerNumber = .SourceDBNum
                'Custom DB is always open and includes ALL layers
                CustFileNum = FreeFile()
                FileOpen(CustFileNum, .TempSourceDBObj.FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                Try
                    ' NumTempPumps was just reset to 0, so in the single-file branches DBPumpCount
                    ' is 0 and every pump read is treated as new.
                    DBPumpCount = .NumTempPumps
                    CurrentEnumTypeHeader = AllJctTypeObj.GetCustomHeader(17)
                    FindHeading(CustFileNum, CurrentEnumTypeHeader, CustomDataColNum, False, False)        'Start search from beginning of file
                    If CustomDataColNum = 0 Then
                        ReadCustCompTypeFromFile(CustFileNum, CustomDataLayerNumber, 17, .TempPump, .NumTempPumps)
                    End If
                Finally
                    FileClose(CustFileNum)
                End Try
                For I = DBPumpCount + 1 To .NumTempPumps
                    .TempPump(I).SetUpCustomData(CustomDataColNum, "")
                    If .TempPump(I).InternalJctObj.PumpType = PumpTypeEnum.PumpTypeCurve Then
                        Call CopyCustomDataToAllDBPumps(.TempPump(I), I)
                    End If
                Next I
            ElseIf .OPT_SourceDBType_AvailableExternal.Checked Or .OPT_SourceDBType_Other.Checked Then
                CustomDataLayerNumber = .SourceDBNum
                'Custom DB is always open and includes ALL layers
                CustFileNum = FreeFile()
                FileOpen(CustFileNum, .TempSourceDBObj.FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                Try
                    DBPumpCount = .NumTempPumps
                    CurrentEnumTypeHeader = AllJctTypeObj.GetCustomHeader(17)
                    FindHeading(CustFileNum, CurrentEnumTypeHeader, CustomDataColNum, False, False)        'Start search from beginning of file
                    If CustomDataColNum = 0 Then
                        ReadCustCompTypeFromFile(CustFileNum, CustomDataLayerNumber, 17, .TempPump, .NumTempPumps)
                    End If
                Finally
                    FileClose(CustFileNum)
                End Try
                For I = DBPumpCount + 1 To .NumTempPumps
                    ' Only this branch tags the new pumps with DBSourceNum 3 and passes the
                    ' library's file name to SetUpCustomData; the local-user branch passes an
                    ' empty name.
                    .TempPump(I).DBSourceNum = 3
                    .TempPump(I).SetUpCustomData(CustomDataColNum, .TempSourceDBObj.FileName)
                    If .TempPump(I).InternalJctObj.PumpType = PumpTypeEnum.PumpTypeCurve Then
                        Call CopyCustomDataToAllDBPumps(.TempPump(I), I)
                    End If
                Next I
            ElseIf .OPT_SourceDBType_AllConnected.Checked Then
                ' Walks every project database and reads only those in the engineering category
                ' whose IsDBFieldConnected(2) is True. Pumps build up across databases, and
                ' DBPumpCount keeps each pass to its own new entries.
                For CustomDataLayerNumber = 1 To ComponentData.NumDatabases
                    If ComponentData.DatabaseObj(CustomDataLayerNumber).DBCategory = _
                        DatabaseObject.dbcategoryEnum.dbcategoryEngineering And _
                        ComponentData.DatabaseObj(CustomDataLayerNumber).IsDBFieldConnected(2) Then
                        CustFileNum = FreeFile()
                        FileOpen(CustFileNum, ComponentData.DatabaseObj(CustomDataLayerNumber).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                        Try
                            DBPumpCount = .NumTempPumps
                            CurrentEnumTypeHeader = AllJctTypeObj.GetCustomHeader(17)
                            FindHeading(CustFileNum, CurrentEnumTypeHeader, CustomDataColNum, False, False)        'Start search from beginning of file
                            If CustomDataColNum = 0 Then
                                ReadCustCompTypeFromFile(CustFileNum, CustomDataLayerNumber, 17, .TempPump, .NumTempPumps)
                            End If
                        Finally
                            FileClose(CustFileNum)
                        End Try
                        For I = DBPumpCount + 1 To .NumTempPumps
                            .TempPump(I).SetUpCustomData(CustomDataColNum, "")
                            If .TempPump(I).InternalJctObj.PumpType = PumpTypeEnum.PumpTypeCurve Then
                                Call CopyCustomDataToAllDBPumps(.TempPump(I), I)
                            End If
                        Next I
                    End If
                Next CustomDataLayerNumber
            ElseIf .OPT_SourceDBType_AllAvailable.Checked Then
                ' Reads every library in the EngDB list in turn, appending to the same arrays, and
                ' passes each pump's own library file name to SetUpCustomData.
                For CustomDataLayerNumber = 1 To .NumEngDBs
                    CustFileNum = FreeFile()
                    FileOpen(CustFileNum, .EngDBFilename(CustomDataLayerNumber), OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    Try
                        DBPumpCount = .NumTempPumps
                        CurrentEnumTypeHeader = AllJctTypeObj.GetCustomHeader(17)
                        FindHeading(CustFileNum, CurrentEnumTypeHeader, CustomDataColNum, False, False)        'Start search from beginning of file
                        If CustomDataColNum = 0 Then
                            ReadCustCompTypeFromFile(CustFileNum, CustomDataLayerNumber, 17, .TempPump, .NumTempPumps)
                        End If
                    Finally
                        FileClose(CustFileNum)
                    End Try
                    For I = DBPumpCount + 1 To .NumTempPumps
                        .TempPump(I).SetUpCustomData(CustomDataColNum, .EngDBFilename(CustomDataLayerNumber))
                        If .TempPump(I).InternalJctObj.PumpType = PumpTypeEnum.PumpTypeCurve Then
                            Call CopyCustomDataToAllDBPumps(.TempPump(I), I)
                        End If
                    Next I
                Next CustomDataLayerNumber
            End If
        End With

        ' Restores the cursor that was active on entry, not simply the default cursor.
        Cursor.Current = PrevCursor
    End Sub

    Private Sub LoadAvailableDB()
        ' Fills NumEngDBs and the 1-based EngDB filename, description, source-type and
        ' pipe-material arrays. The source picker, GetAvailableDBIndex, LoadSourceDBInfo and the
        ' all-available rebuild all read these arrays.
        Call LoadAvailableEngDBs(DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, _
                NumEngDBs, EngDBFilename, EngDBDescription, EngDBSourceType, EngDBIsPipeMaterial)
    End Sub

    ''' <summary>
    ''' Gets the pump's head at the operating flow, in feet. The operating flow is first put in the
    ''' pump's own flow units: for mass-flow pumps, OperatingFlowCFS times OperatingDensity gives
    ''' lbm/sec, which is then converted. For example, 2 ft3/sec at a density of 62.4 becomes 124.8
    ''' lbm/sec before conversion. If the fit type matches neither case, the head stays 0.
    ''' </summary>
    Private Function GetPumpHeadFeet(ByRef PumpObj As JunctionCommon) As Single
        'Purpose: gets head value for pump at current flowrate
        'Date: 1/3/07
        Dim FlowValue As Double
        Dim HeadValue As Double
        With PumpObj.JPump
            If .FlowType = PumpFlowTypeEnum.PumpFlowTypeMass Then
                FlowValue = OperatingFlowCFS * OperatingDensity * _
                              GetConversionFactor(unitFamilyMASSFLOW, "lbm/sec", .FlowUnits)
            Else
                FlowValue = OperatingFlowCFS * _
                                GetConversionFactor(unitFamilyFLOWCFS, "ft3/sec", .FlowUnits)
            End If
            Select Case .PumpConfig(.CurrentConfig).CurveFitType
                Case PumpCurveCalcTypeEnum.CurveFitTypeParabolicPlusDirectHead
                    HeadValue = .CalcHeadRise(.CurrentConfig, FlowValue, OperatingDensity, 1.0F)
                Case PumpCurveCalcTypeEnum.CurveFitInterpolated
                    ' Interpolated pumps read column 1 of the raw data set on the TempPump entry
                    ' that IconRotation indexes.
                    HeadValue = TempPump(PumpObj.IconRotation).RawDataSet(.CurrentConfig).GetInterpolatedValue(CSng(FlowValue), 1, True, False, 0)
            End Select
            ' A direct-pressure pump gives its curve in pressure units, so the value is converted
            ' from those units to feet; other pumps are taken to be in feet already.
            If .PressureType = PressureTypeEnum.PressureTypeDirect Then
                HeadValue = HeadValue * GetConversionFactor(unitFamilyPSIDIRECT, .PressureUnits, "feet")
            End If
        End With
        Return CSng(HeadValue)
    End Function

    ''' <summary>
    ''' Gives the required NPSH at the operating flow, in feet, and 0 when the current configuration
    ''' has no NPSH data. The flow conversion matches GetPumpHeadFeet, and interpolated pumps read
    ''' column 2 of the raw data.
    ''' </summary>
    Friend Function GetPumpNPSHFeet(ByRef PumpObj As JunctionCommon) As Single
        'Purpose: gets NPSH value for pump at current flowrate
        'Inputs: PumpObj - pump object
        'Date: 2/19/07
        Dim FlowValue As Double
        Dim NPSHValue,ActionType As Single
        ActionType=Common_Mod.GetSpecialOutputFlags(SpecialOutEnum.SpecialOutNPSH, False)
        With PumpObj.JPump
            If NPSHDataExists(.PumpConfig(.CurrentConfig), TempPump(PumpObj.IconRotation).RawDataSet(.CurrentConfig)) Then
                If .FlowType = PumpFlowTypeEnum.PumpFlowTypeMass Then
                    FlowValue = OperatingFlowCFS * OperatingDensity * _
                                  GetConversionFactor(unitFamilyMASSFLOW, "lbm/sec", .FlowUnits)
                Else
                    FlowValue = OperatingFlowCFS * _
                                    GetConversionFactor(unitFamilyFLOWCFS, "ft3/sec", .FlowUnits)
                End If
                Select Case .PumpConfig(.CurrentConfig).NPSHCurveFitType
                    Case PumpCurveCalcTypeEnum.CurveFitTypeParabolicPlusDirectHead
                        NPSHValue = .CalcNPSHR(.CurrentConfig, FlowValue, OperatingDensity, 1.0F)
                    Case PumpCurveCalcTypeEnum.CurveFitInterpolated
                        NPSHValue = CSng(TempPump(PumpObj.IconRotation).RawDataSet(.CurrentConfig).GetInterpolatedValue(CSng(FlowValue), 2, True, False, 0))
                End Select
                If .PressureType = PressureTypeEnum.PressureTypeDirect Then
                    NPSHValue = NPSHValue * GetConversionFactor(unitFamilyPSIDIRECT, .PressureUnits, "feet")
                End If
            End If
        End With
        Return NPSHValue
    End Function

    ''' <summary>
    ''' Gives the best-efficiency flow in ft3/sec, and 0 when the current configuration has no
    ''' efficiency data. Fitted curves get their BEP from UpdateBEP. Interpolated data takes the
    ''' flow where efficiency peaks.
    ''' </summary>
    Friend Function GetPumpBEP_CFS(ByRef PumpObj As JunctionCommon) As Single
        'Purpose: gets best efficiency point flowrate for pump
        'Inputs: PumpObj - pump object
        'Date: 2/19/07
        Dim FlowValue As Double=0
        Dim EffValue,ActionType As Single
        ActionType=Common_Mod.GetSpecialOutputFlags(SpecialOutEnum.SpecialOutBEP, False)
        With PumpObj.JPump
            If EffDataExists(.PumpConfig(.CurrentConfig), TempPump(PumpObj.IconRotation).RawDataSet(.CurrentConfig)) Then
                Select Case .PumpConfig(.CurrentConfig).EffCurveFitType
                    Case PumpCurveCalcTypeEnum.CurveFitTypeParabolicPlusDirectHead
                        Call .UpdateBEP(.CurrentConfig, 0.0R, OperatingDensity, 0.0F)
                        If .FlowType = PumpFlowTypeEnum.PumpFlowTypeMass Then
                            ' This converts in the opposite direction to the head helpers: the
                            ' pump's flow units go to lbm/sec and are then divided by density. For
                            ' example, 124.8 lbm/sec at a density of 62.4 gives 2 ft3/sec.
                            EffValue = CSng(.BEP_Flow / OperatingDensity * GetConversionFactor(unitFamilyMASSFLOW, .FlowUnits, "lbm/sec"))
                        Else
                            EffValue = CSng(.BEP_Flow * _
                                        GetConversionFactor(unitFamilyFLOWCFS, .FlowUnits, "ft3/sec"))
                        End If
                    Case PumpCurveCalcTypeEnum.CurveFitInterpolated
                        EffValue = CSng(TempPump(PumpObj.IconRotation).RawDataSet(.CurrentConfig).GetIndependentAtMaxValue(SpecialOutEnum.SpecialOutBEP))
                        If .FlowType = PumpFlowTypeEnum.PumpFlowTypeMass Then
                            EffValue = EffValue / OperatingDensity * GetConversionFactor(unitFamilyMASSFLOW, .FlowUnits, "lbm/sec")
                        Else
                            EffValue = EffValue * _
                                        GetConversionFactor(unitFamilyFLOWCFS, .FlowUnits, "ft3/sec")
                        End If
                End Select
            End If
        End With

        Return EffValue
    End Function

    ''' <summary>
    ''' Same flow conversion and curve choice as GetPumpHeadFeet, but the fitted path uses
    ''' CalcPressureRise. Every result is then converted from the pump's pressure units to psid,
    ''' whatever the pressure type.
    ''' </summary>
    Private Function GetPumpRisePSID(ByRef LocalJctObj As JunctionCommon) As Single
        'Purpose: gets pressure rise for pump at current flowrate
        'Inputs: LocalJctObj - pump object
        'Date: 1/3/07
        Dim FlowValue As Double
        Dim HeadValue As Double
        With LocalJctObj.JPump
            If .FlowType = PumpFlowTypeEnum.PumpFlowTypeMass Then
                FlowValue = OperatingFlowCFS * OperatingDensity * _
                              GetConversionFactor(unitFamilyMASSFLOW, "lbm/sec", .FlowUnits)
            Else
                FlowValue = OperatingFlowCFS * _
                                GetConversionFactor(unitFamilyFLOWCFS, "ft3/sec", .FlowUnits)
            End If
            Select Case .PumpConfig(.CurrentConfig).CurveFitType
                Case PumpCurveCalcTypeEnum.CurveFitTypeParabolicPlusDirectHead
                    HeadValue = .CalcPressureRise(.CurrentConfig, FlowValue, OperatingDensity, 1.0F)
                Case PumpCurveCalcTypeEnum.CurveFitInterpolated
                    HeadValue = TempPump(LocalJctObj.IconRotation).RawDataSet(.CurrentConfig).GetInterpolatedValue(CSng(FlowValue), 1, True, False, 0)
            End Select
            'just store as psid
            HeadValue = ConvertPressure(CSng(HeadValue), .PressureUnits, "psid", -1.0F)
        End With
        Return CSng(HeadValue)
    End Function

End Class
