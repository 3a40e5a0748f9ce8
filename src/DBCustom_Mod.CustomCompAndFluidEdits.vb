Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Numerics

Imports EGIS.ShapeFileLib
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Math

Partial Module DBCustom_Mod
	
	'    -------------------------------------------------------------
	'    PROCEDURE: ChngCstmCompName
	'    DESCRIPTION:
	'       Change the name of a custom component data.
	'       Database file is accessed directly (without changing
	'       anything in memory)
	'    -------------------------------------------------------------
	Friend Sub ChngCstmCompName(ByVal DBIndex As Integer, ByVal OldComponentName As String _
		, ByVal NewComponentName As String, ByVal JctType As Integer, ByRef ErrorCode As Integer)
		
		Dim TempDBFilename As String
		Dim Fileinput, Fileoutput As Integer
		Dim Temp As String
		Dim STRINGDATUM As String
		Dim sep As sepTypeEnum
		Dim Num As Integer
		Dim Dummy As Integer
		Dim TempCustomIndex As Integer
		Dim i As Integer
		
		sep = sepTypeEnum.SepTypeComma
		
		TempDBFilename = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		Fileoutput = FreeFile
		FileOpen(Fileoutput, TempDBFilename, OpenMode.Output)
		
		Fileinput = FreeFile
		FileOpen(Fileinput, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		'Start reading database file until finish reading
		'custom components
		Temp = ""
		' Option Compare Text makes this header match case-insensitive.
		Do Until (Temp = AllJctTypeObj.GetCustomHeader(JctType)) Or EOF(Fileinput)
			Temp = LineInput(Fileinput)
			Temp = Temp.Trim
			PrintLine(Fileoutput, Temp)
		Loop 
		If EOF(Fileinput) Then
			GoTo DoneReading
		End If 
		
		Call ReadNumberOfItems(Fileinput, "Number", Num, ErrorCode, False)
		If ErrorCode Then
			GoTo DoneReading
		End If 

        PrintLine(Fileoutput, "Number= " & ToSTR(Num))
		For i = 1 To Num
			Temp = LineInput(Fileinput)
			TempCustomIndex = 1
			' The name is the first comma-separated field; TempCustomIndex is its start position.
			Call GetStringData(Temp, TempCustomIndex, sep, STRINGDATUM, Dummy, True)
			If STRINGDATUM = OldComponentName Then
                ' Keeps the rest of the row from the comma after the name field on, so everything
                ' after the name is kept as it was.
                Temp = Temp.Trim
                Dummy = Temp.IndexOf(",", If(Temp.StartsWith(""""), Max(Temp.IndexOf("""", 1), 0), 0))
                If Dummy < 0 Then Dummy = Temp.Length
                PrintLine(Fileoutput, NewComponentName & Temp.Substring(Dummy))
			Else
                PrintLine(Fileoutput, Temp.Trim)
			End If 
		Next i
		
		'Finish reading database
		Do Until EOF(Fileinput)
			Temp = LineInput(Fileinput)
            PrintLine(Fileoutput, Temp.Trim)
		Loop 
		
		FileClose(Fileoutput)
		FileClose(Fileinput)
		
		' The original file is overwritten only after both files are closed. On any early exit it
		' is left as it was.
		FileCopy(TempDBFilename, DatabaseObj(DBIndex).FileName)
		Kill(TempDBFilename)
		
		'If it was found in the custom list make that change
		'as well!
		TempCustomIndex = GetCustomCompIndex(OldComponentName)
		' The in-memory entry is renamed only when it is found.
		If TempCustomIndex > 0 Then
			CustomJctObj(TempCustomIndex).CustomName = NewComponentName
		End If 
		
		ErrorCode = 0
		Exit Sub
		
DoneReading: 
		FileClose(Fileoutput)
		FileClose(Fileinput)
		' Stop breaks into the debugger when not in EXE mode.
		If Not EXE_Mode Then Stop
		ErrorCode = -1
		
	End Sub
	
	'    -------------------------------------------------------------
	'    PROCEDURE: CopyDBSect
	'    DESCRIPTION:
	'       'Copies DB Section from one file to another. Flag tells whether
	'       source section is to be added(0), subtracted(1), or kept(2).
	'    LAST MOD: 12/21/05
	'    -------------------------------------------------------------
	Friend Sub CopyDBSect(ByVal SourceFile As String, ByVal TargetFile As String, ByRef Section As Integer, ByVal Flag As Integer)
		
		Dim Fileinput, Fileinput2, Fileoutput As Integer
		Dim Temp, TempTag As String
		Dim TempFileName As String
		Dim HasHeader As Boolean
		Dim Values As Integer
		Dim SectionName As String
		Dim TempInt As Integer
		Dim ValStart, ValFin As Integer
		Dim ValLoop As Integer
		Dim ip As Integer

        'Get tag name
        SectionName = DatabaseObj(1).GetDBSectionHeader(Section, False)
		
		'Comparing databases
		If Section <= 3 Then
			ValStart = 1
			' Only the custom section is repeated for each joint type from 1 to 29, each with its
			' own header.
			If Section = 2 Then
				ValFin = 29
			Else
				ValFin = 1
			End If 
			For valloop = ValStart To ValFin
				'Only do it for current or customized joint types
				If Not IsJctTypeValidForApp(valloop) Then GoTo SkipOneDBJctType
				
				'If custom section is done, find the header corresponding to this
				'joint type
				If Section = 2 Then
					SectionName = AllJctTypeObj.GetCustomHeader(valloop)
				End If 
				
				'If some weird error occurred preventing the creation of AllJctTypeObj
				'by blank header name
				If SectionName.Length = 0 Then
					GoTo CloseDBFiles
				End If 
				
				'Get a temporary file
				TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeLocalDBConnect)
				
				If Flag = 0 Then
					Fileinput = FreeFile
					FileOpen(Fileinput, SourceFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
				End If 
				
				Fileinput2 = FreeFile
				FileOpen(Fileinput2, TargetFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
				
				Fileoutput = FreeFile
				' For flag 2, later joint types add to the temporary output instead of truncating
				' it.
				If Flag = 2 And (valloop > ValStart) Then
					FileOpen(Fileoutput, TempFileName, OpenMode.Append)
				Else
					FileOpen(Fileoutput, TempFileName, OpenMode.Output)
				End If 
				
				'Convert input source file to temp file first
				Values = 0
				If Flag = 0 Then
					TempTag = "Number"
					Do Until EOF(Fileinput)
						Temp = LineInput(Fileinput)
						If Temp.Trim = SectionName Then
							'Number of values in the section of source file
							Temp = LineInput(Fileinput)
							If Temp.Substring(0, Temp.IndexOf("=")).Trim = TempTag Then
								Temp = Temp.Substring(Temp.IndexOf("=") + 1)
                                Values = CInteger(Temp, False)
								'(From TempInt to end) of input source file is included
								Exit Do
							End If 
						End If 
					Loop 
				End If 
				
				' A source without the section, or with a zero count, leaves the target unchanged
				' because nothing is copied back.
				If (Values = 0) And (Flag = 0) Then
					GoTo CloseDBFiles
				End If 
				
				TempTag = "Number"
				TempInt = 0
				'Start reading primary database and copy the header
				Do Until EOF(Fileinput2)
					Temp = LineInput(Fileinput2)
					If Flag = 0 Then
						PrintLine(Fileoutput, Temp)
					End If 
					'If desired table found
					If Temp.Trim = SectionName Then
						'Get the number of values in this table
						If (Flag = 2) Then
							PrintLine(Fileoutput, Temp)
						End If 
						Temp = LineInput(Fileinput2)
						If Temp.Substring(0, Temp.IndexOf("=")).Trim = TempTag Then
							Temp = Temp.Substring(Temp.IndexOf("=") + 1)
                            TempInt = CInteger(Temp, False)
							Exit Do
						End If 
					End If 
					' Flag 1 stops before printing the header and its Number line and never prints
					' the section rows, so the whole section is dropped from the target.
					If (Flag = 1) Then
						PrintLine(Fileoutput, Temp)
					End If 
				Loop 
				
				'Done reading primary database file.
				If (TempInt = 0) And (Flag = 1) Then
					'No need to add section(Flag; 1)
					'(TempInt = 0), then the section does not exist at all
					'in the primary file.
					GoTo CloseDBFiles
				End If 
				
				'Add the headings
				If (TempInt = 0) And (Flag <> 2) Then
					PrintLine(Fileoutput, " ")
					PrintLine(Fileoutput, SectionName)
				End If 
				
				'Add the value headings
				If ((Flag = 0) Or (Flag = 2)) And ((TempInt + Values) > 0) Then
					' For a merge the new count is the target rows plus the source rows, which are
					' written after them.
					PrintLine(Fileoutput, "Number=" & ToSTR(TempInt + Values))
				End If 
				
				'Copy first (TempInt) values
				If TempInt > 0 Then
					For ip = 1 To TempInt
						Temp = LineInput(Fileinput2)
						If Flag = 0 Then
							PrintLine(Fileoutput, Temp)
						ElseIf Flag = 2 Then 
							' Kept rows outside section 3 are cut to the text before the first
							' comma.
							If (Section <> 3) And (Temp.IndexOf(",") >= 0) Then
								Temp = Temp.Substring(0, Temp.IndexOf(","))
							End If 
							PrintLine(Fileoutput, Temp)
						End If 
					Next ip
					
					If Flag = 2 Then
						PrintLine(Fileoutput, "")
					End If 
				End If 
				
				'Copy values if they need to be copied (Flag = 0->source added,
				'Flag = 1->source subtracted, Flag = 2-> only source file kept.
				If Flag = 0 Then
					For ip = 1 To Values
						Temp = LineInput(Fileinput)
						PrintLine(Fileoutput, Temp)
					Next ip
				End If 
				
				'Finish reading the TargetFile
				If (Flag = 0) Or (Flag = 1) Then
					Do Until EOF(Fileinput2)
						Temp = LineInput(Fileinput2)
						PrintLine(Fileoutput, Temp)
					Loop 
				End If 

CloseDBFiles: 
                If (Flag = 0) Then FileClose(fileinput)
				FileClose(Fileinput2)
				FileClose(Fileoutput)
				
				' Flag 2 never replaces the target; its result stays only in the temporary file.
				If ((Values > 0) And (Flag = 0)) Or (Flag = 1) Then
					FileCopy(TempFileName, TargetFile)
					Kill(TempFileName)
				End If 
				
SkipOneDBJctType: 

            Next valloop
		Else
			
			'Read Fluid, Fire Database Files
			
			'Get a temporary file
			TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeLocalDBConnect)
			
			If Flag = 0 Then
				Fileinput = FreeFile
				FileOpen(Fileinput, SourceFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
			End If 
			
			Fileinput2 = FreeFile
			FileOpen(Fileinput2, TargetFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
			
			Fileoutput = FreeFile
			FileOpen(Fileoutput, TempFileName, OpenMode.Output)
			
			'Convert input source file to temp file first
			Values = 0
			' Fluid and fire sections have no Number line and end at the first blank line. Values
			' and TempInt are set to -1 only to mark that the header was found.
			If Flag = 0 Then
				Do Until EOF(Fileinput)
					Temp = LineInput(Fileinput)
					If Temp.Trim = SectionName Then
						Values = -1
						Exit Do
					End If 
				Loop 
			End If 
			
			If (Values = 0) And (Flag = 0) Then
				GoTo SkipDBMergeCST
			End If 
			
			TempInt = 0
			'Start reading primary database and copy the header
			Do Until EOF(Fileinput2)
				Temp = LineInput(Fileinput2)
				If Flag = 0 Then
					PrintLine(Fileoutput, Temp)
				End If 
				'If desired table found
				If Temp.Trim = SectionName Then
					TempInt = -1
					Exit Do
				End If 
				If Flag = 1 Then
					PrintLine(Fileoutput, Temp)
				End If 
			Loop 
			
			'Done reading primary database file.
			If (TempInt = 0) Then
				If Flag = 1 Or Flag = 2 Then 'Don't need to delete
					GoTo SkipDBMergeCST
				ElseIf Flag = 0 Then 
					PrintLine(Fileoutput, " ")
					PrintLine(Fileoutput, SectionName)
				End If 
			End If 
			
			If TempInt = -1 Then
				If Flag = 2 Then
					PrintLine(Fileoutput, Temp)
				End If 
				' The old target section body is consumed here. Only flag 2 writes it out, so a
				' merge replaces the target body with the source body under the printed header.
				Do
					Temp = LineInput(Fileinput2)
					If Flag = 2 Then
						PrintLine(Fileoutput, Temp)
					End If 
				Loop Until (String.IsNullOrWhiteSpace(Temp)) Or EOF(Fileinput2)
			End If 
			
			If Flag = 0 Then
				' The source body is copied up to and including its ending blank line.
				Do
					Temp = LineInput(Fileinput)
					PrintLine(Fileoutput, Temp)
				Loop Until (String.IsNullOrWhiteSpace(Temp)) Or EOF(Fileinput)
			End If 
			
			'Finish reading the TargetFile
			If Flag = 0 Or Flag = 1 Then
				Do Until EOF(Fileinput2)
					Temp = LineInput(Fileinput2)
					PrintLine(Fileoutput, Temp)
				Loop 
			End If 
			
			If Flag = 0 Then FileClose(Fileinput)
			FileClose(Fileinput2)
			FileClose(Fileoutput)
			
			If (Flag = 0 Or Flag = 1) Then
				FileCopy(TempFileName, TargetFile)
				Kill(TempFileName)
			End If 
		End If 
		Exit Sub
		
SkipDBMergeCST: 
		'Follows the third sub condition
		HasHeader = False
		If Flag = 0 Then FileClose(Fileinput)
		FileClose(Fileinput2)
		FileClose(Fileoutput)
	End Sub
	
    Friend Function DBExists(ByVal DBName As String) As Integer
        Dim TempStr As String = GetDBFileName(DBName)

        ' If EmptyString returns a Boolean, a found name gives -1 and a missing one gives 0, so
        ' test for nonzero.
        Return CInt(Not (EmptyString(TempStr)))
    End Function
	
	'    -------------------------------------------------------------
	'    PROCEDURE: DelCstmCompData
	'    DESCRIPTION:
	'       Delete a custom component data.
	'       Database file is accessed directly (without changing
	'       anything in memory)
	'    -------------------------------------------------------------
	Friend Sub DelCstmCompData(ByVal DBIndex As Integer, ByVal ComponentName As String _
		, ByVal JctType As Integer, ByRef ErrorCode As Integer, ByRef DeleteCustomObj As Boolean)
		
		Dim TempDBFilename As String
		Dim Fileinput, Fileoutput As Integer
		Dim Temp As String
		Dim STRINGDATUM As String
		Dim sep As sepTypeEnum
		Dim Num As Integer
		Dim Dummy As Integer
		Dim TempCustomIndex As Integer
		Dim i As Integer
		
		sep = sepTypeEnum.SepTypeComma
		
		TempDBFilename = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		Fileoutput = FreeFile
		FileOpen(Fileoutput, TempDBFilename, OpenMode.Output)
		
		Fileinput = FreeFile
		FileOpen(Fileinput, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		Temp = ""
		Do Until (Temp = AllJctTypeObj.GetCustomHeader(JctType)) Or EOF(Fileinput)
			'Start reading database file until finish reading
			'custom components
			Temp = LineInput(Fileinput)
			Temp = Temp.Trim
			PrintLine(Fileoutput, Temp)
		Loop 
		If EOF(Fileinput) Then
			GoTo DoneReading
		End If 
		
		Call ReadNumberOfItems(Fileinput, "Number", Num, ErrorCode, False)
		If ErrorCode Then
			GoTo DoneReading
		End If 

        ' The kept rows are gathered first so the written count matches them.
        Dim KeptRows As New System.Collections.Generic.List(Of String)
		For i = 1 To Num
			Temp = LineInput(Fileinput)
			TempCustomIndex = 1
			Call GetStringData(Temp, TempCustomIndex, sep, STRINGDATUM, Dummy, True)
			' Every row whose first field matches is dropped, not just the first.
			If STRINGDATUM <> ComponentName Then
				KeptRows.Add(Temp.Trim)
			End If 
		Next i
		PrintLine(Fileoutput, "Number= " & ToSTR(KeptRows.Count))
		For Each KeptRow As String In KeptRows
			PrintLine(Fileoutput, KeptRow)
		Next KeptRow
		
		'Finish reading database
		Do Until EOF(Fileinput)
			Temp = LineInput(Fileinput)
            PrintLine(Fileoutput, Temp.Trim)
		Loop 
		
		FileClose(Fileoutput)
		FileClose(Fileinput)
		
		FileCopy(TempDBFilename, DatabaseObj(DBIndex).FileName)
		Kill(TempDBFilename)
		
		'UPGRADE_NOTE: Object CustomJctObj() may not be destroyed until it is garbage collected.
		'If object is in the custom list and
		'if requested, remove it as well!
		If DeleteCustomObj Then
			TempCustomIndex = GetCustomCompIndex(ComponentName)
			' Removal moves the last element into the freed slot and shrinks the array, so order
			' is not kept and any index held for the last element now points here.
			If TempCustomIndex > 0 Then
				CustomJctObj(TempCustomIndex) = CustomJctObj(NumCustomJcts)
				CustomJctObj(NumCustomJcts) = Nothing
				NumCustomJcts = NumCustomJcts - 1
				ReDim Preserve CustomJctObj(NumCustomJcts)
			End If 
		End If 
		Exit Sub
		
DoneReading: 
		FileClose(Fileoutput)
		FileClose(Fileinput)
		ErrorCode = -1
		If Not EXE_Mode Then Stop
	End Sub
	
	'    -------------------------------------------------------------
	'    PROCEDURE: DelCstmFluid
	'    DESCRIPTION:
	'       Delete a custom fluid.
	'       Database file is accessed directly (without changing
	'       anything in memory)
	'    -------------------------------------------------------------
	Friend Sub DelCstmFluid(ByRef DBIndex As Integer, ByVal FluidName As String)
		
		Dim TempDBFilename As String
		Dim Fileinput, Fileoutput As Integer
		Dim Temp As String
		Dim STRINGDATUM As String
		Dim sep As sepTypeEnum
		Dim Num As Integer
		Dim TempCustomIndex As Integer
		Dim Dummy As Integer
		Dim i As Integer
		
		sep = sepTypeEnum.SepTypeComma
		
		TempCustomIndex = GetCustomFluidIndex(FluidName)
		' Returns without touching the file when the fluid is not in the in-memory list.
		If TempCustomIndex = 0 Then Exit Sub
		TempDBFilename = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
		Fileoutput = FreeFile
		FileOpen(Fileoutput, TempDBFilename, OpenMode.Output)
		
		Fileinput = FreeFile
		FileOpen(Fileinput, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		Temp = ""
		' The fluid section header always comes from database 1, whatever DBIndex is.
		Do Until (Temp = DatabaseObj(1).GetDBSectionHeader(1, False)) Or EOF(Fileinput)
			Temp = LineInput(Fileinput)
			Temp = Temp.Trim
			PrintLine(Fileoutput, Temp)
		Loop 
		If EOF(Fileinput) Then
			GoTo DoneReading
		End If 
		
		Call ReadNumberOfItems(Fileinput, "Number", Num, Dummy, False)
		If Dummy Then
			GoTo DoneReading
		End If 

        ' As with components, the kept rows are gathered first so the written count matches them.
        Dim KeptRows As New System.Collections.Generic.List(Of String)
		For i = 1 To Num
			Temp = LineInput(Fileinput)
			TempCustomIndex = 1
			Call GetStringData(Temp, TempCustomIndex, sep, STRINGDATUM, Dummy, True)
			If STRINGDATUM <> FluidName Then
				KeptRows.Add(Temp.Trim)
			End If 
		Next i
		PrintLine(Fileoutput, "Number= " & ToSTR(KeptRows.Count))
		For Each KeptRow As String In KeptRows
			PrintLine(Fileoutput, KeptRow)
		Next KeptRow
		
		'Finish reading database
		Do Until EOF(Fileinput)
			Temp = LineInput(Fileinput)
            PrintLine(Fileoutput, Temp.Trim)
		Loop 
		
		FileClose(Fileoutput)
		FileClose(Fileinput)
		
		FileCopy(TempDBFilename, DatabaseObj(DBIndex).FileName)
		Kill(TempDBFilename)
		' Only user-editable databases are backed up after the change.
		If DatabaseObj(DBIndex).DBSourceType = DBSourceEnum.edUserEditableDatabase Then
			BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
		End If 
		
		'UPGRADE_NOTE: Object CustomFluidObj() may not be destroyed until it is garbage collected.
		TempCustomIndex = GetCustomFluidIndex(FluidName)
		' Same swap-with-last removal as for components: order is not kept and the old last index
		' becomes invalid.
		CustomFluidObj(TempCustomIndex) = CustomFluidObj(NumCustomFluids)
		CustomFluidObj(NumCustomFluids) = Nothing
		NumCustomFluids = NumCustomFluids - 1
		ReDim Preserve CustomFluidObj(NumCustomFluids)
		Exit Sub
		
DoneReading: 
		FileClose(Fileoutput)
		FileClose(Fileinput)
		' Failure here is not reported to the caller.
		If Not EXE_Mode Then Stop
	End Sub
	
	'    -------------------------------------------------------------
	'    FUNCTION: GetCstmFluidProp
	'    DESC: Compute the physical constants for a given temperature
	'    when they are given as a custom set
	' Updated       10/28/2005
	'    -------------------------------------------------------------
	Friend Function GetCstmFluidProp(ByRef curvetype As Integer, ByRef Temperature As Single, ByRef LocalConstants() As Single) As Single

        ' In EXE mode a runtime error, such as fewer than five constants, is skipped and the
        ' partial value is returned.
        If EXE_Mode Then On Error Resume Next

        Dim ValCalc As Single
        Dim i As Integer
		
		ValCalc = 0
		
		Select Case curvetype
			
			' Polynomial A0 + A1*T + A2*T^2 + A3*T^3 + A4*T^4. For example, constants (1, 2, 0, 0,
			' 0) at T = 3 give 7.
			Case -3, 1
				
				For i = 0 To 4
					ValCalc = ValCalc + LocalConstants(i) * Temperature ^ i
				Next i
			Case -7
				'Log(Viscosity) = A0 + A1/T + A2*Log10(T) + A3*T + A4*T^2
				If Temperature > 0 Then
					' For example, A2 = 1 with the rest zero at T = 100 gives Log10(100) = 2, so
					' the result is 100.
					ValCalc = LocalConstants(0) + LocalConstants(1) / Temperature + LocalConstants(2) * Log10(Temperature) + LocalConstants(3) * Temperature + LocalConstants(4) * Temperature ^ 2
					ValCalc = CSng(10 ^ (ValCalc))
				Else
					' A temperature of zero or below would break 1/T and Log10, so 0 is returned
					' instead.
					ValCalc = 0
				End If 
			Case Else
				' An unknown curve type returns 0.
				Exit Function
		End Select
		
		GetCstmFluidProp = ValCalc
    End Function
	
End Module
