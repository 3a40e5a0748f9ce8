' Reads one output value back out of a comma-separated archive string for a pipe.
' GetOptArchiveOutputValue walks the fields in order with GetIntegerData and GetStringData, which
' all share ArchivePointer, so each read continues where the previous one stopped and a later
' field can only be reached by reading every earlier one. Which field is kept depends on
' InputType, the head loss calc type in the header and, for some columns, the head loss value or
' the const param function count. Fields in between are read into scratch variables and thrown
' away. Nothing is returned or flagged unless IsAutomatedSizingUsedAny reports true, and columns
' 17 to 19 also store a count into the class field mvarMaxNumConstParams, so they change instance
' state as well as producing a string.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.IO.Path
Partial Friend Class Pipe_Cls

    '*** Save data
    ''' <summary>
    ''' Returns in ReturnStringValue the archived value for output column InputType. The result is a
    ''' string field, a count with a sign, or n/a. The archive starts with three integers: the
    ''' number of param functions, the number of const param functions, and the head loss calc type.
    ''' </summary>
    Friend Sub GetOptArchiveOutputValue(ByRef ArchiveString As String, ByRef InputType As Integer, ByRef ReturnStringValue As String, ByRef ReturnErrFlag As Integer)

        'DescriptionBegin
'
'   This routine is used to get the output value from the archive string.
'
'   INPUT ARGUMENTS
'   ArchiveString   Description of input
'   InputType       Description of input
'
'   OUTPUT ARGUMENTS
'   ReturnStringValue   Description of output
'   ReturnErrFlag       Description of output
'
'DescriptionEnd

        If EXE_Mode Then
            ' In EXE_Mode any run-time error in the rest of the routine, including one raised
            ' inside a read, is skipped and execution moves on to the next statement, so
            ' ReturnStringValue keeps whatever was last assigned instead of an exception reaching
            ' the caller; outside EXE_Mode no handler is set and errors propagate.
            On Error Resume Next
        End If

        ' Current read position in ArchiveString, counted from 1. Every Get…Data call below is
        ' given this same variable, so the order of the calls must match the order in which the
        ' fields were written.
        Dim ArchivePointer As Integer
        ' Every field in the archive is read with the same separator; no call below switches it.
        Dim sepType As Integer

        ' Header field 1. Columns 14 to 19 later overwrite it with a field further on, so from
        ' that point it no longer holds the header count.
        Dim NumParamFuncs As Integer
        ' Header field 2; only columns 17 to 19 test it.
        Dim NumConstParamFuncs As Integer

        ' Header field 3. Values 1 and 5 select the fitting block that the reads below walk
        ' through: two strings, the head loss integer in field 6, then more strings. Any other
        ' value gives n/a in columns 1 to 16.
        Dim HeadLossCalcType As Integer
        ' Scratch holder for every string field read; each read overwrites it, so the value
        ' returned is always the last string read before the assignment.
        Dim EqName As String
        ' Read in every 1 or 5 branch to move past field 6; only columns 14 to 16 test its value.
        Dim HeadLoss As Integer

        ' Receives the integers stepped over by the nested loops in columns 17 to 19; its value is
        ' never used.
        Dim NumHWParams As Integer
        ' Not assigned in this routine before use; the same variable is handed to every read call.
        Dim NullMaxNumHWParams As Integer

        ' Loop counters for the function-by-constant block in columns 17 to 19.
        Dim j As Integer
        Dim Index As Integer

        ' Field positions start at 1, so the first read takes header field 1.
        ArchivePointer = 1
        sepType = sepTypeEnum.SepTypeComma
        ' Cleared up front. It becomes -1 only for an InputType with no case below, so an n/a
        ' result from a known column still comes back with 0.
        ReturnErrFlag = 0

        '***** Number of param functions
        GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

        '***** Number of const param functions
        GetIntegerData(ArchiveString, ArchivePointer, sepType, NumConstParamFuncs, NullMaxNumHWParams)

        '***** Head loss calc type
        GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLossCalcType, NullMaxNumHWParams)

        ' When this returns false the routine ends without writing ReturnStringValue, so the
        ' caller keeps whatever it passed in, and ReturnErrFlag stays 0.
        If IsAutomatedSizingUsedAny() Then
            '********Output******************************************************************
            Select Case InputType
                ' Column 1. With type 1 or 5, fields 4 and 5 are strings, field 6 is the head loss
                ' integer and field 7 is returned; for example an archive starting 2,3,1,a,b,0,c
                ' gives c.
                Case 1
                    ' Columns 1, 2, 3 and 7 differ only in how many strings they read after the
                    ' head loss integer.
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            ' The second string (field 5) replaces the first in EqName; neither is
                            ' kept.
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                            ' Field 7 is the first string after the head loss integer and is the
                            ' one returned for column 1.
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Set Return value
                            ReturnStringValue = EqName
                        Case Else
                            ' When the type is neither 1 nor 5 nothing is read past the header.
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select


                ' Column 2 takes the same path as column 1, one string further, and returns field
                ' 8.
                Case 2
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            ' This second read after the head loss integer leaves field 8 in
                            ' EqName.
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Set Return value
                            ReturnStringValue = EqName
                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select
                ' Column 3 returns field 9, the third string after the head loss integer.
                Case 3
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            ' Third read after the head loss integer; EqName now holds field 9.
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Set Return value
                            ReturnStringValue = EqName

                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select
                ' Column 7 returns field 10, the fourth string after the head loss integer.
                ' Columns 4 to 6 and 8 to 13 have no case here and fall through to Case Else.
                Case 7
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            ' Fourth read after the head loss integer; EqName now holds field 10.
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Set Return value
                            ReturnStringValue = EqName

                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select
                ' Column 14 is a signed count taken from field 14, produced only when the head
                ' loss value in field 6 is 0.
                Case 14
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)

                            ' Any other head loss value gives n/a without reading further.
                            If (HeadLoss = 0) Then
                                ' Fields 7 to 13 are seven strings that only move the pointer.
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                ' Field 14 is read into NumParamFuncs, so the header count read
                                ' earlier is lost from here on.
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                                ' Positive counts get an explicit plus sign, while zero or
                                ' negative ones are returned exactly as ToSTR gives them; for
                                ' example 3 becomes +3 and 0 stays 0.
                                If (NumParamFuncs > 0) Then
                                    ReturnStringValue = "+" & ToSTR(NumParamFuncs)
                                Else
                                    ReturnStringValue = ToSTR(NumParamFuncs)
                                End If
                            Else
                                ' Head loss value other than 0: no count is read.
                                ReturnStringValue = GetSpecialOutputTextNA()
                            End If

                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select
                ' Column 15 needs head loss value 4 rather than 0, steps over eight strings
                ' (fields 7 to 14) and formats field 15 the same way as column 14.
                Case 15
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)

                            ' Any head loss value other than 4 gives n/a.
                            If (HeadLoss = 4) Then
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                ' Field 15 is the count returned for column 15.
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                                ' Same sign rule as column 14: 2 gives +2, while 0 and negative
                                ' counts get no plus.
                                If (NumParamFuncs > 0) Then
                                    ReturnStringValue = "+" & ToSTR(NumParamFuncs)
                                Else
                                    ReturnStringValue = ToSTR(NumParamFuncs)
                                End If
                            Else
                                ReturnStringValue = GetSpecialOutputTextNA()
                            End If
                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select
                ' Column 16 is column 15 shifted by one field: with head loss value 4, nine
                ' strings are stepped over and the count comes from field 16.
                Case 16
                    Select Case HeadLossCalcType
                        Case 1, 5
                            'Fitting EqName
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                            GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                            'Head loss value
                            GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)

                            If (HeadLoss = 4) Then
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                ' Field 16 is the count returned for column 16.
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                                If (NumParamFuncs > 0) Then
                                    ReturnStringValue = "+" & ToSTR(NumParamFuncs)
                                Else
                                    ReturnStringValue = ToSTR(NumParamFuncs)
                                End If
                            Else
                                ReturnStringValue = GetSpecialOutputTextNA()
                            End If
                        Case Else
                            ReturnStringValue = GetSpecialOutputTextNA()
                    End Select

                ' Columns 17 to 19 return strings that sit after a block of integers whose size is
                ' stored in the archive, so that size has to be read before the block can be
                ' stepped over.
                Case 17 '**** Pump head_vs_capac_1_coeff
                    ' A const param function count below 3 gives n/a at once, before any further
                    ' read and before mvarMaxNumConstParams is changed.
                    If (NumConstParamFuncs < 3) Then
                        ReturnStringValue = GetSpecialOutputTextNA()
                    Else
                        ' With type 1 or 5 the fitting block is read through field 16. With any
                        ' other type this Select reads nothing, so the pointer is still at field 4
                        ' for the reads that follow it.
                        Select Case HeadLossCalcType
                            Case 1, 5
                                'Fitting EqName
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                'Head loss value
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                ' Field 16 lands in NumParamFuncs but is replaced by the next read
                                ' before it is used.
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                        End Select
                        ' This value sets the outer loop count; with type 1 or 5 it is field 17,
                        ' otherwise field 4. The read after it stores the inner loop count in the
                        ' class field mvarMaxNumConstParams, which keeps that value after the call
                        ' returns.
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)
                        '*** Max number of constant parameters in a single function
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, mvarMaxNumConstParams, NullMaxNumHWParams)

                        ' The block holds NumParamFuncs times mvarMaxNumConstParams integers, one
                        ' run per function; for example 2 functions with 3 constants each means
                        ' six reads. A count of 0 or less in either loop skips the block.
                        For j = 1 To NumParamFuncs
                            For Index = 1 To mvarMaxNumConstParams
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumHWParams, NullMaxNumHWParams)
                            Next
                        Next


                        ' The first string after the integer block is column 17's value.
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        ReturnStringValue = EqName
                    End If
                ' Column 18 repeats column 17's walk, including the write to
                ' mvarMaxNumConstParams, and returns the second string after the integer block.
                Case 18 '***pump head_vs_capac_2_coeff
                    If (NumConstParamFuncs < 3) Then
                        ReturnStringValue = GetSpecialOutputTextNA()
                    Else
                        Select Case HeadLossCalcType
                            Case 1, 5
                                'Fitting EqName
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                'Head loss value
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                ' As in column 17, this field is replaced by the next read before
                                ' any use.
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                        End Select

                        ' Outer loop count, read from field 17 for type 1 or 5 and from field 4
                        ' otherwise.
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)
                        '*** Max number of constant parameters in a single function
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, mvarMaxNumConstParams, NullMaxNumHWParams)

                        ' Steps over NumParamFuncs times mvarMaxNumConstParams integers; 0 in
                        ' either count reads none.
                        For j = 1 To NumParamFuncs
                            For Index = 1 To mvarMaxNumConstParams
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumHWParams, NullMaxNumHWParams)
                            Next
                        Next
                        ' Two strings are read, so EqName ends on the second.
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        ReturnStringValue = EqName
                    End If

                ' Column 19 follows the same walk and returns the third string after the integer
                ' block.
                Case 19 'pump head_vs_capac_3_coeff
                    If (NumConstParamFuncs < 3) Then
                        ReturnStringValue = GetSpecialOutputTextNA()
                    Else
                        Select Case HeadLossCalcType
                            Case 1, 5
                                'Fitting EqName
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)

                                'Head loss value
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, HeadLoss, NullMaxNumHWParams)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)

                        End Select

                        ' Outer loop count, read from the same position as in columns 17 and 18.
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, NumParamFuncs, NullMaxNumHWParams)
                        '*** Max number of constant parameters in a single function
                        GetIntegerData(ArchiveString, ArchivePointer, sepType, mvarMaxNumConstParams, NullMaxNumHWParams)

                        ' Same function-by-constant block as the two columns above.
                        For j = 1 To NumParamFuncs
                            For Index = 1 To mvarMaxNumConstParams
                                GetIntegerData(ArchiveString, ArchivePointer, sepType, NumHWParams, NullMaxNumHWParams)
                            Next
                        Next
                        ' Three strings are read; only the third stays in EqName.
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        GetStringData(ArchiveString, ArchivePointer, sepType, EqName, NullMaxNumHWParams, True)
                        ReturnStringValue = EqName
                    End If

                ' Any other column number, including 4 to 6 and 8 to 13, returns n/a without
                ' reading past the header.
                Case Else
                    ReturnStringValue = GetSpecialOutputTextNA()
                    ' This is the only path that sets the error flag, which lets the caller tell
                    ' an unknown column apart from one that is known but has no value.
                    ReturnErrFlag = -1
            End Select
        End If


    End Sub

End Class
