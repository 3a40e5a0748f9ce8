' Exposes control, efficiency, impeller and naming properties of Pump, and removes constraint
' names from the pump's constraint list. The efficiency value and its units share a derived
' decimal that either setter recomputes. Impeller ratio and size both depend on
' ImpellerVariationType, which decides how ImpellerData is read.
Option Strict Off

Partial Friend Class Pump

#Region "Variable Declarations"
#End Region

#Region "Implementation Part"
  Public ReadOnly Property PumpControlPressure( _
    Optional ByVal DynPressure as Single = 0 _
    ) As Single
    Get
      ' A zero ControlPressureStagnation ignores DynPressure; otherwise it is added, so a stored
      ' 50 with DynPressure 5 returns 55.
      If ControlPressureStagnation = 0 Then
        PumpControlPressure = mvarPumpControlPressure
      Else
        PumpControlPressure = mvarPumpControlPressure + DynPressure
      End If
    End Get
  End Property

  Public ReadOnly Property PumpControlFlow as Single
    Get
      PumpControlFlow = mvarPumpControlFlow
    End Get
  End Property

  Public Property ControlIfExceeded() as Integer
    Get
      ControlIfExceeded = mvarControlIfExceeded
    End Get
    Set(ByVal Value as Integer)
      ' The value is stored first, so UpdateControlSettings sees the new setting.
      mvarControlIfExceeded = Value
      ' Set graphic control variable
      Call Me.UpdateControlSettings()
    End Set
  End Property
  ReadOnly Property NumberSeriesPumps As Integer 
      get 
          ' A NumPumps of -3 gives 3 pumps in series; -1, 0 and positive counts all give 1.
          if NumPumps < -1 
              NumberSeriesPumps = System.Math.Abs( NumPumps )      
          else
              NumberSeriesPumps = 1
          End If 
        End Get 
    end property
  Public Property NominalEfficiency as Single 
    Get    
      NominalEfficiency = mvarNominalEfficiency 
    End Get
    Set (Value as single)
      mvarNominalEfficiency = Value     
      ' The decimal is refreshed only when UnitsExist accepts the units, so setting the value
      ' before the units leaves the decimal unchanged until the units arrive.
      If UnitsExist( mvarNominalEfficiencyUnits) Then
        mvarNominalEfficiencyDecimal = Me.NominalEfficiency * Convert_To_Decimal( Me.NominalEfficiencyUnits ) 
      End If       
    End Set
  End Property 
  Public Property NominalEfficiencyUnits as String
    Get
      NominalEfficiencyUnits = mvarNominalEfficiencyUnits 
    End Get 
    Set   (value as string)
      mvarNominalEfficiencyUnits = Value 
      If UnitsExist( mvarNominalEfficiencyUnits) Then
        mvarNominalEfficiencyDecimal = Me.NominalEfficiency * Convert_To_Decimal( Me.NominalEfficiencyUnits ) 
      End If      
    End Set
  End Property  
  Public ReadOnly Property ImpellerRatio() as Single
    get 
        ' Only type 1 treats ImpellerData as a ratio; a type outside 0 to 2 returns 0.
        Select Case ImpellerVariationType
            Case 0
                ImpellerRatio = 1
            Case 1
                ImpellerRatio = Me.ImpellerData 
            Case 2
                ImpellerRatio = 1
        End Select
    End Get
  End Property
  Public ReadOnly Property ImpellerSize() as Single
    get 
        ' Only type 2 reads ImpellerData as a size, taking its magnitude, so -10.5 gives 10.5;
        ' types 0 and 1 return -1.
        Select Case ImpellerVariationType
            Case 0
                ImpellerSize = -1 
            Case 1
                ImpellerSize = -1 
            Case 2
                ImpellerSize = Math.Abs(Me.ImpellerData)
        End Select
    End Get
  End Property
  Public ReadOnly Property ImpellerVariationType() as Integer
    Get 
      ImpellerVariationType = mvarImpellerVariationType      
    End Get
  End Property
  Public Property PumpListName() as String
    Get
        PumpListName = mvarPumpListName  
    End Get
    Set(value as string)
        If mvarPumpListName <> value Then 
        mvarPumpListName = Value 
        End If
        
    End Set
    end property
  Public Function RemoveConstraint(ByRef ConstraintName as String, ByRef ConstraintIndex As Integer) As Boolean
    Dim i As Integer
    'When a literal constraint name is used for abandonment value (not SCADA or ECM)
    'It does not need to be deleted from the database or control relationship diagram
    If EXE_Mode Then On Error GoTo ERROR_LABEL

    ' With 3 constraints and index 1, the loop copies name 2 into 1 and name 3 into 2, then slot 3
    ' is cleared and the array shrinks to upper bound 2.
    If ConstraintIndex < mvarNumConstraints Then
      For i = ConstraintIndex To mvarNumConstraints - 1
        mvarConstraintName(i) = mvarConstraintName(i + 1)        
      Next i
    End If
    mvarConstraintName(i) = ""
    mvarNumConstraints = mvarNumConstraints - 1
    ReDim Preserve mvarConstraintName(mvarNumConstraints)
    RemoveConstraint = True

    Exit Function
ERROR_LABEL:
    ' The function returns False here because RemoveConstraint is never set on this path.
    HandleError(True, "RemoveConstraint", Err.Number, Err.Description)

  End Function

  Public Function GetSpeedRatio() As Single

  End Function
  Public Function GetImpellerDiameterRatio() As Single

  End Function

#End Region

End Class
