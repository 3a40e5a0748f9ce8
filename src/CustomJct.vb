''' <summary>
''' Holds one junction's custom data: a type code picks which junction object is built, and a record
''' named by CustomName supplies that object's fields and a set of raw data sets. The record is read
''' from a database file or from the stored DataLine. SetUpCustomData is the entry point: it clears
''' earlier state through UnloadCustomData, builds the internal object through InitializeJctType,
''' then finds and parses the matching record. Raw data sets live in a 1-based array sized by the
''' count read from the record, with slot 0 unused. The internal object is typed Object, so calls on
''' it are late-bound and resolve at run time.
''' </summary>
Class CustomJct

    Public JctType As Integer
    Public CustomName As String
    Public DBSourceNum As Integer
    Public Icon As Integer
    Public Duplicate As Boolean
    Public DataLine As String
    Public JctDataVersion As Integer

    Private mvarInternalType As Object
    Private mvarNumRawDataSets As Integer
    Private mvarRawDataSet() As RawDataSet

    ''' <summary>
    ''' Gives Nothing when no internal object exists; otherwise returns whatever the internal
    ''' object's BuildJctTypeData produces when passed True.
    ''' </summary>
    Public Function BuildJctTypeOnlyData() As String
        Dim tempstr As String = vbNullString
        If Not (mvarInternalType Is Nothing) Then
            tempstr = mvarInternalType.BuildJctTypeData(True)
        End If
        Return tempstr
    End Function

    Public ReadOnly Property InternalJctObj() As Object

        Get
            Dim tempObj As Object = Nothing
            If Not (mvarInternalType Is Nothing) Then
                tempObj = mvarInternalType
            End If
            Return tempObj
        End Get
    End Property

    Public ReadOnly Property NumRawDataSets() As Integer

        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property
    ''' <summary>
    ''' Gives Nothing for any set number outside 1 to the current count, or for an unfilled slot.
    ''' For example, with a count of 2, SetNumber 3 gives Nothing. A slot stays unfilled when its
    ''' set name was empty while parsing.
    ''' </summary>
    Public ReadOnly Property RawDataSet(Optional SetNumber As Integer = 1) As RawDataSet

        Get
            If EXE_Mode Then On Error Resume Next
            RawDataSet = Nothing
            If SetNumber > 0 And SetNumber <= mvarNumRawDataSets Then
                If Not (mvarRawDataSet(SetNumber) Is Nothing) Then RawDataSet = mvarRawDataSet(SetNumber)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Applies the same bounds and empty-slot checks as RawDataSet, but only reports whether the
    ''' set exists; SetNumber is never changed.
    ''' </summary>
    Function IsThereRawData(Optional ByRef SetNumber As Integer = 1) As Boolean

        If EXE_Mode Then On Error Resume Next
        IsThereRawData = False
        If SetNumber > 0 And SetNumber <= mvarNumRawDataSets Then
            If Not (mvarRawDataSet(SetNumber) Is Nothing) Then IsThereRawData = True
        End If
    End Function

    ''' <summary>
    ''' Type codes 25, 22, 23, 24, 19, 28 and 29, and any code not listed, create no object. The
    ''' field is not cleared first, so an earlier object survives unless UnloadCustomData ran
    ''' before.
    ''' </summary>
    Public Sub InitializeJctType()
        If EXE_Mode Then On Error Resume Next

        Dim tempstr As String
        Dim tempnum1 As Integer
        Dim tempnum2 As Integer

        Select Case JctType
            Case Is = 25 'pgChgType
            Case Is = 5 'pgAreaChange
                mvarInternalType = New AreaChange
            Case Is = 1 'pgBranch
                mvarInternalType = New Branch
            Case Is = 10 'pgCheckValve
                mvarInternalType = New CheckValve
            Case Is = 9 'pgCtlValve
                mvarInternalType = New ControlValve
            Case Is = 11 'pgDeadEnd
                mvarInternalType = New DeadEnd
            Case Is = 6 'pgBend
                mvarInternalType = New Bend
            Case 3 'pgAsignFlow 3
                mvarInternalType = New AssignedFlow
            Case Is = 22 'pgCtlSource -- depreciated
            Case Is = 20 'pgGenJct
                mvarInternalType = New GeneralComponent
            Case Is = 15 'pgHeatX
                mvarInternalType = New HeatExchanger
            Case Is = 23 'pgLock
            Case Is = 12 'pgOrifice
                mvarInternalType = New Orifice
            Case 4 'pgAsignPre 4
                mvarInternalType = New AssignedPressure
            Case Is = 17 'pgPump
                mvarInternalType = New Pump
            Case Is = 21 'pgReliefValve
                mvarInternalType = New ReliefValve
            ' Code 14 builds a Screen_Cls, as the inline note says.
            Case Is = 14 'pgHighPerfFltr NOTE: SCREEN IS 14 STORED IN OLD MODEL FILE
                mvarInternalType = New Screen_Cls
            Case Is = 26 'pgSeparator
                mvarInternalType = New Separator
            Case Is = 16 'pgSpray
                mvarInternalType = New Spray
            Case Is = 24 'pgStaticMxr
            Case Is = 2 'pgTank
                mvarInternalType = New Tank
            Case Is = 7 'pgTee
                mvarInternalType = New TeeWye
            Case Is = 27
                mvarInternalType = New ThreeWayValve
            Case Is = 8 'pgValve
                mvarInternalType = New Valve
            Case Is = 13 'pgVenturi
                mvarInternalType = New Venturi
            Case Is = 19 'pgTransLine
            Case Is = 28
            Case Is = 29
        End Select
        ' tempstr, tempnum1 and tempnum2 are passed at their default values, and anything the call
        ' returns in them is discarded.
        If Not (mvarInternalType Is Nothing) Then mvarInternalType.InitializeJctType(tempstr, tempnum1, tempnum2)
    End Sub

    ''' <summary>
    ''' Drops every existing set and leaves exactly one new, empty RawDataSet in slot 1. The
    ''' internal object is left as it was.
    ''' </summary>
    Public Sub InitializeRawDataSet()

        Dim I As Integer
        'clear existing raw data if there is any
        For I = 1 To mvarNumRawDataSets
            Dim tempDS = mvarRawDataSet(I)
            If Not (tempDS Is Nothing) Then mvarRawDataSet(I) = Nothing
        Next I
        mvarNumRawDataSets = 1
        ReDim mvarRawDataSet(mvarNumRawDataSets)
        mvarRawDataSet(mvarNumRawDataSets) = New RawDataSet
    End Sub

    ''' <summary>
    ''' ErrFlag is 0 on success and 1 when no record name equals CustomName. If the heading or the
    ''' item count cannot be read, ErrFlag keeps whatever FindHeading or ReadNumberOfItems set. A
    ''' non-empty tempDBFileName replaces the database's own file name.
    ''' </summary>
    Public Sub SetUpCustomData(ByRef ErrFlag As Integer, Optional ByRef tempDBFileName As String = "")
        'prime data from model file
        If EXE_Mode Then On Error Resume Next

        Dim tempstr As String
        Dim ModelDBFileNum As Integer
        Dim curline As String

        Dim I As Integer, CustFlag As Integer
        Dim numcustomitems As Integer

        Dim tempdatapointer As Integer
        Dim tempdatapointer2 As Integer

        Dim tempstring As String

        Dim AppNum As Integer
        Dim AppVers As Single
        Dim J As Integer
        Dim tempnum As Integer
        Dim relfile As String

        ErrFlag = 0
        CustFlag = 0

        'clear existing raw data if there is any
        UnloadCustomData()
        InitializeJctType()

        ' With a database source, the search scans numcustomitems lines after this junction type's
        ' custom header. Otherwise DataLine is the only candidate record.
        If DBSourceNum > 0 Then
            If Not String.IsNullOrEmpty(tempDBFileName) Then
                'script is running, instead of modifying a global variable which
                'is not tread safe create a local variable to pass
                relfile = tempDBFileName
            Else
                relfile = ComponentData.DatabaseObj(DBSourceNum).FileName()
            End If

            ModelDBFileNum = FreeFile()
            FileOpen(ModelDBFileNum, relfile, OpenMode.Input, , OpenShare.Shared)

            tempstr = AllJctTypeObj.GetCustomHeader(JctType)
            FindHeading(ModelDBFileNum, tempstr, ErrFlag, False, False)
            If ErrFlag <> 0 Then
                FileClose(ModelDBFileNum)
                Exit Sub
            End If

            tempstr = "Number"
            ReadNumberOfItems(ModelDBFileNum, tempstr, numcustomitems, ErrFlag, False)
            If ErrFlag <> 0 Then
                FileClose(ModelDBFileNum)
                Exit Sub
            End If
        Else
            numcustomitems = 1
            curline = Me.DataLine
        End If

        For I = 1 To numcustomitems
            ' The pointer is reset for each line so parsing starts at that line's first field.
            ' CustFlag stays 0, so every read uses separator type 0.
            tempdatapointer2 = 1
            'look for the field name
            If DBSourceNum > 0 Then curline = LineInput(ModelDBFileNum)
            GetStringData(curline, tempdatapointer2, CType(CustFlag, sepTypeEnum), tempstring, ErrFlag, True)
            ' Only an exact match of the record's first field counts.
            If tempstring = CustomName Then
                'found it
                'get the app and version info
                GetStringData(curline, tempdatapointer2, CType(CustFlag, sepTypeEnum), tempstring, ErrFlag, True)
                AppNum = GetAppNumber(tempstring)
                AppVers = GetAppVersion(tempstring)

                'get the iswasflag
                Select Case AppNum
                    ' The extra integer is read only for these app numbers at or above their
                    ' version thresholds. An unlisted app sets it to -1, while a listed app below
                    ' its threshold leaves it at 0. For example, app 1 at version 5.0 reads
                    ' nothing because the test is strictly greater, but version 5.1 reads it. The
                    ' value is passed on to ParseJctTypeData.
                    Case 6, 9, 16
                        If AppVers >= 3.0! Then GetIntegerData(curline, tempdatapointer2, CustFlag, tempnum, ErrFlag)

                    Case 1, 11
                        If AppVers > 5.0! Then GetIntegerData(curline, tempdatapointer2, CustFlag, tempnum, ErrFlag)

                    Case 20
                        If AppVers >= 2.0! Then GetIntegerData(curline, tempdatapointer2, CustFlag, tempnum, ErrFlag)

                    Case Else
                        tempnum = -1
                End Select


                'get the number of raw datasets
                GetIntegerData(curline, tempdatapointer2, CustFlag, mvarNumRawDataSets, ErrFlag)
                ' Slots run from 1 to the count; a count of 0 leaves no usable slots.
                ReDim mvarRawDataSet(mvarNumRawDataSets)

                For J = 1 To mvarNumRawDataSets
                    ' The position is saved before the set name is read. When the name is
                    ' non-empty, the pointer is rewound so ParseDataSetData reads the set starting
                    ' at its name field. When the name is empty, the pointer stays past that field
                    ' and the slot stays Nothing.
                    tempdatapointer = tempdatapointer2
                    GetStringData(curline, tempdatapointer2, CustFlag, tempstring, ErrFlag, True)
                    If Not EmptyString(tempstring) Then
                        mvarRawDataSet(J) = New RawDataSet
                        ' Pump sets, type 17, get three Y groups before parsing.
                        If JctType = 17 Then mvarRawDataSet(J).ResetNumYGroups(3)
                        tempdatapointer2 = tempdatapointer
                        mvarRawDataSet(J).ParseDataSetData(curline, tempdatapointer2, True)
                    End If
                Next J

                'sets jttype
                If Not (mvarInternalType Is Nothing) Then mvarInternalType.ParseJctTypeData(curline, tempdatapointer2, CustFlag, True, tempnum, ErrFlag)

                If DBSourceNum > 0 Then
                    FileClose(ModelDBFileNum)
                End If
                ' Stops at the first match, so later records with the same name are ignored.
                Exit Sub
            End If
        Next I

        'error
        If DBSourceNum > 0 Then FileClose(ModelDBFileNum)
        ' Reached only after every candidate line failed to match.
        ErrFlag = 1

    End Sub

    ''' <summary>
    ''' The public fields stay as they are, but the internal object is dropped, so InitializeJctType
    ''' must run again before it is used. With the count at 0, RawDataSet returns Nothing and
    ''' IsThereRawData returns False until data is loaded.
    ''' </summary>
    Public Sub UnloadCustomData()
        'unload raw data, but keep properties set up
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        For I = 1 To mvarNumRawDataSets
            Dim tempDs = mvarRawDataSet(I)
            If Not (tempDs Is Nothing) Then mvarRawDataSet(I) = Nothing
        Next I
        mvarNumRawDataSets = 0
        If Not (mvarInternalType Is Nothing) Then mvarInternalType = Nothing
    End Sub

    Private Sub Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' A new instance starts with a count of 0 and no internal object, so its getters return
    ''' Nothing until SetUpCustomData or InitializeRawDataSet runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
    End Sub

End Class
