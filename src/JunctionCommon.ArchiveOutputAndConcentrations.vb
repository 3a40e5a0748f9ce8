' Serialises a junction's computed outputs into one comma-separated archive record, and keeps a
' backup copy of its output concentrations that can be saved, restored or cleared.
' InitializeConcentrations sizes both concentration arrays and sets the count that ArchiveOutput
' and SaveRestoreConcentrations loop over, so it must run before either of them.
' SetShowOnVRDefault builds the default ShowOnVR flags from ShowOnWorkspace and ShowNameNum.
' ShowSpecWindowStatus gathers the names of undefined junction properties and writes them as a
' numbered list into a list box.
#Region "Imports"
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraPrinting
#End Region ' Imports

Partial Friend Class JunctionCommon

#Region "JunctionCommon Variable Declarations"
    'This class contains the variables and functions that are needed by
    'more than one child junction.
    Public Defined As Boolean
    Private mvarModelStatus As Integer
    Public ShowNameNum As Integer
    Public ShowOnWorkspace As Integer
    Public ShowOnVR As Integer
    Public OutputEnthalpyStag As Double
#End Region ' JunctionCommon Variable Declarations

    ''' <summary>
    ''' Field order is the number, pressure, temperature, enthalpy, Rg, the concentration count, the
    ''' concentrations, the status, an optional sizing block, then a type tag followed by
    ''' type-specific fields. For example, with 2 concentrations, no automated sizing and an
    ''' unlisted JctType, the record has 10 fields, ending in the tag 0.
    ''' </summary>
    Public Function ArchiveOutput() As String

        Dim i As Integer
        Dim j As Integer
        Dim s As New System.Text.StringBuilder

        ' In EXE_Mode a failing append is skipped and building continues, so the record can come
        ' back with fields missing.
        If EXE_Mode Then On Error Resume Next

        'Store the block number (otherwise it must be calculated)

        s.Append(ToSTR(mvarNumber))

        s.Append("," & CDecimalWrite(ToSTR(OutputPressureStag)))
        s.Append("," & CDecimalWrite(ToSTR(OutputTemperatureStag)))
        s.Append("," & CDecimalWrite(ToSTR(OutputEnthalpyStag)))
        s.Append("," & CDecimalWrite(ToSTR(OutputRg)))
        s.Append("," & ToSTR(mvarNumConcentrations))

        ' The concentration count is written just before the values, so a reader knows how many
        ' values follow.
        For i = 1 To mvarNumConcentrations
            s.Append("," & CDecimalWrite(ToSTR(mvarOutputConc(i))))
        Next i

        s.Append("," & ToSTR(mvarModelStatus))

        ' Write type specific information.
        If IsAutomatedSizingUsedAny() Then
            ' Each cost entry adds three fields: type, amount and trimmed description.
            s.Append("," & CDecimalWrite(ToSTR(mvarNumCostTypeAmounts)))
            For i = 1 To mvarNumCostTypeAmounts
                s.Append("," & CDecimalWrite(ToSTR(mvarCostType(i))))
                s.Append("," & CDecimalWrite(ToSTR(mvarCostTypeAmount(i))))
                s.Append("," & mvarCostTypeDBDesc(i).Trim())
            Next i

            ' The constraint matrix is written row by row after its two dimensions. For example, 2
            ' constraints and 3 parameters give 2 + 6 = 8 values.
            If mvarMaxNumConstParams > 0 And mvarInternalType.JctHasConstraints Then
                s.Append("," & CDecimalWrite(ToSTR(mvarInternalType.NumConstraints)))
                s.Append("," & CDecimalWrite(ToSTR(mvarMaxNumConstParams)))
                For i = 1 To mvarInternalType.NumConstraints
                    For j = 1 To mvarMaxNumConstParams
                        s.Append("," & CDecimalWrite(ToSTR(mvarContinousConstraintStatus(i, j))))
                    Next j
                Next i
            Else
                ' The two zeros sit where the two dimensions would be written, so the layout still
                ' holds when no matrix is written.
                s.Append("," & CDecimalWrite(ToSTR(0))) 'CH10 Constraint Status
                s.Append("," & CDecimalWrite(ToSTR(0))) 'CH10 Constraint Status
            End If
        End If

        ' Listed types write their own JctType value as the tag, followed by that type's flags and
        ' times. Every other type writes only the tag 0.
        Select Case JctType

            Case 9
                s.Append("," & CDecimalWrite(ToSTR(9)))
                s.Append("," & CBooleanWrite(ToSTR(mvarInternalType.ValveFailed)))
                s.Append("," & CDecimalWrite(ToSTR(mvarInternalType.ValveFailureTime)))

            Case 17
                s.Append("," & CDecimalWrite(CStr(17)))
                s.Append("," & CBooleanWrite(CStr(mvarInternalType.IsPumpControlling)))
                s.Append("," & CBooleanWrite(CStr(mvarInternalType.FourQuadOutsideRangeFlag)))
                s.Append("," & CDecimalWrite(CStr(mvarInternalType.FourQuadOutsideRangeTime)))
                s.Append("," & CBooleanWrite(CStr(mvarInternalType.TransWarnFlag_StandPumpCurveReverseFlow)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_PDPumpAddedNegativeDP)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_EffOver100Percent)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_FourQuadForcedToBEP)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_NegativePower)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_SPCEndOfCurveExceeded)))
                s.Append("," & CBoolean(CStr(mvarInternalType.TransWarnFlag_SPCNegativeHeadRegion)))
                s.Append("," & CDecimalWrite(CStr(mvarInternalType.TransWarnFlag_SPCEndOfCurveExceededValue)))
                s.Append("," & CDecimalWrite(CStr(mvarInternalType.TransWarnFlag_SPCEndOfCurveExceededTime)))
                s.Append("," & CDecimalWrite(CStr(mvarInternalType.TransWarnFlag_SPCEndofCurveExceededSpeed)))

            Case 24
                s.Append("," & CDecimalWrite(ToSTR(24)))
                s.Append("," & CBooleanWrite(ToSTR(mvarInternalType.SurgeTankDrainedFlag)))
                s.Append("," & CDecimalWrite(ToSTR(mvarInternalType.SurgeTankDrainedTime)))

            Case 4
                s.Append("," & CDecimalWrite(ToSTR(4)))
                s.Append("," & CBooleanWrite(ToSTR(mvarInternalType.StaticKChoked)))

            Case 3
                s.Append("," & CDecimalWrite(ToSTR(3)))
                s.Append("," & CBooleanWrite(ToSTR(mvarInternalType.TransientFlowChoked)))

            Case Else
                s.Append("," & CDecimalWrite(ToSTR(0)))

        End Select

        ArchiveOutput = s.ToString

    End Function

    ''' <summary>
    ''' Save copies the live concentrations into the backup, and Restore copies them back. Clear
    ''' zeroes only the backup and leaves the live values alone. Only indices 1 through
    ''' mvarNumConcentrations are touched.
    ''' </summary>
    Public Sub SaveRestoreConcentrations(Action As saverestoreEnum)
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        Select Case Action

            Case GlobalDeclarations.saverestoreEnum.dataSave
                For i = 1 To mvarNumConcentrations
                    mvarOutputConcSave(i) = mvarOutputConc(i)
                Next i

            Case GlobalDeclarations.saverestoreEnum.dataRestore
                For i = 1 To mvarNumConcentrations
                    mvarOutputConc(i) = mvarOutputConcSave(i)
                Next i

            Case GlobalDeclarations.saverestoreEnum.dataClear
                For i = 1 To mvarNumConcentrations
                    mvarOutputConcSave(i) = 0.0
                Next i

        End Select

    End Sub

    Public Sub InitializeConcentrations(NumConcentrations As Integer)

        ' ReDim discards earlier values, and each array gets indices 0 through N. Every loop over
        ' them runs from 1, so index 0 is never used. N = 0 makes the loops run zero times.
        ReDim mvarOutputConc(NumConcentrations)
        ReDim mvarOutputConcSave(NumConcentrations)

        mvarNumConcentrations = NumConcentrations

    End Sub

    Private Sub SetShowOnVRDefault()

        ' Position 4 is always passed. For example, ShowNameNum 3 with ShowOnWorkspace 5 gives
        ' positions 4, 5, 1 and 2.
        PutBit(1, 4, ShowOnVR)
        If ShowOnWorkspace = 5 Then PutBit(1, 5, ShowOnVR)
        If ShowNameNum = 1 Then
            PutBit(1, 1, ShowOnVR)
        ElseIf ShowNameNum = 2 Then
            PutBit(1, 2, ShowOnVR)
        ElseIf ShowNameNum = 3 Then
            PutBit(1, 1, ShowOnVR)
            PutBit(1, 2, ShowOnVR)
        End If

    End Sub

    Public Sub ShowSpecWindowStatus(ByRef LocalListBox As RENVEVIAListBox)
        Dim ItemStr As String
        Dim ItemNum As Integer
        Dim i As Integer
        Dim j As Integer
        ' Slots 1 to 100 hold item names, and slot 0 holds the summary text.
        Dim UndefinedItem(100) As String
        Dim ViewAllFlag As Boolean
        Dim DefinedFlag As Boolean

        If EXE_Mode Then On Error Resume Next

        DefinedFlag = True

        'For multiple junctions (CH3,4,13,14,49) the ViewAllFlag
        'determines whether the check is made only for the current
        'junction or for all (active) junctions of this type
        ViewAllFlag = False

        i = CInt(IsJctDefined(ViewAllFlag, DefinedFlag))

        ItemNum = 0
        j = 0

        ' The loop ends only once GetPropertyDefinedString leaves ItemNum at zero or below. Each
        ' positive ItemNum stores ItemStr in the next slot, starting at 1, with Nothing stored as
        ' an empty string.
        Do
            'Set ItemType to 0 for Junction Properties item
            GetPropertyDefinedString(ItemNum, 0, True, ItemStr)
            If ItemNum > 0 Then
                j = j + 1
                If ItemStr Is Nothing Then
                    ItemStr = ""
                End If
                UndefinedItem(j) = ItemStr
            End If
        Loop Until ItemNum <= 0

        If j > 0 Then
            UndefinedItem(0) = "(Undefined Items)"
        Else
            UndefinedItem(0) = "All Items Defined"
        End If

        With LocalListBox
            .BindStart()
            ' With nothing undefined, the list shows only the indented summary line. Otherwise it
            ' shows only the numbered items.
            If j = 0 Then
                .RENVEVIAListAdd("   " & UndefinedItem(0).Trim, -1)
            Else
                For i = 1 To j
                    ' Format(3, " #0") yields " 3", so the third item appears as " 3)   " followed
                    ' by its trimmed name.
                    .RENVEVIAListAdd(Format(i, " #0") & ")   " & UndefinedItem(i).Trim, -1)
                Next i
            End If
            .BindEnd()
        End With

    End Sub

End Class
