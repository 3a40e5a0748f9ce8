Imports System.IO

Partial Friend Class TransientOutputFile

#Region "----  Data Declarations  ----"

#End Region

#Region "----  Declarations: Gas Bubble Variables  ----"

#End Region

#Region " ------  Reading data not assigned to any object ------"

	''' <summary>
	''' Any GraphProfileEnum value not listed falls through and returns 0, the default for Single.
	''' The ByRef optionals are passed on unchanged, so values the callee sets on Time,
	''' localTimeStep or Units reach the caller.
	''' </summary>
	Friend Function GetAxialPointParameter(GraphParameter As GraphProfileEnum, ByVal FilePipeIndex As Integer, ByVal AxPoint As Long, Optional ByRef Time As Single = 0, Optional ByRef localTimeStep As Long = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True) As Single
		Select Case GraphParameter
			Case GraphProfileEnum.GraphProfileXDistance
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_X, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileCompressibilityFactor
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_Z, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileConductivity
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_KT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileConvectionCoefficientExternal
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_HCONV_EXT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileConvectionCoefficientInternal
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_HCONV_INT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileConvectionCoefficientOverall
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_U_TOT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileDensityStagnation
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_RHO_O, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileDensityStatic
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_RHO, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileEnthalpyStagnation
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_HO, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileEnthalpyStatic
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_H, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileFrictionFactor
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_FF, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileMachNumber
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_MACH, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileMassFlowrate
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_MDOT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfilePressureStagnation
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_PO, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfilePressureStatic
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_P, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileReynoldsNumber
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_RN, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileVelocitySonic
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_A, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileSpecificHeat
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_CP, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureStagnation
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_TO, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureStatic
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_T, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureSaturation
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_TSAT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureSuperheat
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_TSUPHEAT, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileVelocity
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_V, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileViscosity
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_MU, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileVolumetricFlowrate
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_Q, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureWall
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_TWALL, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
			Case GraphProfileEnum.GraphProfileTemperatureOuterSurf
				Return Me.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_T_OUT_SURF, FilePipeIndex, AxPoint, Time, localTimeStep, Units, ReturnInBaseUnits)
		End Select
	End Function

	'---------------------------------------------------------------
	' Function:	ValidOutputFileExists
	'
	' Purpose:	Determines if there is a legal output file
	'			by opening the file and reading the
	'			general information
	'
	' Returns:	boolean - true/false for whether a valid output
	'			file exists or not
	'
	' Calls:	File System calls to open and close the
	'			file
	'---------------------------------------------------------------
	Friend Function ValidOutputFileExists() As Boolean	' For the transient output file
		Dim bValidFile As Boolean
		' An already open file is reported as valid without being touched. Otherwise the file is
		' opened only to test it and is always closed again, so this call leaves it closed.
		If Me.FileIsOpen Then
			bValidFile = True
		Else
			bValidFile = False
			Dim dummyErasePrevious As Boolean = False
			Dim dummyAppNum As Integer = -1
			Dim dummyUseTransName As Boolean = False
			OpenFile(dummyErasePrevious, dummyAppNum, dummyUseTransName, False)
			If FileIsOpen Then bValidFile = True
			Dim dummyClearGobalVars As Boolean = False
			CloseFile(dummyClearGobalVars)
		End If
		Return bValidFile
	End Function 'ValidOutputFileExists

	Friend Function GetActualNumTimeSteps() As Integer
		Return Me.NumTimeSteps
	End Function

	Friend Sub DbgDumpActiveScenarioFileToText()
		Dim outfilename As String = ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath
		Dim dumpfilename As String = outfilename & ".OUTTEXTDUMP"
		Dim filesize As Long = My.Computer.FileSystem.GetFileInfo(outfilename).Length
		' CInt rounds to the nearest integer. One line is written per record.
		Dim nRecs As Integer = CInt(filesize / Me.RecordLength)
		' StreamWriter with a path overwrites any existing dump file.
		Dim streamOut As New System.IO.StreamWriter(dumpfilename)
		Using fileOpener As New FileStream(outfilename, FileMode.Open, FileAccess.Read, FileShare.Read)
			For j = 0 To nRecs - 1
				Dim nPtr As Integer = Me.RecordLength * j
				fileOpener.Seek(nPtr, SeekOrigin.Begin)
				Dim tmpArray(Me.RecordLength - 1) As Byte
				fileOpener.Read(tmpArray, 0, Me.RecordLength)
				Dim val As Single
				' Only the first 4 bytes of each record are decoded, so RecordLength must be at
				' least 4. The rest of the record is not written.
				val = BitConverter.ToSingle(tmpArray, 0)
				streamOut.WriteLine(val)
			Next
		End Using
		streamOut.Close()

	End Sub 'DbgDumpActiveScenarioFileToText

	Friend Function GetPAmbientVariation() As Integer
		GetPAmbientVariation = Me.PAmbientVariation
	End Function 'GetPAmbientVariation

	''' <summary>
	''' Returns standard or normal densities expressed in lb/ft3
	''' </summary>
	Friend Function GetStdOrNormalDensityForPipe(ByVal PipeIndexInFile As Integer, ByVal StdOrNormal As PipeOutputParameters, Optional ByRef Time As Single = 0, Optional ByRef localTimeStep As Integer = -1) As Single
		Try
			' The enum value is passed as the parameter index. Any exception yields -1, which a
			' caller must treat as no value rather than as a density.
			Return Me.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, PipeIndexInFile, CType(StdOrNormal, Integer), Time, localTimeStep, "None", True, 0L)
		Catch ex As Exception
			Return -1
		End Try
	End Function 'GetStdOrNormalDensityForPipe

#End Region

#Region "------  Gas Bubbles  ------"

	Private Sub BuildGasBubbleStartingTable()
		Try
			' The table is built once. If an exception is swallowed below, the flag stays False,
			' and the next call clears the partial lists and rebuilds from the start.
			If Me.GasBubbleTableDone Then Exit Sub
			Me.GasBubbleStartRecListByStep.Clear()
			Me.NumGasBubblesByStep.Clear()
			Me.GasBubbleIDsByStep.Clear()
			Me.NumGasSegsByStep.Clear()
			Me.GasBubTotalRecOffsetForStep.Clear()
			Me.OverallTotalGasBubbleRecs = 0

			' The gas bubble block of each step sits after that step's NumPointsPerTransWHStep
			' records. Starting one calculation step past StartingTransRecord, each pass adds
			' NumPointsPerTransWHStep, so the pointer lands on that step's first bubble block
			' record.
			Dim PtrToNextGasBubHeaderRec As Long = Me.StartingTransRecord + Me.NumPointsPerCalculationStep 'Points to the first Gas Bubble Record after the first dataset (Not the first header gas bubble record!!!)
			Dim nBubbles As Integer ' Number of gas bubbles in this step
			Dim iptr As Integer ' Counter for Num Values written out for this step
			Dim NumBubbles As Integer    ' Holder for number of Gas Bubbles for this step
			Dim GasBubbleParam As Single
			Dim g As Integer    ' Holder for number of Gas Bubble Segments
			' Step through all of the dataset steps
			For s As Integer = 1 To Me.NumDataSets
				'Define local storage for bubble ID
				Dim BubbleIDList As New List(Of Integer) ' ID is Bubble "Tag" and therefore the index into the Graph Bubble Length
				' Define local storage for beginning point for a time step
				Dim BubbleStartPointer As New List(Of Long)
				' Define local storage for number of segments
				Dim NumSegList As New List(Of Integer)
				'Save the Current Overall pointer
				' Index is the step, value is the pointer to the overall offset for the start of a given step, not counting the step's Number of Gas Bubbles value
				Me.GasBubTotalRecOffsetForStep.Add(Me.OverallTotalGasBubbleRecs)
				PtrToNextGasBubHeaderRec += Me.NumPointsPerTransWHStep      ' Move pointer to Number of Gas bubbles (which is the first record after the Trans WH step)
				' The first record of the block is checked against iptr below. It must equal the
				' number of records the block occupies, counting this record itself.
				ReadRecord(CType(PtrToNextGasBubHeaderRec, Long), NumBubbles)
				PtrToNextGasBubHeaderRec += 1
				iptr = 1
				Me.OverallTotalGasBubbleRecs += 1
				ReadRecord(PtrToNextGasBubHeaderRec, GasBubbleParam)
				PtrToNextGasBubHeaderRec += 1L
				iptr += 1
				Me.OverallTotalGasBubbleRecs += 1
				' The second record is the bubble count, stored as a Single and converted to
				' Integer.
				nBubbles = CType(GasBubbleParam, Integer)
				Me.NumGasBubblesByStep.Add(nBubbles)
				For b = 1 To nBubbles
					BubbleStartPointer.Add(PtrToNextGasBubHeaderRec)
					' Load the Tag
					ReadRecord(PtrToNextGasBubHeaderRec, GasBubbleParam)
					PtrToNextGasBubHeaderRec += 1     ' move pointer to the Num Segments record
					iptr += 1
					Me.OverallTotalGasBubbleRecs += 1
					BubbleIDList.Add(CType(GasBubbleParam, Integer))
					' Get the NumSegs record and save
					ReadRecord(PtrToNextGasBubHeaderRec, GasBubbleParam)
					iptr += 1
					Me.OverallTotalGasBubbleRecs += 1
					g = CType(GasBubbleParam, Integer)
					NumSegList.Add(g)
					' Move pointer to beginning of next bubble
					PtrToNextGasBubHeaderRec += (Me.NumGasBubParams * g) + 1   ' Move pointer to beginning of next bubble
					' iptr ends at 2 plus the records of all bubbles. For example, one bubble with
					' 3 params and 2 segments gives 2 + 8 = 10.
					iptr += (Me.NumGasBubParams * g)
					Me.OverallTotalGasBubbleRecs += (Me.NumGasBubParams * g)
				Next

				Me.GasBubbleStartRecListByStep.Add(BubbleStartPointer)
				Me.GasBubbleIDsByStep.Add(BubbleIDList)
				Me.NumGasSegsByStep.Add(NumSegList)
				If iptr <> NumBubbles Then
					Debug.Print("Gas Bubble Pointer Error: " & iptr.ToString & ", " & NumBubbles.ToString & ", " & s.ToString)
				End If

			Next
			Me.GasBubbleTableDone = True
		Catch ex As Exception

		End Try
	End Sub

	Friend Function GetNumGasBubblesForTimeStep(ByVal TimeStep As Integer) As Integer
		' Int floors the quotient, so TimeStep 13 with Frequency 5 gives index 2, as in
		' GetGasBubbleInfoForTimeStep. The index is not clamped, so a
		' step past the list throws.
		Return Me.NumGasBubblesByStep.Item(CType(Int(TimeStep / Me.Frequency), Integer))
	End Function

	Friend Sub GetGasBubbleInfoForTimeStep(ByVal TimeStep As Integer, ByVal BubbleNum As Integer, ByRef GBID As Integer, ByRef NumSegments As Integer, ByRef GasBubbleInfo As List(Of Single))
		' Assumes that the starting Record offset has already been taken care of!!!!!!!!
		' Bubble num is the index into the returned values for a given step.  ID is stored for the user's benefit but BubbleNum is the index
		' Overall Architecture:  The File begins with a data block.  Within this data block is the Number of gas Bubbles, and the Start Time Recs, and Frequency
		' For each time step supplied above (Start Time, Frequency), there are first a number of file Gas Bubble ID Records (along with Start/Stop Time Recs, all of which is stored in the List
		' object; this is then followed by all of the other Gas Bubble variable records for that Time Step, expressed as N values, where N is given by the total number of times
		' Gas bubble variables are called for, all of which is also stored in the List Object
		' So given a time step and a given Gas Bubble (as expressed by the BubbleNum argument),
		Try
			Dim ptrToRec As Long
			Dim gasbubParam As Single ' Storage for the Gas Bubble Parameters as they are read in
			' TimeStep is clamped to 0..NumTimeSteps, but BubbleNum is not checked.
			If TimeStep > Me.NumTimeSteps Then TimeStep = Me.NumTimeSteps
			If TimeStep < 0 Then TimeStep = 0
			' First get the index into the Time Step List

			Dim TimeInStepList As Integer = CType(Int(TimeStep / Me.Frequency), Integer)
			' BubbleNum is 1-based. If it is out of range, or a record read fails, the exception
			' is passed on to the caller.
			ptrToRec = Me.GasBubbleStartRecListByStep.Item(TimeInStepList).Item(BubbleNum - 1)
			GBID = GasBubbleIDsByStep.Item(TimeInStepList).Item(BubbleNum - 1)
			NumSegments = Me.NumGasSegsByStep.Item(TimeInStepList).Item(BubbleNum - 1)
			' Jump the stream pointer past the Num Segs record
			ptrToRec += 2L
			' Now Read in the N Gas Bubble Param Values and store in the GasBubbleInfo variable
			GasBubbleInfo.Clear()
			' The result holds NumSegments * NumGasBubParams values, grouped segment by segment,
			' with NumGasBubParams values per segment.
			For s As Integer = 1 To NumSegments
				For pnum = 1 To NumGasBubParams
					ReadRecord(ptrToRec, gasbubParam)
					ptrToRec += 1
					GasBubbleInfo.Add(gasbubParam)
				Next
			Next
		Catch ex As Exception
			Throw
		End Try
	End Sub

#End Region

#Region " ------  Transient Time History Objects ------"

	Private Structure JctInputStruct
		Friend JctTag As Integer
		Friend JctType As Integer
		Friend UpElev As Single
		Friend DownElev As Single
		Friend Rho As Single
		Friend SpecCond As Integer
		Friend IsExitType As Integer
		Friend JctSpecByteFlag As Integer
		Friend NumPipes As Integer
		Friend PipeTagList As String
		Friend JctSpecData As String
	End Structure

	Friend Enum JctInputDataEnum
		jctinputTag
		jctinputJctType
		jctinputUpElev
		jctinputDownElev
		jctinputRho
		jctinputSpecCond
		jctinputIsExitType
		jctinputSpecByteFlag
		jctinputNumPipes
		jctinputPipeList
	End Enum


	Friend Enum jctspecinputdataEnum
		jctspecdatainputGasAccumTankVol = 1
		jctspecdatainputGasAccumMaxGasVol
		jctspecdatainputGasAccumMinGasVol
		jctspecdatainputGasAccumType
		''' <summary>
		''' Values restart at 1 for each junction type, so members of different types share numbers.
		''' Each MaxParams equals the count for its type, for example 4 for the gas accumulator and
		''' 9 for the pump. A value means something only together with the junction type.
		''' </summary>
		jctspecdatainputGasAccumMaxParams = 4
		jctspecdatainputOrificeExitPress = 1
		jctspecdatainputOrificeMaxParams = 1
		jctspecdatainputPumpRatedSpeed = 1
		jctspecdatainputPumpSubPress
		jctspecdatainputPumpFlowType
		jctspecdatainputPumpAORUpper
		jctspecdatainputPumpAORLower
		jctspecdatainputPumpPORUpper
		jctspecdatainputPumpPORLower
		jctspecdatainputPumpType
		jctspecdatainputPumpTransType
		jctspecdatainputPumpMaxParams = 9
		jctspecdatainputReliefValveBackPress = 1
		jctspecdatainputReliefValveType
		jctspecdatainputReliefValveMaxParams = 2
		jctspecdatainputSprayExitPress = 1
		jctspecdatainputSprayMaxParams = 1
		jctspecdatainputSurgeTankElevChange = 1
		jctspecdatainputSurgeTankMaxParams = 1
		jctspecdatainputTankBottomElev = 1
		jctspecdatainputTankMaxParams = 1
		jctspecdatainputValveBackPress = 1
		jctspecdatainputValveMaxParams = 1
		jctspecdatainputWeirUpBottomElev = 1
		jctspecdatainputWeirDownBottomElev
		jctspecdatainputWeirMaxParams = 2
	End Enum

	Private Structure PipeInputStruct
		Friend PipeTag As Integer
		Friend Rho As Single
		Friend Area As Single
		Friend HtoP As Single
		Friend UpJctTag As Integer
		Friend DownJctTag As Integer
		Friend LenTotFeet As Single
		Friend NumLenSegs As Integer
		Friend BeginElevFeet As Single
		Friend EndElevFeet As Single
		Friend AP As Single
		Friend VP As Single
	End Structure

	''' <summary>
	''' This order differs from the field order of PipeInputStruct, for example for AP, VapPres and
	''' EndElevFeet, so fields cannot be mapped by position.
	''' </summary>
	Friend Enum PipeInputDataEnum
		pipeinputTag
		pipeinputRho
		pipeinputArea
		pipeinputHtoP
		pipeinputUpJctTag
		pipeinputDownJctTag
		pipeinputLenTotFeet
		pipeinputNumLenSegs
		pipeinputBeginElevFeet
		pipeinputAP
		pipeinputVapPres
		pipeinputEndElevFeet
		pipeinputSegLens
		pipeinputSegElevs
	End Enum

	Private Enum generalRecDefEnum
		''' <summary>
		''' Numbering starts at 1, so each value is a 1-based position in the general record. If a
		''' field is appended, generalRecDefMax must be moved to the new last member.
		''' </summary>
		generalRecDefFileVersion = 1
		generalRecDefAppNumber
		generalRecDefAppVersion
		generalRecDefDateCreated
		generalRecDefNumPipes
		generalRecDefNumStaticPipeParams
		generalRecDefNumPipeParams
		generalRecDefNumJcts
		generalRecDefNumStaticJctParams
		generalRecDefNumJctParams
		generalRecDefNumPumps
		generalRecDefNumPumpParams
		generalRecDefNumValves
		generalRecDefNumValveParams
		generalRecDefNumHexs
		generalRecDefNumHexParams
		generalRecDefNumTanks
		generalRecDefNumTankParams
		generalRecDefGSCVariables
		generalRecDefGSCGoals
		generalRecDefNumDataSets
		generalRecDefVarProps
		generalRecDefPAmbient
		generalRecDefXTS
		generalRecDefGSC
		generalRecDefSizing
		generalRecDefNumTimeSteps
		generalRecDefFrequency
		generalRecDefDeltaTime
		generalRecDefStartTime
		generalRecDefStopTime
		generalRecDefNumOptPipes
		generalRecDefNumOptPipeParams
		generalRecDefNumOptPumps
		generalRecDefNumOptPumpParams
		generalRecDefNumOptCVs
		generalRecDefNumOptCvParams
		generalRecDefNumOptGenJcts
		generalRecDefNumOptGenJctParams
		generalRecDefSLRRun
		generalRecDefNumSlurryParams
		generalRecDefFluidSource
		generalRecDefNumPureFluids
		generalRecDefNumFluidPipeParams
		generalRecDefNumFluidJctParams
		generalRecDefNumPipeCRParams
		generalRecDefNumJctCRParams
		generalRecDefNumPAmbientVariation
		generalRecDefNumPAmbientDensity
		generalRecDefNumPAmbientPairs
		generalRecDefCavitationModeled
		generalRecDefPartiallFullPipes
		generalRecDefTotalDARecords
		generalRecDefNumForceSets
		generalRecDefNumParamsPerForceSet
		generalRecDefNumAxPointParams
		generalRecDefPipeRadialTempMode
		generalRecDefNumPipeHTParams
		generalRecDefNumGasBubbleParams
		generalRecDefMax = generalRecDefNumGasBubbleParams
	End Enum

#End Region

End Class

Public Class RENVEVIAComboBoxCustomDraw
	Inherits RENVEVIAComboBox

	Private Mousedover As Boolean

	Public Sub New()
		' With UserPaint and Opaque, the background is not erased, so OnPaint has to cover the
		' whole client area itself.
		SetStyle(ControlStyles.UserPaint Or ControlStyles.Opaque, True)
	End Sub

	Protected Overrides Sub OnPaint(e As PaintEventArgs)
		Try

			' Open list with the mouse over it draws Hot. Open list otherwise draws Pressed.
			' Closed with the mouse over it draws Hot. Otherwise it draws Normal.
			If Me.DroppedDown Then
				If Mousedover Then
					' The button rectangle extends 1 pixel past each client edge, which pushes its
					' border outside the visible area. The drop-down arrow takes the rightmost 18
					' pixels.
					System.Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, New Rectangle(ClientRectangle.X - 1, ClientRectangle.Y - 1, ClientRectangle.Width + 2, ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Hot)
					System.Windows.Forms.ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(ClientRectangle.Width - 18, ClientRectangle.Y, 18, ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Hot)
				Else
					System.Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, New Rectangle(ClientRectangle.X - 1, ClientRectangle.Y - 1, ClientRectangle.Width + 2, ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Pressed)
					System.Windows.Forms.ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(ClientRectangle.Width - 18, ClientRectangle.Y, 18, ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Pressed)
				End If
			Else
				If Mousedover Then
					System.Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, New Rectangle(ClientRectangle.X - 1, ClientRectangle.Y - 1, ClientRectangle.Width + 2, ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Hot)
					System.Windows.Forms.ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(ClientRectangle.Width - 18, ClientRectangle.Y, 18, ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Hot)
				Else
					System.Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, New Rectangle(ClientRectangle.X - 1, ClientRectangle.Y - 1, ClientRectangle.Width + 2, ClientRectangle.Height + 2), System.Windows.Forms.VisualStyles.PushButtonState.Normal)
					System.Windows.Forms.ComboBoxRenderer.DrawDropDownButton(e.Graphics, New Rectangle(ClientRectangle.Width - 18, ClientRectangle.Y, 18, ClientRectangle.Height), System.Windows.Forms.VisualStyles.ComboBoxState.Normal)
				End If
			End If
		Catch ex As Exception

		End Try
		' The base paint runs after the custom drawing, and also after a swallowed drawing
		' exception, so Paint handlers still draw on top.
		MyBase.OnPaint(e)
	End Sub

	Protected Overrides Sub OnMouseHover(e As EventArgs)
		Mousedover = True
		' Invalidate forces a repaint so the new hover state is shown.
		Me.Invalidate()
		MyBase.OnMouseHover(e)
	End Sub

	Protected Overrides Sub OnMouseEnter(e As EventArgs)
		Mousedover = True
		Me.Invalidate()
		MyBase.OnMouseEnter(e)
	End Sub

	Protected Overrides Sub OnMouseLeave(e As EventArgs)
		Mousedover = False
		Me.Invalidate()
		MyBase.OnMouseLeave(e)
	End Sub

	Protected Overrides Sub OnDropDown(e As EventArgs)

		' Clearing hover makes the open list draw Pressed instead of Hot.
		Mousedover = False
		Me.Invalidate()
		MyBase.OnDropDown(e)
	End Sub

	Protected Overrides Sub OnSelectionChangeCommitted(e As EventArgs)
		' Clearing hover after a choice makes the closed control draw Normal until the mouse
		' enters again.
		Mousedover = False
		Me.Invalidate()
		MyBase.OnSelectionChangeCommitted(e)
	End Sub

End Class
