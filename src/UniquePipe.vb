' Groups everything shared by pipes of one material, size and type combination: the pipe numbers
' that use it, the cost databases to draw prices from, collected cost items, additional loss IDs
' and the mass per foot of pipe wall. Every list is a 1-based array whose element 0 is unused.
' Each list grows by one with ReDim Preserve and has its own count field, and the counts, not the
' array lengths, bound the loops and properties. In the cost database list, the single entry
' "%ALL%" means every database. UniquePipeManager creates these objects, seeds their cost
' databases, calls SetMassValue once and then calls AddPipe for each member pipe.
Option Strict Off
Option Explicit On
Friend Class UniquePipe
  Friend MSTString As String
  Friend MaterialName As String
  Friend MaterialSize As String
  Friend MaterialType As String
  Friend PipeOptimized As Boolean
  Friend CostDataAvailable As Boolean

  Private mvarNumCostDBsUsed As Integer
  ''' <summary>
  ''' Descriptions of the selected cost databases, 1-based; a lone "%ALL%" entry stands for all of
  ''' them.
  ''' </summary>
  Private mvarCostDBDesc() As String

  Private mvarNumPipes As Integer
  Private mvarPipeNumbers() As Integer

  Private mvarNumCostItems As Integer
  Private mvarCostItem() As CostItem

  ''' <summary>
  ''' Mass of the pipe wall per foot of length in lbm, set by SetMassValue; 0 when the material
  ''' lookup fails.
  ''' </summary>
  Friend LbmMassPerFt As Single

  Private mvarNumAddLossIDs As Integer
  Private mvarAddLossID() As Integer

  ''' <summary>
  ''' Adds a database description once. "%ALL%" replaces the whole list with that one entry, and
  ''' while it is the only entry any specific description is ignored, since it is already covered.
  ''' </summary>
  Friend Sub AddCostDB(ByRef DBDesc As String)

    Dim I, Index As Integer

    If DBDesc = "%ALL%" Then

      mvarNumCostDBsUsed = 1
      ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
      mvarCostDBDesc(mvarNumCostDBsUsed) = DBDesc

    Else

      If mvarNumCostDBsUsed = 1 Then
        If mvarCostDBDesc(1) = "%ALL%" Then
          Exit Sub
        Else
          ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
        End If
      End If

      ' The linear search keeps the list free of duplicates; for example, adding "B" to ["A","B"]
      ' leaves the count at 2.
      Index = 0
      For I = 1 To mvarNumCostDBsUsed
        If mvarCostDBDesc(I) = DBDesc Then
          Index = I
          Exit For
        End If
      Next I

      If Index = 0 Then
        mvarNumCostDBsUsed = mvarNumCostDBsUsed + 1
        ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
        mvarCostDBDesc(mvarNumCostDBsUsed) = DBDesc
      End If


    End If

  End Sub

  Friend Function IsAllCostDBsSelected() As Boolean

    IsAllCostDBsSelected = False
    If mvarNumCostDBsUsed = 1 Then
      If mvarCostDBDesc(1) = "%ALL%" Then
        IsAllCostDBsSelected = True
      End If
    End If

  End Function

  ''' <summary>
  ''' While "%ALL%" is selected, any description counts as used, including ones never added.
  ''' </summary>
  Friend Function IsCostDBUsed(ByRef DBDesc As String) As Boolean

    Dim I, Index As Integer

    If IsAllCostDBsSelected() Then
      Index = 1
    Else
      Index = 0
      For I = 1 To mvarNumCostDBsUsed
        If mvarCostDBDesc(I) = DBDesc Then
          Index = I
          Exit For
        End If
      Next I
    End If

    IsCostDBUsed = Index > 0

  End Function

  ''' <summary>
  ''' Removes an entry by moving the last entry into the freed slot, so order is not kept: removing
  ''' "A" from ["A","B","C"] gives ["C","B"]. Unknown descriptions are ignored.
  ''' </summary>
  Friend Sub RemoveCostDB(ByRef DBDesc As String)

    Dim I, Index As Integer

    Index = 0
    For I = 1 To mvarNumCostDBsUsed
      If mvarCostDBDesc(I) = DBDesc Then
        Index = I
        Exit For
      End If
    Next I

    If Index > 0 Then
      mvarCostDBDesc(Index) = mvarCostDBDesc(mvarNumCostDBsUsed)
      mvarNumCostDBsUsed = mvarNumCostDBsUsed - 1
      ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
    End If

  End Sub

  ''' <summary>
  ''' After this the count is 0, so CostDBDesc returns vbNullString for every index and the next
  ''' AddCostDB starts a new array.
  ''' </summary>
  Friend Sub ClearAllCostDBs()

    mvarNumCostDBsUsed = 0
    Erase mvarCostDBDesc

  End Sub

  ''' <summary>
  ''' Out-of-range indexes, including 0, yield vbNullString rather than an error.
  ''' </summary>
  Default Friend ReadOnly Property CostDBDesc(ByVal Index As Integer) As String
    Get
      CostDBDesc = vbNullString
      If Index > 0 And Index <= mvarNumCostDBsUsed Then
        CostDBDesc = mvarCostDBDesc(Index)
      End If
    End Get
  End Property

  Friend ReadOnly Property NumCostDBsUsed() As Integer
    Get
      NumCostDBsUsed = mvarNumCostDBsUsed
    End Get
  End Property

  ''' <summary>
  ''' Out-of-range indexes return the Integer default of 0.
  ''' </summary>
  Friend ReadOnly Property AddLossID(ByVal Index As Integer) As Integer
    Get
      If Index > 0 And Index <= mvarNumAddLossIDs Then
        AddLossID = mvarAddLossID(Index)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Get returns Nothing and Set does nothing for indexes outside 1 to NumCostItems; new items must
  ''' be added through AddCost.
  ''' </summary>
  Friend Property CostItem(ByVal Index As Integer) As CostItem
    Get
      If EXE_Mode Then On Error Resume Next

      CostItem = Nothing
      If (Index > 0 And Index <= mvarNumCostItems) Then
        CostItem = mvarCostItem(Index)
      End If

    End Get
    Set(ByVal Value As CostItem)
      If EXE_Mode Then On Error Resume Next

      If (Index > 0 And Index <= mvarNumCostItems) Then
        mvarCostItem(Index) = Value
      End If

    End Set
  End Property

  Friend ReadOnly Property NumAddLossIDs() As Integer
    Get

      NumAddLossIDs = mvarNumAddLossIDs

    End Get
  End Property

  Friend ReadOnly Property NumCostItems() As Integer
    Get

      NumCostItems = mvarNumCostItems

    End Get
  End Property

  Friend ReadOnly Property NumPipes() As Integer
    Get
      NumPipes = mvarNumPipes
    End Get
  End Property

  ''' <summary>
  ''' Returns 0 for an index outside 1 to NumPipes.
  ''' </summary>
  Friend ReadOnly Property PipeNumber(ByVal Index As Integer) As Integer
    Get
      If EXE_Mode Then On Error Resume Next

      If (Index > 0 And Index <= mvarNumPipes) Then
        PipeNumber = mvarPipeNumbers(Index)
      Else
        PipeNumber = 0
      End If

    End Get
  End Property

  ''' <summary>
  ''' Returns the 1-based position of NewID and appends it only when it is not already present, so
  ''' the IDs stay unique.
  ''' </summary>
  Friend Function AddNewAddLossID(ByRef NewID As Integer) As Integer

    If EXE_Mode Then On Error Resume Next

    Dim I, Index As Integer

    Index = 0
    For I = 1 To mvarNumAddLossIDs
      If mvarAddLossID(I) = NewID Then
        Index = I
        Exit For
      End If
    Next

    If Index = 0 Then
      mvarNumAddLossIDs = mvarNumAddLossIDs + 1
      'UPGRADE_WARNING: Lower bound of array mvarAddLossID was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AA7A-403D-9CDA-505587DC1286"'
      ReDim Preserve mvarAddLossID(mvarNumAddLossIDs)
      mvarAddLossID(mvarNumAddLossIDs) = NewID
      Index = mvarNumAddLossIDs
    End If

    AddNewAddLossID = Index

  End Function

  ''' <summary>
  ''' Records PipeNumber once but overwrites the shared material fields on every call. A negative
  ''' number marks the group as optimized, and nothing here resets that flag. No return value is
  ''' assigned, so callers receive 0.
  ''' </summary>
  Friend Function AddPipe(ByRef LocalMSTString As String, ByRef MatName As String, ByRef MatSize As String, ByRef MatType As String, ByRef PipeNumber As Integer) As Integer
    If EXE_Mode Then On Error Resume Next

    Dim Found As Boolean
    Dim I, Index As Integer

    Found = False
    For I = 1 To mvarNumPipes
      If mvarPipeNumbers(I) = PipeNumber Then
        Found = True
        Exit For
      End If
    Next I

    If Not Found Then
      mvarNumPipes = mvarNumPipes + 1
      ReDim Preserve mvarPipeNumbers(mvarNumPipes)
      mvarPipeNumbers(mvarNumPipes) = PipeNumber
    End If

    MSTString = LocalMSTString
    MaterialName = MatName
    MaterialSize = MatSize
    MaterialType = MatType

    If PipeNumber < 0 Then PipeOptimized = True

  End Function

  ''' <summary>
  ''' Parses one number from MSTString by the positions of its "S" and "T" markers, using zero-based
  ''' IndexOf and skipping the first character. For M12S3T4, part 1 is Substring(1, 2) = "12", part
  ''' 2 is Substring(4, 1) = "3" and part 3 is Substring(6, 1) = "4". Only parts 1 to 3 are handled.
  ''' </summary>
  Friend Function GetMSTPartIndex(ByRef PartLocation As Integer) As Integer

    If EXE_Mode Then On Error Resume Next

    Dim StartIndex As Integer
    Dim Length As Integer
    Dim Temp As String

    If PartLocation = 1 Then
      StartIndex = 1
      Length = MSTString.IndexOf("S") - StartIndex
    ElseIf PartLocation = 2 Then
      StartIndex = MSTString.IndexOf("S") + 1
      Length = MSTString.IndexOf("T") - StartIndex
    ElseIf PartLocation = 3 Then
      StartIndex = MSTString.IndexOf("T") + 1
      Length = MSTString.Length - StartIndex
    End If
    Temp = MSTString.Substring(StartIndex, Length)
    GetMSTPartIndex = CInteger(Temp, False)

  End Function

  ''' <summary>
  ''' Computes LbmMassPerFt as wall cross-section area in square feet times density in lbm/ft3. The
  ''' dimensions come from PipeMaterialList through the indexes that GetPipeMST resolves.
  ''' </summary>
  Friend Sub SetMassValue(ByRef MatName As String, ByRef MatSize As String, ByRef MatType As String)

    If EXE_Mode Then On Error Resume Next

    Dim InsideA, InsideD, Density, WallThickness As Single

    Dim MatIndex, MatSizeIndex, MatTypeIndex As Integer
    Dim mstPath As String
    Dim DensityUnits As String

    Pipe_Mod.GetPipeMST(MatName, MatSize, MatType, MatIndex, MatSizeIndex, MatTypeIndex)

    ' If any index is unresolved, the mass is set to 0 and the method returns before the geometry
    ' lists are indexed.
    If (MatIndex > 0 And MatSizeIndex > 0 And MatTypeIndex > 0) Then


      DensityUnits = PipeMaterialList(MatIndex).PropertyUnits(ePROPERTY.Density)

      ' Density is the constant term of the density curve fit; with unrecognised units it stays 0,
      ' so the mass ends up 0.
      If (UnitsExist(DensityUnits)) Then
        Density = PipeMaterialList(MatIndex).CurveFitConstant(ePROPERTY.Density, 0) * Convert_To_lbm_ft3(DensityUnits)
      End If

    Else

      LbmMassPerFt = 0
      Exit Sub

    End If

    InsideA = 0
    Select Case PipeMaterialList(MatIndex).Geometry
      Case 0 'Cylinder
        With PipeMaterialList(MatIndex).PipeSize(MatSizeIndex).PipeType(MatTypeIndex)
          InsideD = .ID * Convert_To_Feet(.IDUnits)
          ' Annulus area is pi/4 times (OD squared minus ID squared), with OD = ID + 2 × wall. For
          ' ID 1 ft and wall 0.1 ft, 0.7854 × (1.44 − 1) ≈ 0.3456 ft², so a density of 500 lbm/ft3
          ' yields about 172.8 lbm/ft.
          InsideA = 0.785398175 * ((InsideD + 2 * .WallThicknessFeet) ^ 2 - InsideD ^ 2)
        End With
      Case 4 'Non-Cylinder
        With PipeMaterialList(MatIndex).PipeSize(MatSizeIndex).PipeType(MatTypeIndex)
          ' Rectangular shell area, equal to (a + 2t)(b + 2t) − ab for inner sides a and b and
          ' wall t.
          InsideA = (2 * .NonCylinder1 * Convert_To_Feet(.NonCylinder1Units) * .WallThicknessFeet) + (2 * .NonCylinder2 * Convert_To_Feet(.NonCylinder2Units) * .WallThicknessFeet) + (4 * .WallThicknessFeet ^ 2)
        End With
    End Select

    ' Geometries other than 0 and 4 leave the area at 0, so the mass is 0.
    LbmMassPerFt = InsideA * Density

  End Sub

  Private Sub Class_Initialize_Renamed()
    mvarNumPipes = 0
    PipeOptimized = False
    CostDataAvailable = False
  End Sub
  ''' <summary>
  ''' Starts with no pipes and both flags False.
  ''' </summary>
  Friend Sub New()
    Class_Initialize_Renamed()
  End Sub

  Private Sub Class_Terminate_Renamed()

    If EXE_Mode Then On Error Resume Next

    Erase mvarPipeNumbers

    Dim I As Integer

    For I = 1 To mvarNumCostItems
      mvarCostItem(I) = Nothing
    Next I

  End Sub
  ''' <summary>
  ''' With AllowOnlyUniqueCosts, an item with the same CostID is replaced in place; otherwise every
  ''' call appends, so CostIDs can repeat.
  ''' </summary>
  Friend Sub AddCost(ByRef LocalCostItem As CostItem, Optional ByRef AllowOnlyUniqueCosts As Boolean = False)

    If EXE_Mode Then On Error Resume Next

    Dim I, Index As Integer

    Index = 0

    If AllowOnlyUniqueCosts Then
      For I = 1 To mvarNumCostItems
        If mvarCostItem(I).CostID = LocalCostItem.CostID Then
          Index = I
          Exit For
        End If
      Next I
    End If

    If Index = 0 Then
      mvarNumCostItems = mvarNumCostItems + 1
      'UPGRADE_WARNING: Lower bound of array mvarCostItem was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AA7A-403D-9CDA-505587DC1286"'
      ReDim Preserve mvarCostItem(mvarNumCostItems)
      mvarCostItem(mvarNumCostItems) = LocalCostItem
    Else
      mvarCostItem(Index) = LocalCostItem
    End If

  End Sub

End Class
