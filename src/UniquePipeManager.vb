' Keeps one UniquePipe per distinct material, size and type combination and maps each incoming
' pipe onto it. AddPipe builds the combination string and finds or creates the matching entry. It
' then merges cost database selections from either an optimization size range or the pipe object,
' and registers the pipe number. Entries live in a 1-based array bounded by mvarNumUniquePipes,
' and callers reach them through the default UniquePipe property.
Option Strict Off
Option Explicit On
Friend Class UniquePipeManager

	Private mvarNumUniquePipes As Integer
	Private mvarUniquePipe() As UniquePipe

  ''' <summary>
  ''' Linear search from StartAt for an exact MSTString match; returns 0 when nothing matches or the
  ''' list is empty.
  ''' </summary>
  Friend Function GetUniquePipeIndex(ByRef MSTString As String, ByRef StartAt As Integer) As Integer
    If EXE_Mode Then On Error Resume Next

    Dim I As Integer
    Dim Index As Integer

    Index = 0
    For I = StartAt To mvarNumUniquePipes
      If mvarUniquePipe(I).MSTString = MSTString Then
        Index = I
        Exit For
      End If
    Next I

    GetUniquePipeIndex = Index

  End Function

  Friend ReadOnly Property NumUniquePipes() As Integer
    Get
      NumUniquePipes = mvarNumUniquePipes
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing for indexes outside 1 to NumUniquePipes.
  ''' </summary>
  Default Friend ReadOnly Property UniquePipe(ByVal Index As Integer) As UniquePipe
    Get
      If EXE_Mode Then On Error Resume Next

      UniquePipe = Nothing
      If (Index > 0 And Index <= mvarNumUniquePipes) Then
        UniquePipe = mvarUniquePipe(Index)
      End If

    End Get
  End Property

	Private Sub Class_Initialize_Renamed()
		mvarNumUniquePipes = 0
	End Sub
	Friend Sub New()
		Class_Initialize_Renamed()
	End Sub
	''' <summary>
	''' Releases the entries from last to first and drops the array itself, whereas Clear keeps the
	''' array.
	''' </summary>
	Private Sub Class_Terminate_Renamed()

		Dim I As Integer
		For I = mvarNumUniquePipes To 1 Step -1
      mvarUniquePipe(I) = Nothing
		Next I
    mvarUniquePipe = Nothing
		mvarNumUniquePipes = 0
	End Sub
	''' <summary>
	''' Returns the 1-based index of the unique pipe that now holds PipeNumber. A negative
	''' PipeNumber selects Optimization_Mod.PipeSizeRange(-PipeNumber) as the source of cost
	''' databases; otherwise PipeObj(PipeIndex) supplies them.
	''' </summary>
	Friend Function AddPipe(ByRef MatName As String, ByRef MatSize As String, ByRef MatType As String, ByRef PipeNumber As Integer, ByRef PipeIndex As Integer) As Integer
    If EXE_Mode Then On Error Resume Next

    Dim MSTString As String
    Dim Index As Integer
    Dim I, J As Integer
    Dim StartAt As Integer
    Dim costDBDesc As String
    Dim PipeObject As Pipe_Cls

    MSTString = Pipe_Mod.BuildMSTString(MatName, MatSize, MatType)

    Index = -1
    StartAt = 1
    ' GetUniquePipeIndex never returns a negative value, so this body runs exactly once. On a
    ' match, the source's databases are merged into the existing entry, and AddCostDB drops any
    ' duplicates.
    Do While Index < 0
      Index = GetUniquePipeIndex(MSTString, StartAt)
      StartAt = Index + 1
      If (PipeNumber < 0) And (Index > 0) Then

        'Pipe is from PipeSizeRange
        J = -PipeNumber

        With Optimization_Mod.PipeSizeRange(J)

          For I = 1 To .NumCostDBsUsed
            'Add to unique pipe
            mvarUniquePipe(Index).AddCostDB(.CostDBDesc(I))
          Next I
        End With
      ElseIf Index > 0 Then
        'Pipe data for index J is from the pipe object PropertyDB

        'Do only if there is an actual index J

        PipeObject = PipeObj(PipeIndex)

        For I = 1 To PipeObject.NumCostDBsUsed()
          costDBDesc = PipeObject.CostDBDesc(I)
          mvarUniquePipe(Index).AddCostDB(costDBDesc)
        Next I

        PipeObject = Nothing

      End If
    Loop

    ' A new entry gets its databases and mass only here; an existing entry keeps the mass computed
    ' when it was created.
    If Index = 0 Then

      mvarNumUniquePipes = mvarNumUniquePipes + 1
      'UPGRADE_WARNING: Lower bound of array mvarUniquePipe was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AA7A-403D-9CDA-505587DC1286"'
      ReDim Preserve mvarUniquePipe(mvarNumUniquePipes)
      mvarUniquePipe(mvarNumUniquePipes) = New UniquePipe
      Index = mvarNumUniquePipes
      With mvarUniquePipe(mvarNumUniquePipes)
        If PipeNumber < 0 Then

          J = -PipeNumber
          For I = 1 To Optimization_Mod.PipeSizeRange(J).NumCostDBsUsed
            .AddCostDB(Optimization_Mod.PipeSizeRange(J).CostDBDesc(I))
          Next I

        Else
          For I = 1 To PipeObj(PipeIndex).NumCostDBsUsed()
            .AddCostDB(PipeObj(PipeIndex).CostDBDesc(I))
          Next I
        End If

        'Set density of pipe
        .SetMassValue(MatName, MatSize, MatType)

      End With
    End If

    I = mvarUniquePipe(Index).AddPipe(MSTString, MatName, MatSize, MatType, PipeNumber)

    If I > 0 Then
      AddPipe = 0
    Else
      AddPipe = Index
    End If

  End Function

  ''' <summary>
  ''' Drops the references and resets the count; the array keeps its length and is resized by the
  ''' next AddPipe.
  ''' </summary>
  Friend Sub Clear()
    If EXE_Mode Then On Error Resume Next

    Dim I As Integer

    For I = mvarNumUniquePipes To 1 Step -1
      mvarUniquePipe(I) = Nothing
    Next
    mvarNumUniquePipes = 0

  End Sub

End Class
