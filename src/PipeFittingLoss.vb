Friend Class PipeFittingLoss

#Region "*******    Constants, Enums, Type Definitions and Member Variables    *******"

    Private mvarNumAddLosses As Integer     'local var to hold number of additional losses
    Private mvarCategory() As FittingLossItem.addlossCatEnum
    Private mvarID() As Integer
    Private mvarQuantity() As Integer
    Private mvarAngle() As Single
    Private mvarAreaRatio() As Single
    Private mvarLossIndex() As Integer
    Private mvarLossValue() As Single
    Private mvarLossIsDynamic() As Boolean
    Friend AllKsAreSet As Boolean '...see code below
    Private mvarSumStaticK As Single

#End Region

#Region "*******    Local Supporting Functions    *******"
    Friend Function BuildLossString() As String
        'Local variable declarations
        Dim Index As Integer
        Dim LocalString As String

        ' In EXE_Mode, any runtime error skips the failing statement and execution continues, so a
        ' bad index gives a partial result rather than an exception.
        If EXE_Mode Then On Error Resume Next

        LocalString = ""
        ' Rows are written space-separated as ID:Quantity. Special rows append :Angle:AreaRatio,
        ' formatted through CDecimalWrite. Ordinary rows 12×2 and 5×1 give "12:2 5:1".
        For Index = 1 To mvarNumAddLosses
            If Not String.IsNullOrEmpty(LocalString) Then LocalString = LocalString & " "
            LocalString = LocalString & CStr(mvarID(Index)) & ":" & CStr(mvarQuantity(Index))
            If mvarCategory(Index) = FittingLossItem.addlossCatEnum.addlossCatSpecial Then
                LocalString = LocalString & ":" & CDecimalWrite(CStr(mvarAngle(Index))) & ":" & CDecimalWrite(CStr(mvarAreaRatio(Index)))
            End If
        Next Index

        BuildLossString = LocalString

    End Function
#End Region

#Region "*******    Insertion, Removal and Calculation Procedures    *******"
    Friend Sub AddNewLoss(ByRef LocalCat As FittingLossItem.addlossCatEnum, ByRef LocalID As Integer, ByRef LocalQuantity As Integer, ByRef LocalAngle As Single, ByRef LocalAreaRatio As Single, ByRef LocalLossIndex As Integer)
        'Adds a new local addon loss quantity, checking for previous definitions of the same loss and combining quantities if necessary
        'Local variable declarations
        Dim Index As Integer
        Dim InPipe As Integer

        If EXE_Mode Then On Error Resume Next

        'Always use the passed loss index, as the loss index may change as different options are cycled through

        'Check if this loss type is already applied to this pipe
        If LocalID = -1 Then
            InPipe = 0
        Else
            InPipe = GetLossIndexInPipe(LocalID)
        End If
        ' A new row is created when the ID is not already on this pipe, and also for every special
        ' entry other than 800. So special area-change entries are never merged. An ID of -1
        ' always gets a new row.
        If (InPipe = 0) Or (LocalCat = FittingLossItem.addlossCatEnum.addlossCatSpecial And Not LocalID = 800) Then
            'No, it is not, add a new loss index
            mvarNumAddLosses = mvarNumAddLosses + 1

            ' The arrays are 1-based. Element 0 is never used, so each upper bound equals the row
            ' count.
            ReDim Preserve mvarCategory(mvarNumAddLosses)
            ReDim Preserve mvarID(mvarNumAddLosses)
            ReDim Preserve mvarQuantity(mvarNumAddLosses)
            ReDim Preserve mvarAngle(mvarNumAddLosses)
            ReDim Preserve mvarAreaRatio(mvarNumAddLosses)
            ReDim Preserve mvarLossIndex(mvarNumAddLosses)
            ReDim Preserve mvarLossValue(mvarNumAddLosses)
            ReDim Preserve mvarLossIsDynamic(mvarNumAddLosses)

            Index = mvarNumAddLosses

            mvarQuantity(Index) = 0
            mvarAngle(Index) = 0
        Else
            Index = InPipe
        End If

        mvarCategory(Index) = LocalCat
        mvarID(Index) = LocalID
        ' An ID 800 special entry is kept as a single row with quantity 1. Its angle field holds a
        ' K value, and each new addition is summed into it: adding 0.5 and then 0.3 leaves one row
        ' with angle 0.8.
        If LocalCat = FittingLossItem.addlossCatEnum.addlossCatSpecial And LocalID = 800 Then
            mvarQuantity(Index) = 1
            mvarAngle(Index) = mvarAngle(Index) + LocalAngle
        Else
            ' For ordinary entries, quantities accumulate and the angle is replaced. Adding ID 12
            ' with quantity 2 and then with quantity 3 leaves one row with quantity 5.
            mvarQuantity(Index) = mvarQuantity(Index) + LocalQuantity
            mvarAngle(Index) = LocalAngle
        End If
        mvarAreaRatio(Index) = LocalAreaRatio
        mvarLossIndex(Index) = LocalLossIndex
        ' A loss value of -1 marks the value as not precomputed. Only ID 800 rows with an area
        ' ratio of -1 store their K here.
        mvarLossValue(Index) = -1
        mvarLossIsDynamic(Index) = False 'Assume by default

        If mvarCategory(Index) = FittingLossItem.addlossCatEnum.addlossCatSpecial Then
            If mvarID(Index) = 800 Then
                If mvarAreaRatio(Index) = -1 Then mvarLossValue(Index) = mvarAngle(Index)
            End If
        Else
            If LocalLossIndex > 0 Then
                ' Only ordinary rows that have a positive loss index can be dynamic. The flag is
                ' taken from the shared loss item each time the row is added or merged.
                mvarLossIsDynamic(Index) = AddLossMgr.AddLossItem(LocalLossIndex).IsDynamicK
            End If
        End If

    End Sub

    Private Function GetLossIndexInPipe(ByRef LocalID As Integer) As Integer
        'Looks in this pipe's collection of private add losses for the passed ID
        'Local variable declaration
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        ' 0 means not found. Valid rows start at 1, and the first matching row wins.
        GetLossIndexInPipe = 0 'Loss is not applied to this pipe
        For Index = 1 To mvarNumAddLosses
            If mvarID(Index) = LocalID Then
                'Loss is applied to this pipe and has a loss index of....
                GetLossIndexInPipe = Index
                Exit For
            End If
        Next Index

    End Function

    Friend Function AreAllLossesStatic() As Boolean
        'Returns True if all additional losses for this pipe are static
        Dim i As Integer

        AreAllLossesStatic = True 'Assume no dynamic losses
        For i = 1 To mvarNumAddLosses
            If mvarLossIsDynamic(i) Then
                AreAllLossesStatic = False
                Exit For
            End If
        Next i

    End Function

    Friend Function CalcSpecialAddLoss(ByRef PipeSpecificLossIndex As Integer) As Single
        'Calculates and returns the loss associated with the passed addloss collection index
        If EXE_Mode Then On Error Resume Next

        ' An ID not listed here leaves the result at 0.
        Select Case mvarID(PipeSpecificLossIndex)
            'Pipe Size changes by area ratio
            Case 1
                ' The angle is converted to a whole number with CInt, so a fractional angle is
                ' rounded before the area-change lookup.
                CalcSpecialAddLoss = Calc_PipeAreaChange_K(mvarID(PipeSpecificLossIndex), CInt(mvarAngle(PipeSpecificLossIndex)), mvarAreaRatio(PipeSpecificLossIndex))
                CalcSpecialAddLoss = CalcSpecialAddLoss * mvarQuantity(PipeSpecificLossIndex)
            Case 2
                CalcSpecialAddLoss = Calc_PipeAreaChange_K(mvarID(PipeSpecificLossIndex), CInt(mvarAngle(PipeSpecificLossIndex)), mvarAreaRatio(PipeSpecificLossIndex))
                CalcSpecialAddLoss = CalcSpecialAddLoss * mvarQuantity(PipeSpecificLossIndex)
            Case 3
                ' Cases 3 and 4 scale the K by the inverse square of the area ratio. A ratio of
                ' 0.5 multiplies the K by 4.
                CalcSpecialAddLoss = Calc_PipeAreaChange_K(mvarID(PipeSpecificLossIndex), CInt(mvarAngle(PipeSpecificLossIndex)), mvarAreaRatio(PipeSpecificLossIndex)) / (mvarAreaRatio(PipeSpecificLossIndex) ^ 2)
                CalcSpecialAddLoss = CalcSpecialAddLoss * mvarQuantity(PipeSpecificLossIndex)
            Case 4
                CalcSpecialAddLoss = Calc_PipeAreaChange_K(mvarID(PipeSpecificLossIndex), CInt(mvarAngle(PipeSpecificLossIndex)), mvarAreaRatio(PipeSpecificLossIndex)) / (mvarAreaRatio(PipeSpecificLossIndex) ^ 2)
                CalcSpecialAddLoss = CalcSpecialAddLoss * mvarQuantity(PipeSpecificLossIndex)
                'Static K Loss
            Case 800
                ' The 800 K is returned without multiplying by quantity, which is always 1 for
                ' this ID.
                CalcSpecialAddLoss = mvarAngle(PipeSpecificLossIndex)
                'Dynamic K Loss
            Case 801
                CalcSpecialAddLoss = -1
        End Select

    End Function

    Friend Function CalcTotalK(ByRef CalcDynamicLossesOnly As Boolean, ByRef PipeIndex As Integer, Optional ByRef InputPipeDia As Single = 0, Optional ByRef InputPipeFlow As Double = 0) As Single
        'Accumulates the total K added by loss definitions to the pipe and returns the value
        'CalcDynamicLossesOnly ...if true, calculations will occur only for dynamic Ks.  Static Ks will use the value from the previously calculated sum of Ks
        'Local variable declarations and Notes
        Dim LocalPipeDia As Single
        Dim IsDynamic As Boolean
        Dim LocalLoss As Single
        Dim CumulativeLoss As Single
        Dim Index As Integer
        Dim CurrentAddLoss As FittingLossItem
        'This code starts by doing a Quick Mode...skipping calculations if possible
        'AllKsAreSet determines if all static K losses have been calculated for this pipe
        'Once set, the sum of static Ks is stored in mvarSumStaticK.  As long as there is no dynamic K, the loss
        'is considered to be set, and not recalculated.
        'If the Quick Mode is not possible, the sub will first accumulate the sum of static K losses,
        'storing that value in mvarSumStaticK.
        'The order of loss calculations is irrelevant, as the calculations are a simple sum of the K losses.
        'But now, all K's are ultimately calculated in the one loop.

        If EXE_Mode Then On Error Resume Next

        ' AllKsAreSet is only set True by a full pass that found no dynamic rows. In that case the
        ' stored static sum is the whole total and can be returned without looping.
        If AllKsAreSet And CalcDynamicLossesOnly Then
            CalcTotalK = mvarSumStaticK
            Exit Function
        End If

        IsDynamic = False 'assume no dynamic K's
        CumulativeLoss = 0 'Cumulative static and dynamic Ks
        ' The static sum is rebuilt only on a full pass. A dynamic-only pass adds the stored sum,
        ' so a full pass must run first for that sum to be current.
        If Not CalcDynamicLossesOnly Then mvarSumStaticK = 0 'no static Ks

        'Get the IDs diameter for this pipe
        If PipeIndex = -1 Then
            LocalPipeDia = InputPipeDia
        Else
            'First, use the last completed calculation value for diameter
            LocalPipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
            'If this is the first time through, this value will be zero
            If LocalPipeDia = 0 Then
                'Now use the input diameter, which also may be zero, depending on the pipe type
                LocalPipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInput)
            End If
        End If

        ' The loop sums both static and dynamic rows into CumulativeLoss. Static rows also feed
        ' mvarSumStaticK for later quick returns.
        For Index = 1 To mvarNumAddLosses
            'Check if we are doing static or dynamic calculations
            If mvarLossIsDynamic(Index) Or Not CalcDynamicLossesOnly Then
                'Add the loss from this loss
                LocalLoss = 0
                Select Case mvarCategory(Index)
                    Case FittingLossItem.addlossCatEnum.addlossCatSpecial
                        LocalLoss = CalcSpecialAddLoss(Index) 'local function
                        If mvarID(Index) = 801 And LocalLoss = -1 Then LocalLoss = 0
                    Case Else
                        If mvarLossIndex(Index) > 0 Then
                            CurrentAddLoss = AddLossMgr.AddLossItem(mvarLossIndex(Index))
                            With CurrentAddLoss
                                LocalLoss = .CalcLossForItem(-1, LocalPipeDia, InputPipeFlow)
                                LocalLoss = LocalLoss * mvarQuantity(Index)
                                ' Negative item results are counted as zero, so they never reduce
                                ' the total.
                                If LocalLoss < 0 Then LocalLoss = 0
                            End With
                        Else
                            LocalLoss = 0
                        End If
                End Select
                CumulativeLoss = CumulativeLoss + LocalLoss
                If mvarLossIsDynamic(Index) Then
                    IsDynamic = True
                Else
                    mvarSumStaticK = mvarSumStaticK + LocalLoss
                End If
            End If
        Next

        If CalcDynamicLossesOnly Then
            'Dynamic losses are always calculated when complete losses are calculated.
            'In this case, the sum of static losses has been calculated(AllKsAreSet = True)
            'The code here just adds the static total to the dynamic total (which is CumulativeLoss)
            CumulativeLoss = CumulativeLoss + mvarSumStaticK
        Else
            ' Any dynamic row forces a recalculation on each later call. Without dynamic rows,
            ' later dynamic-only calls return the stored static sum.
            If IsDynamic Then
                'A dynamic loss in this structure will be calculated at least twice, with the second call having CalcDynamicLossesOnly = true
                'Because there is dynamic loss associated with this loss collection, the loss needs to be calculated at every routing interval
                AllKsAreSet = False
            Else
                'Only static losses associated with this loss collection.  Once set, they will not change.  Setting this True
                'will result in the above portion of this calc to execute a Quick Mode of leaving the static K total alone
                AllKsAreSet = True
            End If
        End If

        CalcTotalK = CumulativeLoss

    End Function

    Friend Function CalcPipe3KLoss(ByRef PipeIndex As Integer, Optional ByRef InputPipeDia As Single = 0, Optional ByRef InputPipeFlow As Double = 0) As Single
        'Accumulates the total K added by dynamic loss definitions to the pipe and returns the value
        'Local variable declarations and Notes
        Dim LocalPipeDia As Single
        Dim IsDynamic As Boolean
        Dim LocalLoss As Single
        Dim CumulativeLoss As Single
        Dim Index As Integer
        Dim CurrentAddLoss As FittingLossItem

        If EXE_Mode Then On Error Resume Next

        IsDynamic = False 'assume no dynamic K's
        CumulativeLoss = 0 'Cumulative static and dynamic Ks

        'Get the IDs diameter for this pipe
        If PipeIndex = -1 Then
            LocalPipeDia = InputPipeDia
        Else
            'First, use the last completed calculation value for diameter
            LocalPipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
            'If this is the first time through, this value will be zero
            If LocalPipeDia = 0 Then
                'Now use the input diameter, which also may be zero, depending on the pipe type
                LocalPipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInput)
            End If
        End If

        For Index = 1 To mvarNumAddLosses
            If mvarLossIsDynamic(Index) Then
                LocalLoss = 0
                If mvarLossIndex(Index) > 0 Then
                    CurrentAddLoss = AddLossMgr.AddLossItem(mvarLossIndex(Index))
                    ' Only dynamic rows whose shared item comes from the Darby 3K source
                    ' contribute here. Other dynamic rows yield 0 after the quantity multiply.
                    If CurrentAddLoss.Source = FittingLossItem.addlossSourceEnum.addlossSourceDarby3K Then
                        LocalLoss = CurrentAddLoss.CalcLossForItem(PipeIndex, LocalPipeDia, InputPipeFlow)
                    End If
                    LocalLoss = LocalLoss * mvarQuantity(Index)
                    If LocalLoss < 0 Then LocalLoss = 0
                Else
                    LocalLoss = 0
                End If
                CumulativeLoss = CumulativeLoss + LocalLoss
            End If
        Next

        CalcPipe3KLoss = CumulativeLoss

    End Function
#End Region

#Region "*******    Item Level Procedures, Functions, and Property Set/Gets    *******"
    Friend Sub RemoveLoss(ByRef LossIndex As Integer)
        'Removes the private add loss identified by the passed keys from their collections
        'Local variable declarations
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        'Check for invalid loss index
        If LossIndex < 1 Or LossIndex > mvarNumAddLosses Then Exit Sub

        ' Later rows shift down one place, so row numbers held by callers for rows after the
        ' removed one become stale.
        For Index = LossIndex + 1 To mvarNumAddLosses
            mvarCategory(Index - 1) = mvarCategory(Index)
            mvarID(Index - 1) = mvarID(Index)
            mvarQuantity(Index - 1) = mvarQuantity(Index)
            mvarAngle(Index - 1) = mvarAngle(Index)
            mvarAreaRatio(Index - 1) = mvarAreaRatio(Index)
            mvarLossIndex(Index - 1) = mvarLossIndex(Index)
            mvarLossValue(Index - 1) = mvarLossValue(Index)
            mvarLossIsDynamic(Index - 1) = mvarLossIsDynamic(Index)
        Next Index

        mvarNumAddLosses = mvarNumAddLosses - 1
        ReDim Preserve mvarCategory(mvarNumAddLosses)
        ReDim Preserve mvarID(mvarNumAddLosses)
        ReDim Preserve mvarQuantity(mvarNumAddLosses)
        ReDim Preserve mvarAngle(mvarNumAddLosses)
        ReDim Preserve mvarAreaRatio(mvarNumAddLosses)
        ReDim Preserve mvarLossIndex(mvarNumAddLosses)
        ReDim Preserve mvarLossValue(mvarNumAddLosses)
        ReDim Preserve mvarLossIsDynamic(mvarNumAddLosses)

    End Sub

    Friend Sub ClearAllAddLosses()
        'Clears all the addlosses that have been applied to this pipe
        mvarNumAddLosses = 0
        mvarCategory = Nothing
        mvarID = Nothing
        mvarQuantity = Nothing
        mvarAngle = Nothing
        mvarAreaRatio = Nothing
        mvarLossIndex = Nothing
        mvarLossIsDynamic = Nothing
    End Sub

    ''' <summary>
    ''' This is the default property, so it returns the category enum as an Integer.
    ''' </summary>
    Default Friend ReadOnly Property LossCategory(ByVal Index As Integer) As Integer
        Get
            ' An index outside 1 to the count returns 0, the type default. The same holds for the
            ' other indexed properties.
            If Index > 0 And Index <= mvarNumAddLosses Then
                LossCategory = mvarCategory(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property LossID(ByVal Index As Integer) As Integer
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                LossID = mvarID(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property Quantity(ByVal Index As Integer) As Integer
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                Quantity = mvarQuantity(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property Angle(ByVal Index As Integer) As Single
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                Angle = mvarAngle(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property LossIndex(ByVal Index As Integer) As Integer
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                LossIndex = mvarLossIndex(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property AreaRatio(ByVal Index As Integer) As Single
        Get
            If Index > 0 And Index <= mvarNumAddLosses Then
                AreaRatio = mvarAreaRatio(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property NumAddLosses() As Integer
        Get
            NumAddLosses = mvarNumAddLosses
        End Get
    End Property

    Friend Sub ChangeAddLossQuantity(ByRef Index As Integer, ByRef ChangeBy As Integer)
        'Positive ChangeBy numbers for increases.  Negative ChangeBy numbers for decreases
        If EXE_Mode Then On Error Resume Next
        ' Quantity is clamped at 0, but the row stays in place. No bounds check is made here.
        mvarQuantity(Index) = mvarQuantity(Index) + ChangeBy
        If mvarQuantity(Index) < 0 Then mvarQuantity(Index) = 0
    End Sub

    Friend Sub ParseLossString(ByRef LossString As String, Optional ByRef AddToExisting As Boolean = False)
        'This Sub parses the typical factor and loss strings to determine the components assigned to the pipe.
        'The factor string is of the form "xx:y:zz:q" where xx is the component ID, y is the optional quantity
        'of that component to be added to the piping system, zz is the relevant geometric alignment code and
        'q is the ratio of the change in area.
        'Local variable declarations
        Dim PositionLocal As Integer
        Dim LocalLossID As Integer
        Dim LocalQuantity As Integer
        Dim LocalAngle As Single
        Dim LocalAreaRatio As Single
        Dim LocalCategory As FittingLossItem.addlossCatEnum
        Dim LocalLossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' Without AddToExisting, the parsed string replaces every current row. With it, parsed
        ' rows merge into the existing ones through AddNewLoss.
        If Not AddToExisting Then ClearAllAddLosses()

        ' An empty string leaves the pipe with no rows, unless AddToExisting kept the existing
        ' ones.
        If EmptyString(LossString) Then Exit Sub

        'Start the routine at the first root of the recipe
        PositionLocal = 1
        Do  'Step through all recipe components for this system
            'Get the next Added Loss ID and quantity
            'The call below will translate the ID read from the recipe to the latest ID defined in
            'the componentID file, and the quantity and angle are translated from the recipe file
            '   values to local values.  Local numbers can be globally changed.

            AddLossMgr.ParseLossString(PositionLocal, LossString, LocalCategory, LocalLossID, LocalQuantity, LocalAngle, LocalAreaRatio, LocalLossIndex)
            ' (^) The pipe's collection of addLosses is increased by the number specified in the Recipe file
            If LocalLossID > -1 Then
                'Add the FML objects to the collection of addlosses for the pipe
                AddNewLoss(LocalCategory, LocalLossID, LocalQuantity, LocalAngle, LocalAreaRatio, LocalLossIndex)
            End If
        Loop Until LocalLossID < 0  'Routine will exit if this is the last factor for this system
    End Sub
#End Region

#Region "Class Initialize"
    Private Sub Class_Initialize_Renamed()
        ' A new object starts with no rows.
        ClearAllAddLosses()
    End Sub

    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
#End Region

End Class
