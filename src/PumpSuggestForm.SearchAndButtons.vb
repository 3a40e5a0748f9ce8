' Adapts a pump-suggestion form so it suggests compressors and fans, and lists library entries
' that suit the operating point of a chosen basis junction. Choosing a basis junction sets
' OperatingPressurePSID, OperatingFlowCFS and OperatingDensity, clears the grid and flashes the
' Search button. Search then copies matching entries from AllDBPumpsWithCurve into ValidDBPumps,
' and DisplayValidPumps shows that list. ProcessFileInfos offers a second route in: it reads each
' file into IQXReturnString, splits it with CreateStringDataArray, parses it and appends the
' newest curve entry to ValidDBPumps. The three entry lists (curve, valid, temp) are 1-based
' arrays whose filled length is held in their Num counters, so each array and its counter must
' change together.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class PumpSuggestForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Hides the NPSH, apply and internet-source controls and renames captions so the form reads as
	''' a compressor/fan tool; the grid is widened to eight columns here.
	''' </summary>
	Private Sub ArrangeForm()
		' Hide the NPSH stuff
		LBL_OperatingNPSHAHeader.Visible = False
		LBL_OperatingNPSHA.Visible = False
		
		' Hide the NPSH checkbox and frame
		CHK_NPSH.Visible = False
		FRM_NPSH.Visible = False
		
		' Hide the Pump Apply button
		BTN_ApplyPumpData.Visible = False
		
		' Hide the Display Source stuff...
		OPT_SourceDBType_Internet.Visible = False
		CMB_InternetDatabase.Visible = False
		
		' Add one more column to Grid to handle Internet database ID
		GRD_Pumps.Cols = 8
		
		Me.Text = "Suggested Compressors/Fans"
		FRM_Pump.Text = "&Basis Compressor/Fan From Model"
		FRM_Head.Text = "Pressure Rise Proximity"
		FRM_Criteria.Text = "Library Compressor/Fans With Respect to Basis Operating Point"
		BTN_ShowPump.Text = "Sho&w Compressor/Fan Curve..."
		LBL_OperatingHeadHeader.Text = "Operating Point Pressure Rise:"
	End Sub
	
	''' <summary>
	''' Empties all three entry lists by clearing each element from the count down to 1, then
	''' dropping the array and zeroing its counter, so later ReDim Preserve growth starts again from
	''' index 1.
	''' </summary>
	Private Sub ClearAllFormPumps()
		Dim i As Integer
		
		' In EXE_Mode a count that exceeds its array, or an array that is already Nothing, does
		' not stop the routine, so every counter still reaches zero.
		If EXE_Mode Then On Error Resume Next
		
		' DB with Curve Pumps...
		For i = NumDBPumpsWithCurve To 1 Step -1
			AllDBPumpsWithCurve(i) = Nothing
		Next 
		AllDBPumpsWithCurve = Nothing
		NumDBPumpsWithCurve = 0
		
		' Valid DB with Curve Pumps...
		For i = NumValidDBPumps To 1 Step -1
			ValidDBPumps(i) = Nothing
		Next 
		ValidDBPumps = Nothing
		NumValidDBPumps = 0
		
		' Temp Pumps from Intelliquip
		For i = NumTempPumps To 1 Step -1
			TempPump(i) = Nothing
		Next 
		TempPump = Nothing
		NumTempPumps = 0
	End Sub
	
	''' <summary>
	''' Starts the search-button flash timer at 250 ms only when State is True and the timer is off;
	''' any other call, including True while it is already running, stops the timer and restores the
	''' button's normal color.
	''' </summary>
	Private Sub ButtonFlash(ByRef State As Boolean)
		' A preference of zero flashes turns this into a no-op, leaving the timer as it was.
		If GeneralPref.NumFlashes = 0 Then Exit Sub
		
		' The flash count is reset on every call, whether the timer is being started or stopped.
		ButtonFlashCount = 0
		With TIM_ButtonFlash
			If (State = True) And (.Enabled = False) Then
				.Interval = 250
				.Enabled = True
			Else
				.Enabled = False
				BTN_Search.BackColor = System.Drawing.SystemColors.Control
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Splits IQXReturnString into DataFileLine(1..NumDataFileLines), leaving index 0 unused.
	''' Pieces are cut at CRLF for as long as one is found; the text after the last CRLF is then cut
	''' at markup tags. An empty string gives a count of 0, and the loop stops once one character or
	''' fewer remains.
	''' </summary>
	Private Sub CreateStringDataArray(ByRef NumDataFileLines As Integer, ByRef DataFileLine() As String)
		
		Dim TempLineOperator As sepTypeEnum
		Dim InsertionLine As String
		Dim CharTemp As Integer
		Dim LastChar As Integer
		Dim NextChar As Integer
		Dim InsertionBase As Integer
		Dim MoreLines As Boolean
		
		If (EXE_Mode) Then On Error Resume Next
		
		' The operator stays septypeNone for the whole call, so the CRLF-first, then tag
		' splitting, behaviour below is what always runs.
		TempLineOperator = sepTypeEnum.septypeNone
		MoreLines = True
		
		' Set variable to hold return string
		InsertionLine = IQXReturnString
		LastChar = Len(InsertionLine)
		CharTemp = 0
		
		' Initialize Indexing variables...
		' Return number of lines to caller
		NumDataFileLines = 0
		
		' Initialize default insertion base...
		InsertionBase = 2000
		' Room for 2000 pieces is reserved up front and grows by 100 when exceeded; the final
		' ReDim trims the array to the real count.
		ReDim DataFileLine(InsertionBase)
		
		Do While CharTemp < LastChar - 1
			Select Case TempLineOperator
				Case sepTypeEnum.septypeCRLF
					NextChar = InsertionLine.IndexOf(vbCrLf, CharTemp)
					If NextChar = -1 Then NextChar = LastChar
				Case sepTypeEnum.septypeNone
					If MoreLines = True Then
						NextChar = InsertionLine.IndexOf(vbCrLf, CharTemp)
						' Once no CRLF is left, MoreLines stays False, so every remaining piece is
						' cut by the tag rules.
						If NextChar = -1 Then MoreLines = False
					End If
					If MoreLines = False Then
						' The search for '>' starts one past CharTemp, so a '>' in the piece's
						' first position is never the cut point.
						NextChar = InsertionLine.IndexOf(">", CharTemp + 1)
						If (NextChar < LastChar - 1) And (NextChar >= 0) Then
							' A '>' with exactly one character and then an opening tag after it
							' ends the piece just past the '>'; for "<a> <b>" the piece is "<a>",
							' and the next one starts at the space.
							If (NextChar + 3 < LastChar) AndAlso (InsertionLine.Substring(NextChar + 2, 1) = "<") AndAlso (InsertionLine.Substring(NextChar + 3, 1) <> "/") Then
								NextChar = NextChar + 1
							Else
								' A closing tag or a self-closing "/>" tag stands alone as its own
								' piece.
								If (InsertionLine.Substring(CharTemp, 2) = "</") Then
									NextChar = NextChar + 1
								ElseIf (InsertionLine.Substring(NextChar - 1, 2) = "/>") Then 
									NextChar = NextChar + 1
								Else
									' Otherwise the piece runs to the end of the next closing tag;
									' "<Name>Fan1</Name><Flow>3</Flow>" gives '>' at 5, "</" at
									' 10, '>' at 16, so the first piece is the 17 characters
									' "<Name>Fan1</Name>".
									NextChar = InsertionLine.IndexOf("</", NextChar)
									If NextChar = -1 Then
										NextChar = LastChar
									Else
										NextChar = InsertionLine.IndexOf(">", NextChar)
										If NextChar = -1 Then
											NextChar = LastChar
										Else
											NextChar = NextChar + 1
										End If
									End If
								End If
							End If
						Else
							' With no usable '>' (none found, or one in the last two positions),
							' all remaining text becomes one piece.
							NextChar = LastChar
						End If
					End If
			End Select
			
			' Increment line counter, check and allocate if needed, assign to string array...
			NumDataFileLines = NumDataFileLines + 1
			If NumDataFileLines > InsertionBase Then
				InsertionBase = InsertionBase + 100
				ReDim Preserve DataFileLine(InsertionBase)
			End If
			DataFileLine(NumDataFileLines) = InsertionLine.Substring(CharTemp, NextChar - CharTemp)
			
			' Assign new starting character position...
			Select Case TempLineOperator
				Case sepTypeEnum.septypeCRLF
					CharTemp = NextChar + 2
				Case sepTypeEnum.septypeNone
					If MoreLines = True Then
						' Skips the two CRLF characters; in tag mode the cut already lies past the
						' '>', so nothing is skipped.
						CharTemp = NextChar + 2
					Else
						CharTemp = NextChar
					End If
			End Select
		Loop 
		
		' Truncate String Array...
		ReDim Preserve DataFileLine(NumDataFileLines)
		
	End Sub
	
	''' <summary>
	''' Default indexer over the temp list: any Index outside 1..NumTempPumps, including 0, returns
	''' Nothing instead of raising an error.
	''' </summary>
	Default Friend ReadOnly Property CustomPumpItem(ByVal Index As Integer) As CustomJct
		Get
			Dim Item As CustomJct = Nothing
			If (Index > 0) And (Index <= NumTempPumps) Then Item = TempPump(Index)
			Return Item
		End Get
	End Property
	
	''' <summary>
	''' Each grid row's RowData holds an index into ValidDBPumps, and that entry's IconRotation is
	''' returned as the temp index. Rows outside 0..Rows-1 give 0.
	''' </summary>
	Friend Function GetTempIndexFromValidRow(ByRef RowNum As Integer) As Integer
		Dim RealPumpIndex As Integer
		
		GetTempIndexFromValidRow = 0
		
		' If it is a valid pump row, then get corresponding Temp index...
		If (RowNum >= 0) And (RowNum < GRD_Pumps.Rows) Then
			RealPumpIndex = CInt(GRD_Pumps.RowData(RowNum))
			GetTempIndexFromValidRow = ValidDBPumps(RealPumpIndex).IconRotation
		End If
		
	End Function

    Private Sub BTN_ApplyPumpData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ApplyPumpData.Click
    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        ' The process working directory is set back to OriginalDirectory before the form closes.
        System.Environment.CurrentDirectory = OriginalDirectory
		Me.Close()
	End Sub
	
	Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click
		' Put values in clipboard
		Try
			My.Computer.Clipboard.Clear()
			' Tab-separated suggestion text replaces the clipboard contents; any clipboard failure
			' is reported in a message box and not raised.
			My.Computer.Clipboard.SetText(CreateOutdataText(sepTypeEnum.sepTypeTab))
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	''' <summary>
	''' Restores the default search limits, checks the BEP filter and selects operating-point
	''' sorting, then clears the grid.
	''' </summary>
	Private Sub BTN_Default_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Default.Click
		Dim OldLoadFlag As Boolean
		
		OldLoadFlag = LoadFlag
		' LoadFlag is held True while the defaults are written and then set back to its earlier
		' value rather than to False, so a call made during loading stays in loading mode.
		LoadFlag = True
		
		' Install Default Criteria
		CHK_BEP.CheckState = System.Windows.Forms.CheckState.Checked
		TXT_HeadHigh.Text = ToSTR(DefaultHeadHigh)
		TXT_HeadLow.Text = ToSTR(DefaultHeadLow)
		TXT_BEPHigh.Text = ToSTR(DefaultBEPHigh)
		TXT_BEPLow.Text = ToSTR(DefaultBEPLow)
		
		' The selector is the constant PumpSortPressure, so operating-point proximity is the sort
		' option that gets checked.
		Select Case PumpSortEnum.PumpSortPressure
			Case PumpSortEnum.PumpSortPressure
				OPT_Sort_OPProximity.Checked = True
			Case PumpSortEnum.PumpSortBEP
				OPT_Sort_BEPProximity.Checked = True
			Case PumpSortEnum.PumpSortAlphabet
				OPT_Sort_Alphabetically.Checked = True
		End Select
		
		LoadFlag = OldLoadFlag
		Call ClearGrid(True, True)
		
		If BTN_Search.Enabled And BTN_Search.Visible Then BTN_Search.Focus()
	End Sub
	
    ''' <summary>
    ''' Saves the suggestion list as comma-separated text to a file chosen in a save dialog; Cancel
    ''' leaves without writing.
    ''' </summary>
    Private Sub BTN_File_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_File.Click
        Dim ImportFilter As String
        Dim ImportCaption As String
        Dim ImportFileNumber As Integer
        Dim DialogResult As System.Windows.Forms.DialogResult
        Dim DefaultExt As String
        Dim WildCard As String
        Dim StringBuilder1 As System.Text.StringBuilder

        ' Show the File | Save As... dialog
        ImportCaption = "Save Suggestions As"
        ImportFilter = "Text (*.txt)|*.txt|Data (*.dat)|*.dat"
        DefaultExt = ".txt"
        WildCard = "*.txt"
        DialogResult = DisplaySaveFileDialog(ImportCaption, ImportFilter, DefaultExt, WildCard, Me, Nothing, True)

        ' Exit if Cancel
        If (DialogResult = System.Windows.Forms.DialogResult.Cancel) Then Exit Sub

        ' A pending error number is reported through CMDialogErrorCheck, and the routine stops
        ' before any file is opened.
        If Err.Number Then
            StringBuilder1 = New System.Text.StringBuilder
            StringBuilder1.AppendLine("The following error occurred while saving to file:")
            StringBuilder1.AppendLine()
            StringBuilder1.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(StringBuilder1, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' Set Cursor to hourglass
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Get unit file number
        ImportFileNumber = FreeFile()
        ' The path is read from FORMMDI.CMDialogSave, not from the dialog result, and Output mode
        ' replaces any existing file.
        FileOpen(ImportFileNumber, FORMMDI.CMDialogSave.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
        ' Put out final product to file
        Call PrintLine(ImportFileNumber, CreateOutdataText(sepTypeEnum.SepTypeComma))
        FileClose(ImportFileNumber)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Suggest_Pump).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' For each file, the text is loaded, split and parsed, and the entry at NumDBPumpsWithCurve
    ''' (the end of the curve list after parsing) is appended to ValidDBPumps. The grid is redrawn
    ''' after every file. Display errors are ignored so later files still load, but any other error
    ''' ends the loop and shows a message.
    ''' </summary>
    Public Sub ProcessFileInfos(ByVal FileInfos() As System.IO.FileInfo)

        Dim FullFileName1 As String = ""
        Dim DataFileLine() As String
        Dim NumDataFileLines As Integer
        Dim nFile As Integer
        Dim DataRecord As String = ""
        Dim NextRecord As String = ""

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Step through pump files, get pump data from input file ...
            Me.Cursor = Cursors.WaitCursor

            For Each DatabaseFile1 As System.IO.FileInfo In FileInfos
                FullFileName1 = DatabaseFile1.FullName
                nFile = FreeFile()
                FileOpen(nFile, FullFileName1, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

                DataRecord = ""
                ' Lines are joined with CRLF between them and none at the end, so the splitter
                ' makes one piece per file line except the last, which is cut by tag.
                Do While Not EOF(nFile) = True
                    NextRecord = LineInput(nFile)
                    If Not String.IsNullOrEmpty(DataRecord) Then DataRecord = DataRecord & vbCrLf
                    DataRecord = DataRecord & NextRecord
                Loop
                FileClose(nFile)

                Me.IQXReturnString = DataRecord

                Me.CreateStringDataArray(NumDataFileLines, DataFileLine)
                Me.ParseIntelliquipFile(NumDataFileLines, DataFileLine)

                NumValidDBPumps = NumValidDBPumps + 1
                ReDim Preserve ValidDBPumps(NumValidDBPumps)
                ValidDBPumps(NumValidDBPumps) = AllDBPumpsWithCurve(NumDBPumpsWithCurve)

                Try
                    DisplayValidPumps()
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Builds ValidDBPumps by checking each curve entry against the proximity limits, then displays
    ''' it. With the internet source checked, no filtering is done and the current valid list is
    ''' just redisplayed.
    ''' </summary>
    Private Sub BTN_Search_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Search.Click
        Dim i As Integer
        Dim LocalCursor As System.Windows.Forms.Cursor
        Dim IncludePump As Boolean
        Dim MaxValueSingle As Single
        Dim MinValueSingle As Single
        Dim MaxValueSingleBEP As Single
        Dim MinValueSingleBEP As Single
        Dim PressureRise As Single
        Dim FlowCFS As Single

		' In EXE_Mode a runtime error moves on to the next statement instead of ending the search.
		If (EXE_Mode) Then On Error Resume Next

        If Me.OPT_SourceDBType_Internet.Checked Then
            ' Do nothing...
        Else
            ' Set Cursor to hourglass
            LocalCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Erase previously determined valid pumps
            For i = NumValidDBPumps To 1 Step -1
                ValidDBPumps(i) = Nothing
            Next
            ValidDBPumps = Nothing
            NumValidDBPumps = 0

            ' Return if there are no database pumps with curves...
            If NumDBPumpsWithCurve = 0 Then
                System.Windows.Forms.Cursor.Current = LocalCursor
                Exit Sub
            End If

            ' Percent text becomes a ratio; an exact "100" becomes 1.000001 or 0.999999, so a
            ' 100/100 setting still allows a rise within one part per million of the operating
            ' value.
            If TXT_HeadHigh.Text = "100" Then
                MaxValueSingle = 1.000001
            Else
                MaxValueSingle = CSingle(TXT_HeadHigh.Text, False, False) / 100
            End If

            If TXT_HeadLow.Text = "100" Then
                MinValueSingle = 0.999999
            Else
                MinValueSingle = CSingle(TXT_HeadLow.Text, False, False) / 100
            End If

            ' BEP ratios are read only when the BEP filter is checked; otherwise they stay zero
            ' and are not used.
            If CHK_BEP.CheckState = System.Windows.Forms.CheckState.Checked Then

                If TXT_BEPHigh.Text = "100" Then
                    MaxValueSingleBEP = 1.000001
                Else
                    MaxValueSingleBEP = CSingle(TXT_BEPHigh.Text, False, False) / 100
                End If

                If TXT_BEPLow.Text = "100" Then
                    MinValueSingleBEP = 0.999999
                Else
                    MinValueSingleBEP = CSingle(TXT_BEPLow.Text, False, False) / 100
                End If
            End If

            ' Find pumps that fit target criteria....
            For i = 1 To NumDBPumpsWithCurve
                ' first init
                IncludePump = True

                ' Determine pressure rise and compare to operating point.
                ' If out of the proximity range then flag it.
                PressureRise = GetPumpRisePSID(AllDBPumpsWithCurve(i))
                ' Keeps an entry whose rise lies within the ratio window around the operating
                ' rise; with an operating rise of 10 psid and limits of 120 and 80, the window is
                ' 8–12 psid, so a 12.5 psid rise is dropped.
                If (PressureRise > (MaxValueSingle * OperatingPressurePSID)) Or (PressureRise < (MinValueSingle * OperatingPressurePSID)) Then
                    IncludePump = False
                End If

                If IncludePump And (CHK_BEP.CheckState = System.Windows.Forms.CheckState.Checked) Then
                    FlowCFS = GetPumpBEP_CFS(AllDBPumpsWithCurve(i))
                    ' This window is placed around the entry's BEP flow instead: BEP 2 ft3/s with
                    ' limits of 110 and 90 accepts operating flows from 1.8 to 2.2 ft3/s.
                    If (OperatingFlowCFS > (MaxValueSingleBEP * FlowCFS)) Or (OperatingFlowCFS < (MinValueSingleBEP * FlowCFS)) Then
                        IncludePump = False
                    End If
                End If

                If Me.OPT_SourceDBType_Internet.Checked Then
                    IncludePump = True
                End If

                ' If included, Bump # of valid pumps and assign corresponding pump data iteration...
                If IncludePump Then
                    NumValidDBPumps = NumValidDBPumps + 1
                    ReDim Preserve ValidDBPumps(NumValidDBPumps)
                    ValidDBPumps(NumValidDBPumps) = AllDBPumpsWithCurve(i)
                End If
            Next
        End If

        ' Display valid pumps found to grid...
        DisplayValidPumps()

        ' Set Cursor back to default
        System.Windows.Forms.Cursor.Current = LocalCursor

        ' If no pumps meet criteria then post a messagebox... 
        If Not LoadFlag And NumValidDBPumps = 0 Then
            ShowMessage("Could not find any compressor/fans that meet the criteria.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
        End If
    End Sub

    Private Sub BTN_ShowPump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ShowPump.Click

    End Sub

    ''' <summary>
    ''' True when the configuration flags efficiency data; otherwise the raw data set decides by its
    ''' count of valid Y points in series 2, and a missing data set gives False.
    ''' </summary>
    Friend Function EffDataExists(ByRef LocalConfig1 As PumpConfig, ByRef RawDataObj1 As RawDataSet) As Boolean
        If (EXE_Mode) Then On Error Resume Next

        If LocalConfig1.EfficiencyDataExists Then
            EffDataExists = True
        Else
            If (RawDataObj1 Is Nothing) Then
                EffDataExists = False
            Else
                If RawDataObj1.NumValidYDataPoints(2) > 0 Then
                    EffDataExists = True
                Else
                    EffDataExists = False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Same decision as EffDataExists but driven by the NPSH flag; it has no error suppression.
    ''' </summary>
    Friend Function NPSHDataExists(ByRef LocalConfig1 As PumpConfig, ByRef RawDataObj1 As RawDataSet) As Boolean
        If LocalConfig1.NPSHDataExists Then
            NPSHDataExists = True
        ElseIf (RawDataObj1 Is Nothing) Then
            NPSHDataExists = False
        ElseIf RawDataObj1.NumValidYDataPoints(2) > 0 Then
            NPSHDataExists = True
        Else
            NPSHDataExists = False
        End If
    End Function

    ''' <summary>
    ''' Enables the BEP limit boxes to match the checkbox and resets them to the defaults when it is
    ''' checked, overwriting user values. It then clears the grid and flashes Search to prompt a new
    ''' search.
    ''' </summary>
    Private Sub CHK_BEP_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_BEP.CheckStateChanged
        Call EnableControlsInContainer(Me, FRM_BEP, CHK_BEP.CheckState = System.Windows.Forms.CheckState.Checked, False, True)

        If (CHK_BEP.CheckState = System.Windows.Forms.CheckState.Checked) Then
            TXT_BEPHigh.Text = ToSTR(DefaultBEPHigh)
            TXT_BEPLow.Text = ToSTR(DefaultBEPLow)
        End If

        ' Erase valid pump grid display and requery...
        Call ClearGrid(True, True)
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                Call Me.ButtonFlash(True)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enables the NPSH limit box to match the checkbox and resets it to the default when checked,
    ''' then clears the grid; unlike the BEP checkbox, no flash follows.
    ''' </summary>
    Private Sub CHK_NPSH_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_NPSH.CheckStateChanged
        Call EnableControlsInContainer(Me, FRM_NPSH, CHK_NPSH.CheckState = System.Windows.Forms.CheckState.Checked, False, True)

        If CHK_NPSH.CheckState = System.Windows.Forms.CheckState.Checked Then TXT_NPSHLow.Text = ToSTR(DefaultNPSHLow)

        ' Erase valid pump grid display and requery...
        Call ClearGrid(True, True)
        With BTN_Search
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub CMB_BasisPump_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BasisPump.SelectedIndexChanged
        Dim BasisPumpJctIndex As Integer
        Dim OutputString As String
        Dim OutputData(MaxJctIndex) As Double
        Dim ValidFlowIndex(1) As Integer
        Dim PumpSumData(1) As Double
        Dim PipeID As Integer
        Dim ConvertedOutput As Double
        Dim VB_Analysis_Units As System.String

        ' Operating values are reset first, so a selection that gives junction 0 leaves pressure
        ' at -1 and flow and density at 0.
        OperatingPressurePSID = -1
        OperatingFlowCFS = 0
        OperatingDensity = 0

		With CMB_BasisPump
            If .SelectedIndex >= 0 Then BasisPumpJctIndex = CMB_BasisPump.RENVEVIAListSelectedValue
		End With

		If BasisPumpJctIndex = 0 Then Exit Sub
		
        ' Find operating head of the selected pump...
        OutputString = "psid"
        Call GetJctOutputVars(OutputData, 6, OutputString, BasisPumpJctIndex, True, -1, False, 3, True)
        ' The junction output is negated to give the value that Search compares with each entry's
        ' pressure rise.
        OperatingPressurePSID = -OutputData(BasisPumpJctIndex)

        ' Find operating flow of the selected pump...
        OutputString = "ft3/sec"
        ValidFlowIndex(1) = BasisPumpJctIndex
        ' A one-item index list (slot 1) asks for the volume flow of only the basis junction.
        GetPumpSumOutputVars(1, ValidFlowIndex, PumpSumData, pumpsumOutputEnum.pumpsumVolumeFlow, OutputString, 1, False, True, -1, False)
        OperatingFlowCFS = PumpSumData(1)

        ' Find fluid density
        PipeID = System.Math.Abs(JctObj(BasisPumpJctIndex).PipeIndex(1))

        OutputString = "lbm/ft3"
        OperatingDensity = PipeObj(PipeID).OutputRhoStatic(2)

        ' Convert units to display unit
        VB_Analysis_Units = ParameterData.PreferredUnits(11)
        ConvertedOutput = ConvertPressure(OperatingPressurePSID, "psid", VB_Analysis_Units, -1)
        LBL_OperatingHead.Text = FormattedNumber(ConvertedOutput, ConvertedOutput, ConvertedOutput, ComponentData.OutputData.Digits) & " " & VB_Analysis_Units

        VB_Analysis_Units = ParameterData.PreferredUnits(4)
        ConvertedOutput = OperatingFlowCFS * Convert_From_CFS(VB_Analysis_Units)
        LBL_OperatingFlow.Text = FormattedNumber(ConvertedOutput, ConvertedOutput, ConvertedOutput, ComponentData.OutputData.Digits) & " " & VB_Analysis_Units

        VB_Analysis_Units = ParameterData.PreferredUnits(5)
        ' Mass flow is volume flow times density: 2 ft3/s × 0.075 lbm/ft3 = 0.15 lbm/s before
        ' conversion to the preferred unit.
        ConvertedOutput = OperatingFlowCFS * OperatingDensity * Convert_from_lbm_s(VB_Analysis_Units, -1, -1, -1)
        LBL_OperatingFlow.Text = LBL_OperatingFlow.Text & ", " & FormattedNumber(ConvertedOutput, ConvertedOutput, ConvertedOutput, ComponentData.OutputData.Digits) & " " & VB_Analysis_Units

        ' Erase valid pump grid display and requery...
        Call ClearGrid(True, True)
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                Call Me.ButtonFlash(True)
            End If
        End With
    End Sub
	
	''' <summary>
	''' Tag holds the previously chosen library value as text, with "-1" meaning none. Changing away
	''' from a valid library while entries are shown asks for confirmation; a yes answer or a first
	''' choice empties every list and the grid and records the new value in Tag.
	''' </summary>
	Private Sub CMB_InternetDatabase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_InternetDatabase.SelectedIndexChanged
		Dim Result As System.Windows.Forms.DialogResult
		Dim FlashPrompt As String
		
		If (EXE_Mode) Then On Error Resume Next
		
		With CMB_InternetDatabase
			If .RENVEVIAListSelectedValue < 0 Then
				.Tag = "-1"
				Exit Sub
			End If
			' Setting the selection back after a No answer raises this event again, but the value
			' then equals Tag, so it stops here.
			If .RENVEVIAListSelectedValue = CInteger(CStr(.Tag), False) Then Exit Sub
			
			If (CMB_InternetDatabase.RENVEVIAListSelectedValue <> CInteger(CStr(.Tag), False)) And (NumValidDBPumps > 0) And (CInteger(CStr(.Tag), False) >= 0) Then
                FlashPrompt = "All displayed pumps will from " & InternetDatabaseTextFromIndex(CInteger(CStr(.Tag), False)) & " be erased if you change libraries. Continue to change libraries?"
                Result = ShowMessage(FlashPrompt, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, Nothing)
                If Result = System.Windows.Forms.DialogResult.No Then
                    .SelectedIndex = CMB_InternetDatabase.RENVEVIAListGetIndex(CInteger(CStr(.Tag), False))
                    Exit Sub
                End If
			End If
		End With
			
		ClearAllFormPumps()
		
		' Set Grid to have no pumps
        Call ClearGrid(True, True)
		
		With CMB_InternetDatabase
			If .SelectedIndex >= 0 Then
                .Tag = ToSTR(CMB_InternetDatabase.RENVEVIAListSelectedValue)
            Else
                .Tag = "-1"
            End If
		End With
	End Sub
	
    ''' <summary>
    ''' Each activation moves focus to the grid when it can take focus.
    ''' </summary>
    Private Sub PumpSuggestForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        With GRD_Pumps
            If .Enabled And .Visible Then .Focus()
        End With
    End Sub

    Private Sub PumpSuggestForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' A form double-click outside EXE_Mode checks the hidden internet option, which makes
        ' Search skip filtering.
        If EXE_Mode = False Then
            Me.OPT_SourceDBType_Internet.Checked = True
        End If
    End Sub


End Class
