''' <summary>
''' Describes one output value: its header text plus the unit type used to label it. The header is
''' stored without units, so the same object can be shown in any unit set.
''' </summary>
Friend Class OutputParameter

    ' Maintained as an object in a collection.

    ' Parameters contained in this class should ONLY be saved to the file. They should not indicate
    ' any possible application defaults. You must only save what IS in the collection of 
    ' output parameters as this is what the save routines are keying to.

    ' The only way to ensure that NEW items are added to the collection is to have the
    ' loading routine not trust what is in the file and always add those parameters that
    ' come from the dat file.


    Friend ID As Integer            ' from dat file

    Friend ObjType As Integer
    Friend AppDefault As Integer
    Friend CanBeSorted As Boolean
    Friend InputType As Boolean
    Friend TextOnlyOutput As Boolean
    Friend OutputGroup As Integer
    Public JctType As Integer
    Friend ArchiveTransient As Output_Mod.archivelevelEnum
    Friend SpecialOptions As Integer

    ' PATH NOTE: This shortened version of VariableName without Path or Public is called unique because for transients
    '            it will have path information to describe the local element and so can be used to collect outputs for the 
    '            entire model. But, instead of zero based, it starts with one.  OutputCtrlName is unique to a parameter.
    '            
    '             I know that is confusing.  Sorry.

    Friend OutputCtrlName As String
    Friend VRText As String
    Friend Description As String
    Friend OutputCtrlNameENGLISH As String

    Friend HeaderTextENGLISH As String
    Friend VRTextENGLISH As String
    Friend DescriptionTextENGLISH As String

    Friend UsesUnits As Boolean
    Friend UnitType As Integer

    Friend DisplayStatus As Integer ' 0 no, 1 yes
    Friend Selected As Boolean

    Private mvarHeaderText As String ' 2 lines, header text only no units
    Friend Function HeaderText(ByRef LocalUnits As String) As String
        ' The error handler is armed only in EXE_Mode; otherwise errors reach the caller.
        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If


        ' When UnitsExist is false, no unit line is added, so there are never empty parentheses.
        If UnitsExist(LocalUnits) Then
            HeaderText = mvarHeaderText & vbNewLine & "(" & GetCustomDisplayUnit(UnitType, LocalUnits) & ")"
        Else
            HeaderText = mvarHeaderText
        End If

        Exit Function
ErrHandler:
        HandleError(True, "HeaderText", Err.Number, Err.Description, MODULE_NAME)
    End Function

    Friend Sub SetHeaderText(ByRef vdata As String)

        mvarHeaderText = vdata

    End Sub

    Friend ReadOnly Property HeaderNoUnits() As String
        Get

            HeaderNoUnits = mvarHeaderText

        End Get
    End Property

    ''' <summary>
    ''' Default property, so obj(units) reads this. A blank line separates the header from the
    ''' units. If the handler aborts or ignores, the result is Nothing; TryAgain reruns the whole
    ''' Get.
    ''' </summary>
    Default Friend ReadOnly Property HeaderText2LineFeeds(ByVal LocalUnits As String) As String
        Get
            If EXE_Mode Then
                On Error GoTo ErrHandler
            End If
TryAgain:

            If UnitsExist(LocalUnits) Then
                HeaderText2LineFeeds = mvarHeaderText & vbNewLine & vbNewLine & "(" & GetCustomDisplayUnit(UnitType, LocalUnits) & ")"
            Else
                HeaderText2LineFeeds = mvarHeaderText
            End If

            Exit Property
ErrHandler:
            Select Case HandleError(True, "HeaderText", Err.Number, Err.Description, MODULE_NAME)
                Case ErrorAction.Abort
                Case ErrorAction.TryAgain
                    GoTo TryAgain
                Case ErrorAction.Ignore, ErrorAction.IgnoreAndLogException
            End Select

        End Get
    End Property

    Friend ReadOnly Property HeaderText3Lines(ByVal LocalUnits As String) As String
        Get
            If EXE_Mode Then
                On Error GoTo ErrHandler
            End If

            Dim StrPart1 As String
            Dim StrPart2 As String
            ' With units, the result is always three lines, even when the second part is empty.
            SplitTextInTwo(mvarHeaderText, StrPart1, StrPart2)

            If UnitsExist(LocalUnits) Then
                HeaderText3Lines = StrPart1 & vbNewLine & StrPart2 & vbNewLine & "(" & GetCustomDisplayUnit(UnitType, LocalUnits) & ")"
            Else
                ' Without units, an empty second part drops the line break so no blank line trails
                ' the header.
                If StrPart2.Length = 0 Then
                    HeaderText3Lines = StrPart1
                Else
                    HeaderText3Lines = StrPart1 & vbNewLine & StrPart2
                End If

            End If

            Exit Property
ErrHandler:
            HandleError(True, "HeaderText3Lines", Err.Number, Err.Description, MODULE_NAME)
        End Get
    End Property

End Class
