' Keeps the list of heat exchanger links for a model, together with the settings that govern
' cross-application linking, and moves them between the model file, a copy of the model, and a
' three-column grid. Links live in a 1-based array whose slot 0 is unused. AddLink grows that
' array one slot at a time, and NumberofLinks, not the array length, decides which slots count.
' SaveAllData writes keyed lines that ReadAllData reads back by the same keys, with each link line
' produced by HeatExchangerLink.BuildData and parsed by ParseData. Status turns the settings and
' each link's isLinkValid into an AnalysisSetup.Status.
Imports C1.Win.C1FlexGrid.Classic
Public Class HeatExchangerLinkManager_Cls
    'set to false to show if Fathom is not linked to ARROW yet.

#Region "Version Update"

#Region "v7.0.1811.22117"
    Public Property Version As System.Version
    Public Property RunCrossAppHXLinking As Boolean
    Public Sub Run()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' NoError is 0. The remaining members each name a failure and are grouped by the application
    ''' prefix in their names.
    ''' </summary>
    Public Enum HeatExchangerLinkingError
        NoError
        'Fathom Errors
        FathomFailedToSetup
        FathomFailedToRun
        FathomFailedToReadThermalModel
        FathomFailedToReadOverallUCalculationMode
        FathomFailedToSetValue
        FathomFailedToReadValue
        FathomFailedToReadUnits
        'Arrow Errors
        ArrowFailedToSetup
        ArrowFailedToRun
        ArrowFailedToReadThermalModel
        ArrowFailedToReadOverallUCalculationMode
        ArrowFailedToSetValue
        ArrowFailedToReadValue
        ArrowFailedToReadUnits
        ArrowFailedToCheckIfModelDefined
    End Enum
#Region "Color"


    ''' <summary>
    ''' The member values 0, 1 and 2 serve as grid column indexes: the row-number column, then the
    ''' two junction-name columns written by FillLinkGrid and recoloured by SetLinkGridColors.
    ''' </summary>
    Friend Enum grdHeatExchangerLinkEnum 'set up for table coloring
        grdLinkColFixed
        grdLinkColFathomJctTag
        grdLinkColArrowJctTag
    End Enum

#End Region

#Region "HXLinkVariables"

    ''' <summary>
    ''' Count of links in use. After ReadAllData resets it, slots above it may still hold old
    ''' objects, but the indexer and every loop here stop at this count.
    ''' </summary>
    Friend NumberofLinks As Integer

    ''' <summary>
    ''' Defaults to 0.001. Status checks it with ValueOK only when GetAppNumber() returns 1.
    ''' </summary>
    Friend RelativeHeatRateTolerance As Single


    Private mvarHeatExchangerLinkObj() As HeatExchangerLink
    ''' <summary>
    ''' Next LinkID to hand out through GetLinkIDToUse. It starts at 1 and is saved as the Next Link
    ''' ID line.
    ''' </summary>
    Private mvarLinkID As Integer

#End Region

#Region "Progress Tracking"

    ' to keep track of time that has elapsed since last displayed progress
    Private LastDisplayedRunTime As Single
    'to find out time that's elapsed since the start analysis function was called

    Private RunTimeElapsed As Stopwatch
#End Region

#Region "Pseudo code for Feb 2019 release"


    'For linking an Arrow heat exchanger with multiple Fathom heat exchangers:
    Public Function isFathomHeatExchangerLinked(ByVal JctIndex As Integer) As Boolean

        ' With linking off, no junction counts as linked, whatever the stored links contain.
        If Me.RunCrossAppHXLinking = True Then
            Dim NumberofLinksVar = Me.NumberofLinks
            For cnt = 1 To NumberofLinksVar
                If Not Me(cnt) Is Nothing Then
                    ' Slots that are Nothing are skipped. The first link whose FathomJctTag equals
                    ' the Number of JctObj(JctIndex) returns True.
                    If Me(cnt).FathomJctTag = JctObj(JctIndex).Number Then
                        Return True
                    End If
                End If
            Next
        End If

        Return False


    End Function
    Public Function GetFathomHeatExchangerList(Optional ShowErrors As Boolean = True) As SortedList(Of Integer, String)
        If Me.RunCrossAppHXLinking = False Then
            Return Nothing
        End If

    End Function
    Public Function GetArrowHeatExchangerList(Optional ShowErrors As Boolean = False) As SortedList(Of Integer, String)
        ' receives list of heat exchangers in ARROW. Returns sortedList
        If Me.RunCrossAppHXLinking = False Then
            Return Nothing
        End If

    End Function
    Public Function GetArrowHeatExchangerType(ByVal HXTag As Integer) As Integer

    End Function
    Public Function GetArrowOverallUCalculationMode(ByVal HXTag As Integer) As Integer
    End Function
    Public Sub GetArrowHeatExchangerArea(ByVal HXTag As Integer, ByRef Area As Single, ByRef Units As String)
        ' receives heat exchanger area and Units

        'note: This call can not be avoided, as Arrow area information changes depending on the heat exchanger selected

    End Sub
    Public Sub GetArrowHeatExchangerOverallU(ByVal HXTag As Integer, ByRef OverallU As Single, ByRef Units As String)
        ' receives heat exchanger overallU

        'note: This call can not be avoided, as Arrow OverallU information changes depending on the heat exchanger selected
    End Sub
    Public Sub GetArrowHeatExchangerMetalConductivity(ByVal HXTag As Integer, ByRef Conductivity As Single, ByRef Units As String)
        ' receives heat exchanger Conductivity

        'note: This call can not be avoided, as Arrow Conductivity information changes depending on the heat exchanger selected

    End Sub
    Public Sub GetArrowHeatExchangerEffConductiveLength(ByVal HXTag As Integer, ByRef ConductiveLength As Single, ByRef Units As String)
        ' receives heat exchanger ConductiveLength, and Units

        'note: This call can not be avoided, as Arrow ConductiveLength information changes depending on the heat exchanger selected
    End Sub
#End Region

#Region "Master Functions"
    Friend Sub ClearLinks()
        Dim int1 As Integer
        ' Slots are released from the top down, but the array keeps its size until the next
        ' AddLink, whose ReDim Preserve resizes it to hold one link.
        For int1 = NumberofLinks To 1 Step -1
            mvarHeatExchangerLinkObj(int1) = Nothing
        Next int1
        NumberofLinks = 0
    End Sub
    Friend Sub SaveAllData(ByRef StreamWriter As System.IO.StreamWriter)

        'HeatExchangerLink
        Dim VarIndex As Integer
        Dim Sep As String
        Sep = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[HEAT EXCHANGER LINK DATA]")
        ' These key texts must match what ReadAllData asks GetInputLine for. Each link goes on its
        ' own Link#n line, so three links give lines Link#1 through Link#3.
        StreamWriter.WriteLine("RunCrossAppHXLinking= " & CBooleanWrite(RunCrossAppHXLinking))

        StreamWriter.WriteLine("NumberofLinks= " & CDecimalWrite(NumberofLinks))
        StreamWriter.WriteLine("RelativeHeatRateTolerance= " & CDecimalWrite(RelativeHeatRateTolerance))
        For VarIndex = 1 To NumberofLinks
            StreamWriter.WriteLine("Link#" & VarIndex & "= " & mvarHeatExchangerLinkObj(VarIndex).BuildData())
        Next VarIndex
        ' Writing the counter means GetLinkIDToUse continues from the same value once ReadAllData
        ' has read the file back.
        StreamWriter.WriteLine("Next Link ID= " & mvarLinkID)

    End Sub

    ''' <summary>
    ''' Performs a linear search by LinkID and returns the 1-based slot of the first match, or 0
    ''' when no link has that ID.
    ''' </summary>
    Friend Function GetLinkIndexFromID(ByVal VarID As Integer) As Integer
        Dim VarIndex As Integer
        For VarIndex = 1 To NumberofLinks
            If mvarHeatExchangerLinkObj(VarIndex).LinkID = VarID Then Return VarIndex
        Next VarIndex

        Return 0
    End Function
    Friend Sub CopyMeFrom(ByVal OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls)
        With OtherHeatExchangerLinkManager
            Me.RunCrossAppHXLinking = .RunCrossAppHXLinking
            Me.NumberofLinks = .NumberofLinks
            Me.mvarLinkID = .mvarLinkID
            Me.RelativeHeatRateTolerance = .RelativeHeatRateTolerance

            ' A fresh array and fresh link objects are built, so later edits to one manager's
            ' links do not reach the other. Slot 0 stays unused here as well.
            ReDim Me.mvarHeatExchangerLinkObj(Me.NumberofLinks)
            Dim VarIndex As Integer
            For VarIndex = 1 To Me.NumberofLinks
                Me.mvarHeatExchangerLinkObj(VarIndex) = New HeatExchangerLink
                Me.mvarHeatExchangerLinkObj(VarIndex).CopyMeFrom(.mvarHeatExchangerLinkObj(VarIndex))
            Next VarIndex
        End With
    End Sub
    Friend Sub ReadAllData(ByRef FileNum As Integer, ByRef ErrLocation As String)

        'Define constants

        Dim OverallNum As Integer = 1
        Dim IntegerType As Integer = 0
        ' Under EXE_Mode, a failing statement is skipped and reading continues with the next one.
        If EXE_Mode Then On Error Resume Next
        'Define variables
        Dim varStr, keyStr As String
        Dim keyStatus, ArgNum As Integer
        Dim keyVar As String 'Link Variables
        Dim VarIndex As Integer
        Dim VarCount As Integer 'total number of links in model
        Dim IsPresent As Boolean, keyBool As Boolean


        ErrLocation = ""
        ' Only the count is reset. Other settings keep their current values when their key is
        ' absent, and old link slots are overwritten by AddLink.
        NumberofLinks = 0


        keyStr = "RunCrossAppHXLinking"
        GetInputLine(keyStr, keyStatus, varStr, ErrLocation)
        ' A value is applied only when keyStatus comes back above 0.
        If keyStatus > 0 Then
            Me.RunCrossAppHXLinking = CBoolean(varStr)
        End If
        keyStr = "NumberofLinks"
        GetInputLine(keyStr, keyStatus, varStr, ErrLocation)
        If keyStatus > 0 Then
            ' If this key is missing, VarCount stays 0 and the loop below reads no links.
            VarCount = CInteger(varStr)
        End If
        keyStr = "RelativeHeatRateTolerance"
        GetInputLine(keyStr, keyStatus, varStr, ErrLocation)
        If keyStatus > 0 Then Me.RelativeHeatRateTolerance = CSingle(varStr)

        'set up reading of heat exchanger links array here

        For VarIndex = 1 To VarCount 'expect a line for every link
            keyVar = "Link#" & VarIndex
            GetInputLine(keyVar, keyStatus, varStr, ErrLocation)
            ' A slot is added for every expected link whether or not its line was found, and
            ' ParseData fills it from the varStr returned by GetInputLine.
            ArgNum = AddLink()
            Me(ArgNum).ParseData(varStr)

        Next VarIndex

        'Read in scalar data
        mvarLinkID = NumberofLinks + 1 'in case we crash
        ' Without a saved value, the next ID is one past the link count, so three links give 4. A
        ' saved value replaces it.
        keyStr = "Next Link ID"
        GetInputLine(keyStr, keyStatus, varStr, ErrLocation)
        If keyStatus > 0 Then
            mvarLinkID = CInteger(varStr)

        End If

    End Sub

    Default Friend ReadOnly Property HeatExchangerLinkObj(ByVal Index As Integer) As HeatExchangerLink
        Get
            ' Positions 1 to NumberofLinks return the stored link, and anything else, including 0,
            ' returns Nothing. This is why isFathomHeatExchangerLinked checks for Nothing.
            If Index > 0 And Index <= NumberofLinks Then
                Return mvarHeatExchangerLinkObj(Index)
            End If
            Return Nothing

        End Get
    End Property
    Friend Function AddLink() As Integer

        NumberofLinks = NumberofLinks + 1

        ' ReDim Preserve keeps the existing links and adds one slot, so the upper bound equals the
        ' new count and slot 0 stays unused. Starting from 2 links, the call returns 3, and the
        ' new link keeps its default fields until the caller fills it.
        ReDim Preserve mvarHeatExchangerLinkObj(NumberofLinks)
        mvarHeatExchangerLinkObj(NumberofLinks) = New HeatExchangerLink

        Return NumberofLinks

    End Function

    Friend Function GetLinkIDToUse() As Integer
        '--------------------------------------
        'This procedure gets the next valid item ID number and increments the
        ' NextNodeID.
        '--------------------------------------
        GetLinkIDToUse = mvarLinkID
        ' Returns the current value and then advances it, so with mvarLinkID at 4 the call returns
        ' 4 and leaves 5. At Integer.MaxValue it stops advancing, and further calls return that
        ' same value.
        If mvarLinkID < Integer.MaxValue Then mvarLinkID = mvarLinkID + 1
    End Function
    Friend Sub ChangeHeatExchangerTag(ByVal OldTag As Integer, ByVal NewTag As Integer, ByVal JctIndex As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim VarIndex As Integer
        Dim HxLink As HeatExchangerLink
        For VarIndex = 1 To NumberofLinks
            HxLink = Me(VarIndex)

            ' Every link with OldTag is retagged, but only on the FathomJctTag side. The name is
            ' rebuilt from J, the new tag and the junction's Name in brackets, so NewTag 9 on a
            ' junction named Cooler gives J9 (Cooler).
            If HxLink.FathomJctTag = OldTag Then
                HxLink.FathomJctTag = NewTag
                HxLink.FathomJctName = "J" & NewTag & " (" & JctObj(JctIndex).Name & ")"
            End If
        Next VarIndex

    End Sub

    Private Sub Class_Initialize_Renamed()

        'Initialize variables

        NumberofLinks = 0
        mvarLinkID = 1
        RelativeHeatRateTolerance = 0.001
        RunCrossAppHXLinking = False

    End Sub

    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()

        ClearLinks()

    End Sub
#End Region

#Region "Link Grid"

    Friend Sub SetLinkGridAlignment(ByRef LocalGrid As RENVEVIAGrid)

        Dim int1 As Integer
        SetGridColAlignment(LocalGrid,
                           C1.Win.C1FlexGrid.TextAlignEnum.CenterTop, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

        For int1 = 1 To 2
            SetGridColAlignment(LocalGrid,
                       C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, int1, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        Next int1

    End Sub

    Friend Sub FillLinkGrid(ByRef LocalGrid As RENVEVIAGrid, ByVal MakeGridReadOnly As Boolean)
        Dim linkListToDisplay As New SortedList(Of Integer, String)

        LocalGrid.Cols = 3
        ' SetupGridLinks clears the grid down to the header row, so Rows is set only after it. The
        ' grid needs one header row plus one row per link, which means 4 rows for 3 links.
        SetupGridLinks(LocalGrid)

        Dim HxLink As HeatExchangerLink
        Dim DisplayRow As Integer = 0
        With LocalGrid

            .Rows = Me.NumberofLinks + 1
            .InitCellDataStructForGrid()
            Call SetLinkGridAlignment(LocalGrid)

            For VarIndex = 1 To NumberofLinks
                DisplayRow += 1
                HxLink = Me(VarIndex)
                ' RowData holds the LinkID, which ties each grid row back to its link. Column 0
                ' shows the 1-based row number, and columns 1 and 2 show the two stored names.
                .RowData(DisplayRow) = HxLink.LinkID
                .TextMatrix(DisplayRow, grdHeatExchangerLinkEnum.grdLinkColFixed) = CStr(DisplayRow)
                .TextMatrix(DisplayRow, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag) = HxLink.FathomJctName
                .TextMatrix(DisplayRow, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag) = HxLink.ArrowJctName

                SetLinkGridColors(LocalGrid, DisplayRow)
            Next VarIndex

            SizeLinkGrid(LocalGrid)
        End With

        ' Editing is switched off only after the fill, so filling the cells is not affected.
        If MakeGridReadOnly Then LocalGrid.Editable = EditableSettings.flexEDNone

        With LocalGrid
            ' Row and Col of -1 leave no cell selected, and the view is scrolled to the first data
            ' row and column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

    End Sub


    Private Sub SetupGridLinks(ByRef LocalGrid As RENVEVIAGrid)
        LocalGrid.InitRENVEVIAGrid(FORMWorkspace.Name, False)
        With LocalGrid

            .Clear()
            .Rows = 1

            .Cols = 3

            ' Row 0 is the header row, and column 0 gets no header text.
            .set_TextMatrix(0, 1, "Fathom Heat Exchanger")
            .set_TextMatrix(0, 2, "Arrow Heat Exchanger")
            .AutoSizeRow(0)
        End With
    End Sub

    '.RowData is referenced to remember the row sort
    Private Sub SetLinkGridColors(ByRef LocalGrid As RENVEVIAGrid, ByRef Row As Integer)
        Dim GreyRGB As Integer
        Dim GreyColor As System.Drawing.Color

        Const ConstGrey As Integer = 1

        GreyRGB = RGB(ConstGrey, ConstGrey, ConstGrey)
        GreyColor = ColorTranslator.FromOle(GreyRGB)

        With LocalGrid
            With LocalGrid
                ' A negative RowData, which is a negative LinkID, shades the two name cells with
                ' SystemColors.Control. Any other value uses SystemColors.Window, and column 0 is
                ' not recoloured.
                If .RowData(Row) < 0 Then
                    SetGridCellColor(LocalGrid, System.Drawing.SystemColors.Control, Row, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, Row, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag)

                Else
                    SetGridCellColor(LocalGrid, System.Drawing.SystemColors.Window, Row, grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, Row, grdHeatExchangerLinkEnum.grdLinkColArrowJctTag)
                End If
            End With
        End With

    End Sub

    Friend Sub SizeLinkGrid(ByRef LocalGrid As RENVEVIAGrid)

        LocalGrid.AutoSizeCol(1)
        LocalGrid.AutoSizeCol(grdHeatExchangerLinkEnum.grdLinkColFathomJctTag, 20)
        LocalGrid.AutoSizeCol(grdHeatExchangerLinkEnum.grdLinkColArrowJctTag, 20)


    End Sub
#End Region

#Region "Error Checking Functions"
    Friend Function IsEquivalentTo(ByVal OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls) As Boolean

        With OtherHeatExchangerLinkManager

            If Me.RunCrossAppHXLinking <> .RunCrossAppHXLinking Then Return False
            If Me.NumberofLinks <> .NumberofLinks Then Return False
            ' Links are compared slot by slot, so the same links in a different order are not
            ' equivalent. Neither mvarLinkID nor Version is compared.
            For cnt = 1 To Me.NumberofLinks
                If Not Me.mvarHeatExchangerLinkObj(cnt).IsEquivalentTo(OtherHeatExchangerLinkManager.mvarHeatExchangerLinkObj(cnt)) Then Return False
            Next cnt
            If Me.RelativeHeatRateTolerance <> .RelativeHeatRateTolerance Then Return False
            Return True
        End With
    End Function

    Friend Function GetMyDifferencesListRelativeTo(ByVal OtherHeatExchangerLinkManager As HeatExchangerLinkManager_Cls) As Text.StringBuilder
        Dim StrBuild As New Text.StringBuilder
        If OtherHeatExchangerLinkManager IsNot Nothing Then
            With OtherHeatExchangerLinkManager
                If Me.RunCrossAppHXLinking <> .RunCrossAppHXLinking Then
                    ' Only the linking flag and the link count are reported, not the link contents
                    ' or the tolerance. A Nothing argument gives an empty builder.
                    StrBuild.AppendLine(AnalysisSetup.DataSection.GetDifferenceStringForInput("Heat Exchanger Linking On", .RunCrossAppHXLinking, Me.RunCrossAppHXLinking))
                End If
                If Me.NumberofLinks <> .NumberofLinks Then
                    StrBuild.AppendLine(AnalysisSetup.DataSection.GetDifferenceStringForInput("Number of Heat Exchanger Links", .NumberofLinks, Me.NumberofLinks))
                End If
            End With
        End If
        ' A non-empty list gets a leading line break, and an empty one is returned with Length 0.
        If StrBuild.Length > 0 Then StrBuild.Insert(0, vbNewLine)
        Return StrBuild
    End Function
#End Region
    ''' <summary>
    ''' The checks run in this order: linking off gives OptionalDefault; linking on while a
    ''' parametric study is set to run gives Undefined; any link with isLinkValid False gives
    ''' Undefined; when GetAppNumber() returns 1, the tolerance must pass ValueOK. Otherwise the
    ''' result is OptionalUserDefined.
    ''' </summary>
    Friend Function Status(ByVal ParametricStudyIsSetToRun As Boolean) As AnalysisSetup.Status
        Dim InError As Boolean = False
        If Not Me.RunCrossAppHXLinking Then
            Return AnalysisSetup.Status.OptionalDefault
        End If
        ' Linking together with a parametric run returns Undefined before any link is examined.
        If Me.RunCrossAppHXLinking And ParametricStudyIsSetToRun Then
            Return AnalysisSetup.Status.Undefined
        End If
        If Me.RunCrossAppHXLinking Then
            For ListCntr = 1 To NumberofLinks
                If Not HeatExchangerLinkObj(ListCntr).isLinkValid Then
                    Return AnalysisSetup.Status.Undefined
                End If
            Next
            If GetAppNumber() = 1 Then
                If ValueOK(RelativeHeatRateTolerance, 0, False, Single.MaxValue, True, ValidationDataType.Float) = False Then
                    Return AnalysisSetup.Status.Undefined
                End If
            End If
        End If
        If InError Then
            Return AnalysisSetup.Status.Undefined
        End If
        Return AnalysisSetup.Status.OptionalUserDefined
    End Function

End Class
