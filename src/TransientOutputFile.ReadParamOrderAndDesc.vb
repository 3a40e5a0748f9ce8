' Reads the parameter-layout and transient descriptor sections of an output file and turns them
' into lookup tables and record offsets held in class fields. Each value is read either as the
' next text line (ASCIIFile) or as a Single at a computed record number (binary), and StartRecord
' tracks that record number in both modes so the two stay in step. ReadOutputParamOrder maps each
' parameter slot to its position inside an object's record group, then derives
' NumPointsPerCalculationStep and StartingSumTagRecord. ReadTransWHDesc starts at
' StartingTransWHDescRecord and builds per-pipe and per-junction start offsets inside one
' transient step, plus per-pipe summary offsets and StartingStaticRecord. Text-mode reads are
' sequential, so the file must already be positioned at each section's first line when these
' routines run.
Option Strict Off
Option Explicit On

Partial Friend Class TransientOutputFile

	'Global variables for locating all of the parameters in each transient output file

	'ORV<>0 Only

	'Records the order of the various parameters and other critical information about the parameters
	'structure of OUT files
	Private Sub ReadOutputParamOrder()

        ' Binary records are read as a Single and then converted to an integer or long; the text
        ' path reads a string instead.
        Dim CharData As Single

        'No longer reading header parameters since they were handled for .OPT Conversion only.

        If EXE_Mode = True Then On Error Resume Next 'Prepare error handler for normal execution

        'Read the order of the pipe parameters
		'------------------------------------------------------------------
		'Pipes
		'------------------------------------------------------------------
		ReDim PipeParamRecOrder(198)
		ReDim PipeParamRecOrderStatic(198)
        Dim NumRecords, ParamCount As Integer
        ' The binary record number of item RecNum in a block is StartRecord + RecNum, so the first
        ' pipe-order record sits just after the general header lines.
        Dim StartRecord As Long = NumGeneralHeaderLines
        ParamCount = 0
		' Each record holds a slot number, and the array is filled in inverse: slot maps to record
		' position. Example: if the third record reads 7, PipeParamRecOrder(7) becomes 3.
		For RecNum = 1 To NumParamsPerPipe

			' Only the binary branch uses StartRecord, but it is advanced after every block in
			' both modes so that later sums stay consistent.
			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			' Slot numbers outside 1 to the array's upper bound are neither stored nor counted, so
			' ParamCount counts only the usable entries.
			If NumRecords > 0 And NumRecords <= UBound(PipeParamRecOrder) Then
                ParamCount = ParamCount + 1
                PipeParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' Moves StartRecord past the block so the next block's first record is StartRecord + 1.
		StartRecord = StartRecord + NumParamsPerPipe
		' A mismatch only logs; reading continues with whatever slots were valid.
		If ParamCount <> NumParamsPerPipe Then WriteLog()

		' The static pipe block follows directly after the pipe block and uses its own count and
		' its own 0-to-198 array.
		ParamCount = 0
		For RecNum = 1 To NumParamsPerPipeStatic

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(PipeParamRecOrderStatic) Then
                ParamCount = ParamCount + 1
                PipeParamRecOrderStatic(NumRecords) = RecNum
            End If
		Next RecNum
		StartRecord = StartRecord + NumParamsPerPipeStatic
		If ParamCount <> NumParamsPerPipeStatic Then WriteLog()

		'------------------------------------------------------------------
		'Junctions
		'------------------------------------------------------------------
		ReDim JctParamRecOrder(70)
		' Junction arrays have upper bound 70; the two junction blocks are read with the same
		' inverse-mapping rule as the pipe blocks.
		ReDim JctParamRecOrderStatic(70)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerJct

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(JctParamRecOrder) Then
                ParamCount = ParamCount + 1
                JctParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the static junction block.
		StartRecord = StartRecord + NumParamsPerJct
		If ParamCount <> NumParamsPerJct Then WriteLog()

		ParamCount = 0
		For RecNum = 1 To NumParamsPerJctStatic

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(JctParamRecOrderStatic) Then
                ParamCount = ParamCount + 1
                JctParamRecOrderStatic(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the pump block.
		StartRecord = StartRecord + NumParamsPerJctStatic
		If ParamCount <> NumParamsPerJctStatic Then WriteLog()

		'------------------------------------------------------------------
		'Pumps
		'------------------------------------------------------------------
		ReDim PumpParamRecOrder(55)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerPump

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(PumpParamRecOrder) Then
                ParamCount = ParamCount + 1
                PumpParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the valve block.
		StartRecord = StartRecord + NumParamsPerPump
		If ParamCount <> NumParamsPerPump Then WriteLog()

		'------------------------------------------------------------------
		'Valves
		'------------------------------------------------------------------
		ReDim ValveParamRecOrder(31)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerValve

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(ValveParamRecOrder) Then
                ParamCount = ParamCount + 1
                ValveParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the Hex block.
		StartRecord = StartRecord + NumParamsPerValve
		If ParamCount <> NumParamsPerValve Then WriteLog()

		'------------------------------------------------------------------
		'Hexs
		'------------------------------------------------------------------
		ReDim HexParamRecOrder(25)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerHex

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(HexParamRecOrder) Then
                ParamCount = ParamCount + 1
                HexParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the tank block.
		StartRecord = StartRecord + NumParamsPerHex
		If ParamCount <> NumParamsPerHex Then WriteLog()

		'------------------------------------------------------------------
		'Tanks
		'------------------------------------------------------------------
		ReDim TankParamRecOrder(16)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerTank

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			' The literal 16 equals the upper bound given to TankParamRecOrder above, so the two
			' must change together.
			If NumRecords > 0 And NumRecords <= 16 Then
                ParamCount = ParamCount + 1
                TankParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the pipe HT block.
		StartRecord = StartRecord + NumParamsPerTank
		If ParamCount <> NumParamsPerTank Then WriteLog()

		'------------------------------------------------------------------
		'Pipe HT
		'------------------------------------------------------------------
		ReDim PipeHTParamRecOrder(30)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerPipeHT

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(PipeHTParamRecOrder) Then
                ParamCount = ParamCount + 1
                PipeHTParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the OPT pipe block.
		StartRecord = StartRecord + NumParamsPerPipeHT
		If ParamCount <> NumParamsPerPipeHT Then WriteLog()

		'------------------------------------------------------------------
		'Optimization and Parameter Estimation
		'------------------------------------------------------------------

		'OPT pipes
		ReDim OptPipeParamRecOrder(19)
		' OPT pipe slots are limited to 1 through 19 by the ReDim above.
		ParamCount = 0
		For RecNum = 1 To NumParamsPerOptPipe

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(OptPipeParamRecOrder) Then
                ParamCount = ParamCount + 1
                OptPipeParamRecOrder(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the OPT pump, OPT CV, OPT general junction and slurry
		' records.
		StartRecord = StartRecord + NumParamsPerOptPipe
		If ParamCount <> NumParamsPerOptPipe Then WriteLog()

		'OPT pumps, OPT CVs, OPT general junctions and slurry are not kept here, so pass over them
		If ASCIIFile Then
			' In text mode these lines must be consumed so the next LineInput lands on the correct
			' line; binary mode only needs StartRecord moved.
			For RecNum = 1 To NumParamsPerOptPump + NumParamsPerOptCV + NumParamsPerOptGenJct + NumParamsPerSlurry
				LineInput(OutFileNum)
			Next RecNum
		End If
		' Skipping is done by arithmetic alone, since binary reads address records directly.
		StartRecord = StartRecord + NumParamsPerOptPump + NumParamsPerOptCV + NumParamsPerOptGenJct + NumParamsPerSlurry

		' The fluid ID and fluid parameter records are read only when the file holds pure fluids;
		' with zero fluids none of these arrays are rebuilt.
		If NumPureFluidsInFile > 0 Then
			' PureFluidIDSplitCount records how many records each fluid ID uses: one when
			' FileFluidSource is 2, three when it is 6.
			If FileFluidSource = 2 Then
                PureFluidIDSplitCount = 1
                ReDim PureFluidID(NumPureFluidsInFile)
                ' Here each fluid ID occupies a single record and is converted to a long.
                For RecNum = 1 To NumPureFluidsInFile
                    Select Case ASCIIFile
                        Case True
                            Dim DataStr As String
                            DataStr = LineInput(OutFileNum)
                            PureFluidID(RecNum) = CommonNumbers.CLong(DataStr)
                        Case False
                            FileGet(OutFileNum, CharData, StartRecord + RecNum)
                            PureFluidID(RecNum) = CommonNumbers.CLong(CharData)
                    End Select
                Next
                ' With a split count of 1 this advances by exactly NumPureFluidsInFile records.
                StartRecord = StartRecord + NumPureFluidsInFile * PureFluidIDSplitCount
			ElseIf FileFluidSource = 6 Then
                PureFluidIDSplitCount = 3
                ReDim PureFluidID(NumPureFluidsInFile)
                For RecNum = 1 To NumPureFluidsInFile
                    Select Case ASCIIFile
                        Case True
                            ' The three text lines for one fluid are read in order and combined by
                            ' MakeFluidIRFromStrings.
                            Dim Field1Str As String = LineInput(OutFileNum)
                            Dim Field2Str As String = LineInput(OutFileNum)
                            Dim Field3Str As String = LineInput(OutFileNum)
                            PureFluidID(RecNum) = MakeFluidIRFromStrings(Field1Str, Field2Str, Field3Str)
                        Case False
                            ' Binary record of field k for fluid RecNum is StartRecord + (RecNum -
                            ' 1) * 3 + k. Example: fluid 2, field 1 gives StartRecord + 4.
                            FileGet(OutFileNum, CharData, StartRecord + (RecNum - 1) * PureFluidIDSplitCount + 1)
                            ' The Single read from the file is turned into text so both modes pass
                            ' strings to MakeFluidIRFromStrings.
                            Dim Field1Str As String = CharData.ToString
                            FileGet(OutFileNum, CharData, StartRecord + (RecNum - 1) * PureFluidIDSplitCount + 2)
                            Dim Field2Str As String = CharData.ToString
                            FileGet(OutFileNum, CharData, StartRecord + (RecNum - 1) * PureFluidIDSplitCount + 3)
                            Dim Field3Str As String = CharData.ToString
                            PureFluidID(RecNum) = MakeFluidIRFromStrings(Field1Str, Field2Str, Field3Str)
                    End Select
                Next
                ' Three records per fluid: two fluids advance StartRecord by 6.
                StartRecord = StartRecord + NumPureFluidsInFile * PureFluidIDSplitCount
            End If
			' Unlike the RecOrder arrays, FluidPipeParamID stores IDs in file order, with no range
			' check and no count.
			ReDim FluidPipeParamID(NumFluidPramsPerPipe)

			For RecNum = 1 To NumFluidPramsPerPipe
                Select Case ASCIIFile
                    Case True
                        Dim DataStr As String
                        DataStr = LineInput(OutFileNum)
                        FluidPipeParamID(RecNum) = CommonNumbers.CInteger(DataStr)
                    Case False
                        FileGet(OutFileNum, CharData, StartRecord + RecNum)
                        FluidPipeParamID(RecNum) = CommonNumbers.CInteger(CharData)
                End Select
            Next
			StartRecord = StartRecord + NumFluidPramsPerPipe

			' Junction fluid parameter IDs follow the pipe ones and are stored in file order in
			' the same way.
			ReDim FluidJctParamID(NumFluidPramsPerJct)

			For RecNum = 1 To NumFluidPramsPerJct
                Select Case ASCIIFile
                    Case True
                        Dim DataStr As String
                        DataStr = LineInput(OutFileNum)
                        FluidJctParamID(RecNum) = CommonNumbers.CInteger(DataStr)
                    Case False
                        FileGet(OutFileNum, CharData, StartRecord + RecNum)
                        FluidJctParamID(RecNum) = CommonNumbers.CInteger(CharData)
                End Select
            Next
			StartRecord = StartRecord + NumFluidPramsPerJct
        End If

		'------------------------------------------------------------------
		'Cost Report
		'------------------------------------------------------------------
		'Cost Pipes
		ReDim PipeParamRecOrderCostReport(14)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerPipeCostReport

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(PipeParamRecOrderCostReport) Then
                ParamCount = ParamCount + 1
                PipeParamRecOrderCostReport(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points just before the cost junction block.
		StartRecord = StartRecord + NumParamsPerPipeCostReport
		If ParamCount <> NumParamsPerPipeCostReport Then WriteLog()

		'Cost Junctions
		ReDim JctParamRecOrderCostReport(14)

		ParamCount = 0
		For RecNum = 1 To NumParamsPerJctCostReport

			Select Case ASCIIFile
				Case True
					Dim DataStr As String
					DataStr = LineInput(OutFileNum)
					NumRecords = CommonNumbers.CInteger(DataStr)
				Case False
					FileGet(OutFileNum, CharData, StartRecord + RecNum)
					NumRecords = CommonNumbers.CInteger(CharData)
			End Select

			If NumRecords > 0 And NumRecords <= UBound(JctParamRecOrderCostReport) Then
                ParamCount = ParamCount + 1
                JctParamRecOrderCostReport(NumRecords) = RecNum
            End If
		Next RecNum
		' StartRecord now points at the last record of this section.
		StartRecord = StartRecord + NumParamsPerJctCostReport
		If ParamCount <> NumParamsPerJctCostReport Then WriteLog()

		'------------------------------------------------------------------
		'Now that we know how many variables there are, we can compute the number of records
		'per time step
		NumPointsPerCalculationStep = NumPipesInFile * NumParamsPerPipe _
		+ NumJctsInFile * NumParamsPerJct _
		+ NumPumpsInFile * NumParamsPerPump _
		+ NumValvesInFile * NumParamsPerValve _
		+ NumHexsInFile * NumParamsPerHex _
		+ NumTanksInFile * NumParamsPerTank _
		+ NumPipesInFile * NumParamsPerPipeHT _
		+ NumGSCVariables _
		+ NumGSCGoals _
		+ NumOptPipesInFile * NumParamsPerOptPipe _
		+ NumOptPumpsInFile * NumParamsPerOptPump _
		+ NumOptCVsInFile * NumParamsPerOptCV _
		+ NumOptGenJctsInFile * NumParamsPerOptGenJct _
		+ NumPipesInFile * NumParamsPerSlurry _
		+ NumPipesInFile * NumPureFluidsInFile * NumFluidPramsPerPipe _
		+ NumJctsInFile * NumPureFluidsInFile * NumFluidPramsPerJct
		' Sums the block lengths of this section, using NumPureFluidsInFile *
		' PureFluidIDSplitCount for the fluid IDs, plus 1, giving the record number just past the
		' section.
		StartingSumTagRecord = NumGeneralHeaderLines _
		+ NumParamsPerPipe _
		+ NumParamsPerPipeStatic _
		+ NumParamsPerJct _
		+ NumParamsPerJctStatic _
		+ NumParamsPerPump _
		+ NumParamsPerValve _
		+ NumParamsPerHex _
		+ NumParamsPerTank _
		+ NumParamsPerPipeHT _
		+ NumParamsPerOptPipe _
        + NumParamsPerOptPump _
        + NumParamsPerOptCV _
        + NumParamsPerOptGenJct _
        + NumParamsPerSlurry _
        + NumPureFluidsInFile * PureFluidIDSplitCount _
        + NumFluidPramsPerPipe _
        + NumFluidPramsPerJct _
        + NumParamsPerPipeCostReport _
		+ NumParamsPerJctCostReport _
		+ 1
	End Sub
	''' <summary>
	''' Reads per-pipe and per-junction transient descriptions starting at
	''' StartingTransWHDescRecord. It fills start offsets within one transient step and summary
	''' offsets, and sets NumPointsPerTransWHStep, ForcePartOffset, TotalPipeWHSumRecords and
	''' StartingStaticRecord.
	''' </summary>
	Private Sub ReadTransWHDesc()

		If EXE_Mode = True Then On Error Resume Next 'Prepare error handler for normal execution
		Dim J As Integer

		Dim I As Integer, JJ As Integer

		Dim StartRecord As Long 'Starting WH output record number for pipe

		Dim NewStartRecord As Long 'Starting record number for next pipe
		Dim NumRecs As Long 'Number of records for the pipe
		Dim DataArray As Single
		Dim CharData As String
		Dim TotalNumRecs As Long
		' All running totals start at zero so the offsets are relative to the start of one
		' transient step.
		NumPointsPerTransWHStep = 0
		TotalNumRecs = 0
		NewStartRecord = 0
		ReDim PipeStartRec(NumPipesInFile)
		ReDim JctStartRec(NumJctsInFile)
		ReDim PipeWHSumStartRec(NumPipesInFile)

        ReDim PipeNumComputeSec(NumPipesInFile)
        ReDim PipeTransWHOutType(NumPipesInFile)
        ReDim PipeNumOutputSections(NumPipesInFile)
        ' Each pipe has exactly five section-number entries, indexed 1 to 5.
        ReDim PipeSecNums(NumPipesInFile, 5)
        ReDim PipeNumRadialTemps(NumPipesInFile)
		ReDim JctNumTransWHParams(NumJctsInFile)

		'Set which parameters will be written into transient output files
		Dim PipeParamNumVals As Long

		' The write flags set here also drive NumWHSummaryRecPerPipe below. Without a cavitation
		' model each output section stores 2 values; with one it stores 4, or 5 from file version
		' 15.
		If CavitationModelUsed = GlobalDeclarations.cavitationModelEnum.cavitationModelNone Then
			WritePressure = True
			WriteFlowUp = True
			WriteFlowDown = False
			WriteVaporVolume = False
			PipeParamNumVals = 2
			WriteReynoldNumUp = True
			WriteReynoldNumDown = False
        Else
            WritePressure = True
            WriteFlowUp = True
            WriteFlowDown = True
            WriteVaporVolume = True
            If FileVersion >= 15 Then
                PipeParamNumVals = 5
            Else
                PipeParamNumVals = 4
            End If

            WriteReynoldNumUp = True
			WriteReynoldNumDown = True
		End If

		' SSLFlag = 2 adds 3 values per output section on top of the count above.
		If SSLFlag = 2 Then PipeParamNumVals = PipeParamNumVals + 3 'Always write output summary for SSL Data

		' One less than the section start, because binary offsets below begin at + 1.
		StartRecord = StartingTransWHDescRecord - 1

		' From version 14 each pipe has three info fields (the third is the radial temperature
		' count) instead of two. Example: version 14, pipe 3 reads records StartRecord + 7, 8 and
		' 9.
		Dim NumberOfPipeInfoFields As Integer
		If FileVersion >= 14 Then 'Updated for Version 14
			NumberOfPipeInfoFields = 3
		Else
			NumberOfPipeInfoFields = 2
		End If
		For I = 1 To NumPipesInFile
			Select Case ASCIIFile
				Case True
					CharData = LineInput(OutFileNum)
					PipeNumComputeSec(I) = CommonNumbers.CInteger(CharData)
					CharData = LineInput(OutFileNum)
					PipeTransWHOutType(I) = CommonNumbers.CInteger(CharData) 'Must be 0 or 1 or 2 (2 is a new mode)
					' Before version 14 no radial count is read, so PipeNumRadialTemps(I) stays 0
					' from the ReDim.
					If FileVersion >= 14 Then
						CharData = LineInput(OutFileNum)
						PipeNumRadialTemps(I) = CommonNumbers.CInteger(CharData)
					End If
				Case False
					FileGet(OutFileNum, DataArray, StartRecord + (I - 1) * NumberOfPipeInfoFields + 1)
					PipeNumComputeSec(I) = CommonNumbers.CInteger(DataArray)
					FileGet(OutFileNum, DataArray, StartRecord + (I - 1) * NumberOfPipeInfoFields + 2)
					PipeTransWHOutType(I) = CommonNumbers.CInteger(DataArray) 'Must be 0 or 1 or 2 (2 is a new mode)
					If FileVersion >= 14 Then
						FileGet(OutFileNum, DataArray, StartRecord + (I - 1) * NumberOfPipeInfoFields + 3)
						PipeNumRadialTemps(I) = CommonNumbers.CInteger(DataArray)
					End If
			End Select
		Next I
		' Moves past every pipe's info fields, using the same field count as the binary offsets.
		StartRecord = StartRecord + NumPipesInFile * NumberOfPipeInfoFields

		For I = 1 To NumPipesInFile
			Select Case ASCIIFile
				Case True
					CharData = LineInput(OutFileNum)
					PipeNumOutputSections(I) = CommonNumbers.CInteger(CharData)
				Case False
					FileGet(OutFileNum, DataArray, StartRecord + I)
					PipeNumOutputSections(I) = CommonNumbers.CInteger(DataArray)
			End Select
			' A pipe's start offset is the running total before its own records are added, so
			' pipes sit back to back in file order.
			PipeStartRec(I) = TotalNumRecs
			' Each output section holds PipeParamNumVals values plus one per radial temperature.
			' Example: 4 sections, 2 values, no radial temps gives 8, or 9 when
			' PipeOutputSupportsPartiallyFull adds one record.
			NumRecs = PipeNumOutputSections(I) * PipeParamNumVals _
			 + PipeNumOutputSections(I) * PipeNumRadialTemps(I)
			If PipeOutputSupportsPartiallyFull Then NumRecs = NumRecs + 1
			TotalNumRecs = TotalNumRecs + NumRecs
			NumPointsPerTransWHStep = NumPointsPerTransWHStep + NumRecs
		Next
		' One section-count record per pipe has been passed.
		StartRecord = StartRecord + NumPipesInFile

		'Read the pipe section numbers
		For I = 1 To NumPipesInFile
			' Five entries are read per pipe whatever its section count; binary record is
			' StartRecord + 5 * (I - 1) + JJ.
			For JJ = 1 To 5
				Select Case ASCIIFile
					Case True
						CharData = LineInput(OutFileNum)
						PipeSecNums(I, JJ) = CommonNumbers.CInteger(CharData)
					Case False
						FileGet(OutFileNum, DataArray, StartRecord + 5 * (I - 1) + JJ)
						PipeSecNums(I, JJ) = CommonNumbers.CInteger(DataArray)
				End Select


			Next JJ
		Next I
		' Advances past the five section-number records of every pipe.
		StartRecord = StartRecord + NumPipesInFile * 5

		' Junction values follow all pipe values within a step, so JctStartRec continues from the
		' pipe total.
		For J = 1 To NumJctsInFile
			Select Case ASCIIFile
				Case True
					CharData = LineInput(OutFileNum)
					JctNumTransWHParams(J) = CommonNumbers.CInteger(CharData)
				Case False
					FileGet(OutFileNum, DataArray, StartRecord + J)
					JctNumTransWHParams(J) = CommonNumbers.CInteger(DataArray)
			End Select
			NumRecs = JctNumTransWHParams(J)
			JctStartRec(J) = TotalNumRecs
			TotalNumRecs = TotalNumRecs + NumRecs
			NumPointsPerTransWHStep = NumPointsPerTransWHStep + NumRecs
		Next J
		StartRecord = StartRecord + NumJctsInFile

		' Force values begin right after all pipe and junction values; from version 10 each force
		' set adds 3 values per step.
		ForcePartOffset = NumPointsPerTransWHStep
		If FileVersion >= 10 Then
			NumPointsPerTransWHStep = NumPointsPerTransWHStep + NumForceSets * 3
		End If

		'Set up the output pipe summary record data
		NumWHSummaryRecPerPipe = 0
		If WritePressure Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4 * 2
		If WriteFlowUp Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
		If WriteFlowDown Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
		If WriteVaporVolume Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 2
		If FileVersion >= 8 Then
			If WriteReynoldNumUp Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
			If WriteReynoldNumDown Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
		End If
		If SSLFlag = 2 Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4 * 2
		NewStartRecord = 0
		' Each pipe owns (computing sections + 1) summary groups. Example: 10 computing sections
		' at 16 records per group take 176 records, so the next pipe starts 176 later.
		For I = 1 To NumPipesInFile
			PipeWHSumStartRec(I) = NewStartRecord
			NewStartRecord = NewStartRecord + (PipeNumComputeSec(I) + 1) * NumWHSummaryRecPerPipe
		Next
		TotalPipeWHSumRecords = NewStartRecord

		' Per pipe this counts its info fields, one section-count record and five section numbers,
		' then one record per junction. Example: version 14, 2 pipes and 3 junctions give
		' StartingTransWHDescRecord + 21.
		StartingStaticRecord = StartingTransWHDescRecord + NumPipesInFile * (NumberOfPipeInfoFields + 1 + 5) + NumJctsInFile

	End Sub
	Private Sub ReadXStreamDesc()

	End Sub

End Class
