' Imports pipe material records from a delimited text file into the material database through a
' dialog where the user chooses the separator, geometry, units, friction model and roughness.
' Loading fills the choice lists, changing the geometry rewrites the column instructions, and the
' Import button reads the file line by line, splits each line into up to six fields, checks them
' against the chosen geometry and writes each accepted row through PutMatInDB. A material header
' record is written whenever the material name differs from the previous accepted row, followed by
' one size record per row. CalcHydraulicDiameterFeet serves both the annulus check and the
' conversion of duct, non-circular and annular dimensions into one equivalent diameter.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text

Friend Class DBImport_Material_Form
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Reset to False each time the form loads.
	''' </summary>
	Friend Cancelled As Boolean
	
	Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
		Dim Cancel As Boolean = False
		
		' Roughness must be zero or more with no upper limit; when the check reports failure
		' through Cancel the form stays open.
		CheckParameterMagnitude(TXT_Roughness, "Roughness", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Cancel, False, True, "")
		
		If Cancel Then Exit Sub
		
        Close()
    End Sub
	
	Private Sub BTN_Import_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Import.Click
		Dim ThisLine, Input_FileName As String
		Dim Field(6), NextChar, Material_Name, Nominal_Size, Schedule_Type As String
		Dim Error_String17 As String
		Dim Diameter, NonCylinder1, NonCylinder2, Wall_Thickness As Single
        Dim EI_Units As String
		Dim FF, Friction_File_Index, N As Integer
		Dim Header_Row_Exists As Boolean
		Dim OK As Boolean
        Dim DiameterUnits, NonCylinder1Units, NonCylinder2Units, NonpipeGeometry As String
		Dim File_Message As New StringBuilder
		Dim DialogResult As System.Windows.Forms.DialogResult
		Dim Diameter_String As String
		Dim CMDialogResult As System.Windows.Forms.DialogResult
		Dim CM As String
		Dim SQLQuery, SQLQuery1, PNAME As String
		
		' Sentinel for an absent column: every field is preset to this text before splitting, so a
		' field still equal to it had no value on the line.
		Diameter_String = "999999"

		' Import demands a strictly positive roughness, while closing accepts zero, so a zero
		' roughness stops here before any file is chosen.
		If CSingle(TXT_Roughness.Text, False, False) <= 0 Then
			CM = "A negative or zero roughness height is not accepted."
			ShowMessage(CM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
			With TXT_Roughness
				If .Enabled And .Visible Then .Focus()
			End With
			Exit Sub
		End If

		CMDialogResult = DisplayOpenFileDialog("Import File", "All (*.*)|*.*|Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv", "*.*", "*.*", Me, Nothing)
		If CMDialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

		' A nonzero Err.Number at this point is reported through CMDialogErrorCheck, and the
		' import stops before any file is opened.
		If Err.Number <> 0 Then
			File_Message.AppendLine("The following error occurred while opening file:")
			File_Message.AppendLine()
			File_Message.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
			Error_String17 = File_Message.ToString()
			ShowMessage(Error_String17, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
			Exit Sub
		End If

		' The chosen path is read back from FORMMDI.CMDialogOpen rather than from the dialog
		' call's result.
		Input_FileName = FORMMDI.CMDialogOpen.FileName
		
		'Only field separator values between 0 and 2 are allowed; parse accordingly
        NextChar = GetSepTypeCharacter(CMB_SeparationType.SelectedIndex)
		
		' When EXE_Mode is set, errors in the rest of this routine are skipped and execution
		' continues with the next statement.
		If EXE_Mode Then On Error Resume Next
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' FreeFile supplies an unused file number; every exit from the read loop, including a No
		' answer, still reaches FileClose below.
		FF = FreeFile()
		
		FileOpen(FF, Input_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		' With the box checked the flag starts False, so the first line read is skipped as a
		' header; unchecked, every line is treated as data.
		If CHK_HeaderRow.Checked Then
			Header_Row_Exists = False
		Else
			Header_Row_Exists = True
		End If
		
		' Counts parsed data rows only, not the skipped header, and is the line number quoted in
		' the warning messages.
		Friction_File_Index = 0
		Do Until EOF(FF)
			ThisLine = LineInput(FF)
			ThisLine = ThisLine.Trim()
			' The header line leaves OK False, so none of the checks or writes below run for it.
			If Not Header_Row_Exists Then
				Header_Row_Exists = True
				OK = False
			Else
				' Slot 0 of Field is never used; columns are numbered 1 to 6 to match the
				' instruction text.
				For N = 1 To 6 'Read in the data line into an array
					Field(N) = Diameter_String
				Next N
				' Each pass cuts off the text before the next separator. For "Steel,2 in,40,2.067"
				' with a comma, fields 1 to 3 become "Steel", "2 in" and "40", field 4 gets the
				' trimmed rest "2.067" and the loop ends, leaving fields 5 and 6 at the sentinel.
				' Text past a sixth separator is dropped, and only the last field taken is
				' trimmed.
				For N = 1 To 6
					If ThisLine.IndexOf(NextChar) >= 0 Then
						Field(N) = ThisLine.Substring(0, ThisLine.IndexOf(NextChar))
						ThisLine = ThisLine.Substring(ThisLine.IndexOf(NextChar) + 1)
					Else
						Field(N) = ThisLine.Trim()
						Exit For
					End If
				Next N
				' Incremented for every data line, whether or not the row later passes the checks.
				Friction_File_Index = Friction_File_Index + 1
				OK = True
			End If

			'Check for negative/zero diameters
			If OK And (CSingle(Field(4), False, False) <= 0 Or Field(4) = Diameter_String) Then
				' Reached when field 4 is zero, negative or absent; the label names what column 4
				' means for the selected geometry, and an unmatched geometry leaves it empty so no
				' prompt is shown.
				NonpipeGeometry = ""
                Select Case CMB_Geometry.RENVEVIAListSelectedValue
                    Case PipeGeomEnum.pipeGeomCylindrical, PipeGeomEnum.pipeGeomHelical
                        NonpipeGeometry = "diameter"
                    Case PipeGeomEnum.pipeGeomRectangular
                        NonpipeGeometry = "duct width"
                    Case PipeGeomEnum.pipeGeomNonCylinder
                        NonpipeGeometry = "flow area"
                    Case PipeGeomEnum.pipeGeomAnnulus
                        NonpipeGeometry = "outer pipe ID"
                End Select
				
				If NonpipeGeometry <> "" Then
					OK = False
					File_Message.Append("A negative or zero ").Append(NonpipeGeometry).Append(" was detected in your input file on line ").Append(ToSTR(Friction_File_Index)).Append(".")
					File_Message.Append(" This entry will be discarded. Do you want ").Append(AFTAppName).Append(" to continue reading the file?")
                    Error_String17 = File_Message.ToString
					DialogResult = ShowMessage(Error_String17, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
					' The builder is cleared after every prompt so the next row's message starts
					' empty.
					File_Message.Clear()
					' Answering No stops reading; rows already written stay in the database and
					' the completion message is still shown.
					If DialogResult = System.Windows.Forms.DialogResult.No Then Exit Do
				End If
			End If
			
			'Check for negative wall thickness
			If OK And (CSingle(Field(5), False, False) <= 0 Or Field(5) = Diameter_String) Then
				' For cylindrical pipe an absent field 5 passes, since wall thickness is optional
				' there, but a present zero or negative value is rejected; other geometries need
				' column 5 filled.
				NonpipeGeometry = ""
                Select Case CMB_Geometry.RENVEVIAListSelectedValue
                    Case PipeGeomEnum.pipeGeomCylindrical
                        If Not (Field(5) = Diameter_String) Then NonpipeGeometry = "wall thickness"
                    Case PipeGeomEnum.pipeGeomRectangular
                        NonpipeGeometry = "duct height"
                    Case PipeGeomEnum.pipeGeomNonCylinder
                        NonpipeGeometry = "wetted perimeter"
                    Case PipeGeomEnum.pipeGeomAnnulus
                        NonpipeGeometry = "inner pipe OD"
                    Case PipeGeomEnum.pipeGeomHelical
                        NonpipeGeometry = "coil diameter"
                End Select
				
				If NonpipeGeometry <> "" Then
					OK = False
					File_Message.Append("A negative or zero ").Append(NonpipeGeometry).Append(" was detected in your input file on line ").Append(ToSTR(Friction_File_Index)).Append(". This entry will be discarded. Do you want ").Append(AFTAppName).Append(" to continue reading the file?")
                    Error_String17 = File_Message.ToString
					DialogResult = ShowMessage(Error_String17, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
					File_Message.Clear()
					If DialogResult = System.Windows.Forms.DialogResult.No Then Exit Do
				End If
			End If
			
            'Check for negative wall thickness of non-circular geometries
            If OK And (CSingle(Field(6), False, False) <= 0.0! And Field(6) <> Diameter_String) And CMB_Geometry.RENVEVIAListSelectedValue <> 0 Then
                NonpipeGeometry = "wall thickness"
                OK = False
                File_Message.Append("A negative or zero ").Append(NonpipeGeometry).Append(" was detected in your input file on line ").Append(ToSTR(Friction_File_Index)).Append(". This entry will be discarded. Do you want ").Append(AFTAppName).Append(" to continue reading the file?")
                Error_String17 = File_Message.ToString
                DialogResult = ShowMessage(Error_String17, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                File_Message.Clear()
                If DialogResult = System.Windows.Forms.DialogResult.No Then Exit Do
            End If

			'Check that the inner pipe OD is smaller than the outer pipe ID
			If OK And CMB_Geometry.RENVEVIAListSelectedValue = PipeGeomEnum.pipeGeomAnnulus Then
				NonCylinder1 = CSingle(Field(4), False, False)
				NonCylinder2 = CSingle(Field(5), False, False)
				NonCylinder1Units = CMB_DiameterUnits.Text
				NonCylinder2Units = CMB_DiameterUnits.Text
				If CalcHydraulicDiameterFeet(NonCylinder1, NonCylinder1Units, NonCylinder2, NonCylinder2Units) <= 0 Then
					OK = False
					File_Message.Append("An inner pipe OD that is not smaller than the outer pipe ID was detected in your input file on line ").Append(ToSTR(Friction_File_Index)).Append(". This entry will be discarded. Do you want ").Append(AFTAppName).Append(" to continue reading the file?")
					Error_String17 = File_Message.ToString
					DialogResult = ShowMessage(Error_String17, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
					File_Message.Clear()
					If DialogResult = System.Windows.Forms.DialogResult.No Then Exit Do
				End If
			End If

			If OK Then
				Material_Name = Field(1)
				Nominal_Size = Field(2)
				Schedule_Type = Field(3)
				' -1 marks no wall thickness; it stays so unless the wall column holds a value,
				' and anything not above zero is written as two empty fields.
				Wall_Thickness = -1
				EI_Units = CMB_WallThicknessUnits.Text
				Select Case CMB_Geometry.RENVEVIAListSelectedValue
					Case PipeGeomEnum.pipeGeomCylindrical
						'circular
						Diameter = CSingle(Field(4), False, False)
					Case PipeGeomEnum.pipeGeomHelical
						'non-circular irregular coil
						Diameter = CSingle(Field(4), False, False)
						NonCylinder1 = CSingle(Field(5), False, False)
						NonCylinder1Units = CMB_DiameterUnits.Text
					Case PipeGeomEnum.pipeGeomRectangular
						'duct geometry
						NonCylinder1 = CSingle(Field(4), False, False)
						NonCylinder2 = CSingle(Field(5), False, False)
						NonCylinder1Units = CMB_DiameterUnits.Text
						NonCylinder2Units = CMB_DiameterUnits.Text
						' The hydraulic diameter comes back in feet and is scaled into the
						' diameter units, so Diameter is stored in the same units as the other
						' lengths.
						Diameter = Convert_From_Feet(CMB_DiameterUnits.Text) * CalcHydraulicDiameterFeet(NonCylinder1, NonCylinder1Units, NonCylinder2, NonCylinder2Units)
					Case PipeGeomEnum.pipeGeomNonCylinder
						'non-circular
						NonCylinder1 = CSingle(Field(4), False, False)
						NonCylinder2 = CSingle(Field(5), False, False)
						NonCylinder1Units = CMB_NonCylinder1Units.Text
						' Flow area takes its own area units from the extra combo; the wetted
						' perimeter uses the diameter units.
						NonCylinder2Units = CMB_DiameterUnits.Text
						Diameter = Convert_From_Feet(CMB_DiameterUnits.Text) * CalcHydraulicDiameterFeet(NonCylinder1, NonCylinder1Units, NonCylinder2, NonCylinder2Units)
					Case PipeGeomEnum.pipeGeomAnnulus
						'annular conduit
						NonCylinder1 = CSingle(Field(4), False, False)
						NonCylinder2 = CSingle(Field(5), False, False)
						NonCylinder1Units = CMB_DiameterUnits.Text
						NonCylinder2Units = CMB_DiameterUnits.Text
						Diameter = Convert_From_Feet(CMB_DiameterUnits.Text) * CalcHydraulicDiameterFeet(NonCylinder1, NonCylinder1Units, NonCylinder2, NonCylinder2Units)
				End Select
				
                ' Geometry value 0 takes wall thickness from column 5; every other geometry from
                ' column 6, matching the instruction text where only the cylindrical layout lists
                ' wall thickness fifth.
                If CMB_Geometry.RENVEVIAListSelectedValue = 0 Then
                    If Field(5) <> Diameter_String Then Wall_Thickness = CSingle(Field(5), False, False)
                Else
                    If Field(6) <> Diameter_String Then Wall_Thickness = CSingle(Field(6), False, False)
                End If

				DiameterUnits = CMB_DiameterUnits.Text
                Material_Name = Clean_String(Material_Name, Nothing)
                Nominal_Size = Clean_String(Nominal_Size, Nothing)
                Schedule_Type = Clean_String(Schedule_Type, Nothing)
                ' A header record is written for the first data row and whenever the name differs
                ' from the previous accepted row, so a name that reappears after another one gets
                ' a second header record.
                If Friction_File_Index = 1 OrElse Not PNAME = Material_Name Then
                    ' Header layout: geometry value, material name, six empty fields, then
                    ' MSTFrictionDataField(0), description, 1, description again, friction model
                    ' value, roughness and roughness units.
                    SQLQuery = Material_Name & New String(","c, 6)
                    SQLQuery1 = ToSTR(MSTFrictionDataField(0))
                    SQLQuery1 &= "," & Clean_String(TXT_Description.Text, Nothing)
                    SQLQuery1 &= ",1"
                    SQLQuery1 &= "," & Clean_String(TXT_Description.Text, Nothing)
                    SQLQuery1 &= "," & ToSTR(CMB_FrictionModel.RENVEVIAListSelectedValue)
                    SQLQuery1 &= "," & CDecimalWrite(TXT_Roughness.Text)
                    SQLQuery1 &= "," & CMB_RoughnessUnits.Text
                    SQLQuery = SQLQuery & "," & SQLQuery1
                    SQLQuery = ToSTR(CMB_Geometry.RENVEVIAListSelectedValue) & "," & SQLQuery

                    Call PutMatInDB(SQLQuery, 2)
                    ' SQLQuery1 is rebuilt as MSTFrictionDataField(0) followed by an empty field
                    ' and 0; this tail is appended to every size record until the next header
                    ' replaces it.
                    SQLQuery1 = ToSTR(MSTFrictionDataField(0))
                    SQLQuery1 &= ","
                    SQLQuery1 &= ",0"
                End If
				
				SQLQuery = Material_Name
                SQLQuery &= "," & Nominal_Size
                SQLQuery &= "," & Schedule_Type
				SQLQuery &= ("," & CDecimalWrite(ToSTR(Diameter)))
				SQLQuery &= ("," & DiameterUnits)
                ' Keeps the column count fixed: a missing wall thickness still produces its two
                ' empty fields.
                If Wall_Thickness > 0 Then
                    SQLQuery &= ("," & CDecimalWrite(ToSTR(Wall_Thickness)))
                    SQLQuery &= ("," & EI_Units)
                Else
                    SQLQuery &= ",,"
				End If
                ' Only non-zero geometries add an empty field followed by both raw dimensions with
                ' their units, so the record carries the entered values as well as the computed
                ' diameter.
                If CMB_Geometry.RENVEVIAListSelectedValue = 0 Then
				Else
                    SQLQuery &= ","
                    SQLQuery &= ("," & CDecimalWrite(ToSTR(NonCylinder1)))
                    SQLQuery &= ("," & NonCylinder1Units)
                    SQLQuery &= ("," & CDecimalWrite(ToSTR(NonCylinder2)))
                    SQLQuery &= ("," & NonCylinder2Units)
                End If
				SQLQuery &= ("," & SQLQuery1)
                ' The geometry value leads each record, as in the header record.
                SQLQuery = ToSTR(CMB_Geometry.RENVEVIAListSelectedValue) & "," & SQLQuery

                Call PutMatInDB(SQLQuery, 2)
                ' Remembered only after a successful write, so rejected rows do not affect when
                ' the next header record is written.
                PNAME = Material_Name
			End If
		Loop 
		
		FileClose(FF)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		CM = "Pipe material data file import complete."
		ShowMessage(CM, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
		' The dialog closes after every finished or stopped import.
		Me.Close()

	End Sub

	''' <summary>
	''' Returns an equivalent diameter in feet for annulus, non-circular or rectangular geometry, or
	''' -1 for any other geometry or an annulus whose inner OD is not smaller than its outer ID. The
	''' ByRef arguments are only read here.
	''' </summary>
	Private Function CalcHydraulicDiameterFeet(ByRef NonCylinder1 As Single, ByRef NonCylinder1Units As String, ByRef NonCylinder2 As Single, ByRef NonCylinder2Units As String) As Single

		If EXE_Mode Then On Error Resume Next

		CalcHydraulicDiameterFeet = -1

		If Not String.IsNullOrEmpty(CStr(NonCylinder1)) And Not String.IsNullOrEmpty(CStr(NonCylinder2)) Then

			Select Case CMB_Geometry.RENVEVIAListSelectedValue
				Case PipeGeomEnum.pipeGeomAnnulus
					'Ensure valid entry for annular conduit OD/ID
					Dim annularIDFT As Single
					Dim annularODFT As Single
					annularIDFT = Convert_To_Feet(NonCylinder1Units) * NonCylinder1
					annularODFT = Convert_To_Feet(NonCylinder2Units) * NonCylinder2
					' Outer ID 4 and inner OD 3 in the same units give the difference 1 times that
					' unit's factor; equal or reversed values keep -1.
					If annularODFT < annularIDFT Then
						CalcHydraulicDiameterFeet = annularIDFT - annularODFT
					End If
				Case PipeGeomEnum.pipeGeomNonCylinder
					Dim FlowAreaFT2 As Single
					Dim WettedPerimeterFT As Single
					'Flow area conversion
					FlowAreaFT2 = Convert_To_Feet_Squared(NonCylinder1Units) * NonCylinder1
					WettedPerimeterFT = Convert_To_Feet(NonCylinder2Units) * NonCylinder2
					' Four times area over wetted perimeter: an area of 3 ft² and perimeter of 6
					' ft give 2 ft.
					CalcHydraulicDiameterFeet = 4 * FlowAreaFT2 / WettedPerimeterFT

				Case PipeGeomEnum.pipeGeomRectangular
					Dim DuctWidthFT As Single
					Dim DuctHeightFT As Single
					DuctWidthFT = Convert_To_Feet(NonCylinder1Units) * NonCylinder1
					DuctHeightFT = Convert_To_Feet(NonCylinder2Units) * NonCylinder2
					' 2WH/(W+H): a 2 ft by 1 ft duct gives 2*2*1/3, about 1.333 ft.
					CalcHydraulicDiameterFeet = 2 * DuctWidthFT * DuctHeightFT / (DuctWidthFT + DuctHeightFT)
			End Select

		End If
		
	End Function
	
	''' <summary>
	''' Rewrites the instruction label so its column order matches how the Import button reads
	''' columns 4 to 6 for each geometry, and relabels the units combo to the quantity column 4 or 5
	''' carries.
	''' </summary>
	Private Sub CMB_Geometry_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Geometry.SelectedIndexChanged
		Dim Error_String1 As String

		' The area-units controls are disabled first and re-enabled only for the non-circular
		' case, where column 4 is an area.
		LBL_NonCylinder1.Enabled = False
		CMB_NonCylinder1Units.Enabled = False

		Error_String1 = "Pipe material must be in the following order, with all elements in the same row:" & vbNewLine

        Select Case CMB_Geometry.RENVEVIAListSelectedValue
            Case PipeGeomEnum.pipeGeomCylindrical
                Error_String1 = Error_String1 & vbNewLine & "1) Material Name"
                Error_String1 = Error_String1 & vbNewLine & "2) Nominal Size"
                Error_String1 = Error_String1 & vbNewLine & "3) Type, Class or Schedule"
                Error_String1 = Error_String1 & vbNewLine & "4) Inner Diameter"
                Error_String1 = Error_String1 & vbNewLine & "5) Wall Thickness (optional)"
                LBL_DiameterUnits.Text = "&Pipe Diameter Units:"
            Case PipeGeomEnum.pipeGeomRectangular
                Error_String1 = Error_String1 & vbNewLine & "1) Material Name"
                Error_String1 = Error_String1 & vbNewLine & "2) Nominal Size"
                Error_String1 = Error_String1 & vbNewLine & "3) Type, Class or Schedule"
                Error_String1 = Error_String1 & vbNewLine & "4) Duct Width"
                Error_String1 = Error_String1 & vbNewLine & "5) Duct Height"
                Error_String1 = Error_String1 & vbNewLine & "6) Wall Thickness (optional)"
                LBL_DiameterUnits.Text = "Duct Width Units:"
            Case PipeGeomEnum.pipeGeomNonCylinder
                Error_String1 = Error_String1 & vbNewLine & "1) Material Name"
                Error_String1 = Error_String1 & vbNewLine & "2) Nominal Size"
                Error_String1 = Error_String1 & vbNewLine & "3) Type, Class or Schedule"
                Error_String1 = Error_String1 & vbNewLine & "4) Flow Area"
                Error_String1 = Error_String1 & vbNewLine & "5) Wetted Perimeter"
                Error_String1 = Error_String1 & vbNewLine & "6) Wall Thickness (optional)"
                LBL_DiameterUnits.Text = "Wetted Perimeter Units:"
                LBL_NonCylinder1.Enabled = True
                CMB_NonCylinder1Units.Enabled = True
            Case PipeGeomEnum.pipeGeomAnnulus
			Error_String1 = Error_String1 & vbNewLine & "1) Material Name"
			Error_String1 = Error_String1 & vbNewLine & "2) Nominal Size"
			Error_String1 = Error_String1 & vbNewLine & "3) Type, Class or Schedule"
			Error_String1 = Error_String1 & vbNewLine & "4) Outer Pipe ID"
			Error_String1 = Error_String1 & vbNewLine & "5) Inner Pipe OD"
			Error_String1 = Error_String1 & vbNewLine & "6) Wall Thickness (optional)"
			LBL_DiameterUnits.Text = "&Pipe Diameter Units:"
            Case PipeGeomEnum.pipeGeomHelical
                Error_String1 = Error_String1 & vbNewLine & "1) Material Name"
                Error_String1 = Error_String1 & vbNewLine & "2) Nominal Size"
                Error_String1 = Error_String1 & vbNewLine & "3) Type, Class or Schedule"
                Error_String1 = Error_String1 & vbNewLine & "4) Inner Diameter"
                Error_String1 = Error_String1 & vbNewLine & "5) Coil Diameter"
                Error_String1 = Error_String1 & vbNewLine & "6) Wall Thickness (optional)"
                LBL_DiameterUnits.Text = "&Pipe Diameter Units:"
		End Select
		
		' An unmatched geometry still shows the heading line with no column list.
		LBL_Instructions.Text = Error_String1
	End Sub
	
	Private Sub ImportMaterialForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		' Focus goes to the Close button each time the form is activated.
		With BTN_Close
			If .Enabled And .Visible Then .Focus()
		End With
	End Sub
	
    Private Sub ImportMaterialForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits down: Ctrl alone (&H20000) gives 2,
        ' Shift 1, Alt 4.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K leaves the handler at once; no other key is acted on here.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            Exit Sub
        End If

    End Sub

	Private Sub ImportMaterialForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If EXE_Mode Then On Error Resume Next
        SetFonts(Me)
		Cancelled = False
		
		With Me
			CenterForm(Me)
			
			'separation type
			With CMB_SeparationType
				' BindStart and BindEnd bracket the three RENVEVIAListAdd calls that add each
				' separator name with its enum value.
				.BindStart()
				.RENVEVIAListAdd("Comma", sepTypeEnum.SepTypeComma)
				.RENVEVIAListAdd("Space", sepTypeEnum.septypeBlank)
				.RENVEVIAListAdd("Tab", sepTypeEnum.sepTypeTab)
				.BindEnd()
                .SelectedIndex = CMB_SeparationType.RENVEVIAListGetIndex(sepTypeEnum.SepTypeComma)
                ' If comma is not found in the list, the index falls back to the comma enum value
                ' itself.
                If .SelectedIndex < 0 Then .SelectedIndex = sepTypeEnum.SepTypeComma
            End With

            ' Loads the geometries first; the units combos and friction model list follow, each
            ' filled before the user can start an import.
            LoadPipeGeometries(CMB_Geometry)
            Load_Diameter_Units(CMB_DiameterUnits)
			Load_Diameter_Units(CMB_WallThicknessUnits)
			Load_Diameter_Units(CMB_RoughnessUnits)
			Load_Area_Units(CMB_NonCylinder1Units)
            Load_Roughness_Text(CMB_FrictionModel)
			
			' Default text used in both description fields of each material header record.
			TXT_Description.Text = "Standard"
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End With
	End Sub

	Private Sub ImportMaterialForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
	End Sub
End Class
