Friend Class FittingLossItem

  'Changes to the data
  'Version 1.0
  '--------------
  Private mvarDataVersion As Integer    'local copy    For Safety with later versions
  Public DBSourceNum As Integer         'if data has changed from the database then this is set to the database source number
  Public ReadOnly_AddLoss As Boolean 'if source is from database then this is true

  Public ID As Integer    'unique ID
  ''' <summary>
  ''' Source, category and geometry are saved as plain integers by BuildData. Renumbering or
  ''' inserting members changes what existing files mean.
  ''' </summary>
  Public Enum addlossSourceEnum
    addlossSourceNotUsed = -999
    addlossSourceJctDB = -1
    addlossSourceUser = 0
    addlossSourceCrane
    addlossSourceIdelchik
    addlossSourceMiller      'Idelchik's book references the source for these as Miller's Book
    addlossSourceOther       '  but has no reference as to where to find it. The Design of Hydraulic
    addlossSourceDarby3K     '  Systems by Miller has similar data as Idelchik
  End Enum
  Public Source As addlossSourceEnum    'source of info for adding to database
  Public Enum addlossCatEnum
    addlossCatSpecial = 0    'added special additional losses generally at junctions
    addlossCatElbow           'added loss specific to elbows
    addlossCatValve           'added loss specific to valves
    addlossCatChkValve        'added loss specific to check valves
    addlossCatOrifice         'added loss specific to orifices
    addlossCatEntExit         'added loss specific to entrances and exits
    addlossCatOther           'general added loss not covered above
    addlossCatFlange          'flange losses
    ''' <summary>
    ''' This alias marks the last category. It must move if a category is added after Flange.
    ''' </summary>
    [addlossCatMax] = addlossCatFlange   'Value for the maximum choice in the array codes
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      addlossIndeterminate = 8
      addlossUnknown = 9
      addlossCatInElement1 = 10
      Abrupt_90_Reducing = 11
      Abrupt_Expansion = 12
      Abrupt_Reducing = 13
      Abrupt_Square = 14
      addlossFlangeGasket = 15
      addlossCatNozzle = 16
      addlossCatClosedSystems = 17
      addlossCatIntegral = 18
      Pig = 19
      Screen = 20
      Obstruction = 21
      _ATMOS = 22
  End Enum
  Public Category As addlossCatEnum

  Public AddLossType As String
  Public AddLossSubType As String
  Public Enum addlossGeometryEnum
    addlossGeometryNone               'no geometry component used
    addlossGeometryAngle              'angle in degrees
    addlossGeometryPctOpen            'Percent open
    addlossGeometryAreaRatio          'Area Ratio for orifices
    addlossGeometryL_D                'Length of pipe/Diameter of pipe
    addlossGeometryR_D                'radius of elbow/Diameter of pipe
    addlossGeometryType               'type 1, 2, 3 used in Idelchik's for orifices
    addlossGeometry3K_Elbows          'Type for P.M.Ward 3K method for elbows
    addlossGeometry3K_Valves          'Type for P.M.Ward 3K method for valves
    addlossGeometryPipeSize           'Pipe size in inches for crane fitting losses
    ''' <summary>
    ''' This alias marks the last geometry kind. It must move if one is added after PipeSize.
    ''' </summary>
    [addlossGeometryMax] = addlossGeometryPipeSize
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      addlossIndeterminate = 10
  End Enum
  Public AddLossGeometry As addlossGeometryEnum
  Public AddLossGeometryValue As Single
  Public Name As String
  Public Reference As String
  Public LossModelType As lossModelEnum   'loss functional model used for geometry given here
  Public LossValue As Single    'loss value specific to the function LossModelType that defines the loss value
  Public LossValue2 As Single    'loss value specific to the function LossModelType that defines the loss value
  Public LossValue3 As Single    'loss value specific to the function LossModelType that defines the loss value
  Public AddLossRawData As RawDataSet

  'for functions defined in terms of a Diameter/Pressure Loss model
  Public CurveFitType As curvefittypeEnums
 
  'Polynomial coeffcients
  Public NumCurveFitConsts As Integer
  Private mvarCurveFitConstant() As Single   'array of curve fit constants
  Public Enum addlossSpecialLossEnum     'special added losses list
    addlossSpecialLossACContractToSmaller = 1
    addlossSpecialLossACExpandToPipe = 2
    addlossSpecialLossACContractToPipe = 3
    addlossSpecialLossACExpandToLarger = 4
    addlossSpecialLossAdditional = 800   'some code to add additional losses
  End Enum

  Public PressureType As Integer    'pressure type for this d/P loss function
  Public PressureUnits As String    'pressure units used for this focn
  Public FlowType As Integer      'flow type for this focn I.E. MassFlowRateX, volFlowRateX, normVolFlowRateX
  Public FlowUnits As String    'flow units used for this focn e.g. LB/S
  ''' <summary>
  ''' R_D is recalculated in ParseData from the subtype, so any value set before parsing is
  ''' overwritten.
  ''' </summary>
  Public R_D As Single     'this is used for internal processing and is recalculated by the program and should not be considered as an input
  Public IsDynamicK As Boolean    'this is used internally with the 3K method.
  Public OrigFromModelFile As Boolean  'put in to handle changes to the model file by Crane for losses from model 2
  Public IsFavorite As Boolean    'True if this loss is a favorite for this fitting

  ''' <summary>
  ''' Fields are written in the same order ParseData reads them, so adding, removing or reordering a
  ''' field here needs the same change there. Models not listed below write nothing after the model
  ''' number, and ParseData reads nothing more for them either.
  ''' </summary>
  Public Function BuildData() As String
    'data for this loss in a string to save to the model file or add loss file
    Dim sb As New Text.StringBuilder  'holds the assembled data string

    ' In EXE mode a failing step is skipped and the string so far is still returned. Outside EXE
    ' mode the error propagates.
    If EXE_Mode Then On Error Resume Next

    'used in data file             EXE/XLA version 1.0
    'stored in                    modelfile.SCM (AIL section)   addloss.dat
    'read by                                    Sub ParseData
    'written by                                   Function BuildData
    '                                                  DataVersion
    '                                                  ID
    '                                                  Source
    '                                                  Category
    '                                                  AddLossType
    '                                                  AddLossSubType
    '                                                  AddLossGeometry
    '                                                  AddLossGeometryValue
    '                                                  Name
    '                                                  Reference
    '                                                  LossModelType
    '                                                  LossValue
    '                                                   ... usually only 1  value


    'format sample      4     '4 data items in the collection

    'format 4          1025                      'load unique ID for this object
    '                  2                         'load Source  CraneJct15
    '                  1                         'load Category addlossValve
    '                 Globe valve and line      'addlosstype
    '                                           'addlosssubtype
    'data sample IBJ2 or AddLOSS less than 4.0
    '                 5, 5031, 0, 2, "Gate valve, fully open", "", 1, 0.608, "CRANE, Sweet's Engineering Catalog 1 3-6", "1015 05", 5, 0.18, 23.52
    '                               ID,Source,Category
 
    sb.Append(CommonStrings.ToSTR(mvarDataVersion))                                           'data version
    sb.Append("," & CommonStrings.ToSTR(ID))                                                  'ID
    sb.Append("," & CommonStrings.ToSTR(Source))                                              'source  addlossSourceEnum)addlossSourceIdelchik or CraneJct15
    sb.Append("," & CommonStrings.ToSTR(Category))                                            'category addlossCatEnum) addlossCatElbow
    ' Text fields go through RemoveFluidComma here and AddFluidComma in ParseData. The two must
    ' stay paired for the text to read back as written.
    sb.Append("," & CommonStrings.RemoveFluidComma(AddLossType, "", True))                      '"Butt welded elbow",  3.7894969
    sb.Append("," & CommonStrings.RemoveFluidComma(AddLossSubType, "", True))                       '"Butt welded elbow",  3.7894969
    sb.Append("," & CommonStrings.ToSTR(AddLossGeometry))                             '3 three way elbow
    sb.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(AddLossGeometryValue)))          '7.5 0.75 30 of the ratio D/d
    sb.Append("," & CommonStrings.RemoveFluidComma(Name, "", True))                 '"1401 02 Sect 3.3.14.1 Elbows, "
    sb.Append("," & CommonStrings.RemoveFluidComma(Reference, "", True))            '"Table 35 page 187"
    sb.Append("," & CommonStrings.ToSTR(LossModelType))                                       'model 2
    'calculation type   526, 0.13  this is the K loss.
    Select Case LossModelType
      Case lossModelEnum.lossModelCraneSmthBend, lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelKConstant
        sb.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.ToSTR(LossValue)))
      Case lossModelEnum.lossModelKvsDdivfT, lossModelEnum.lossModelKvsD
        sb.Append(AddLossRawData.BuildDataSetData(False))
      Case lossModelEnum.lossModelPolynomial
    End Select
    BuildData = sb.ToString

  End Function
  ''' <summary>
  ''' Returns 0 when all compared fields match and 1 otherwise. Name, Reference, LossValue2 and
  ''' LossValue3 are not compared. CheckObj must not be Nothing.
  ''' </summary>
  Function CompareLossData(ByRef CheckObj As FittingLossItem) As Integer
    'returns 0 if identical, 1 if not the same

    Dim Chk As Integer
    Dim tObj As FittingLossItem

    Chk = 0      'assume match is correct


    tObj = CheckObj   'chk one for ease of typing

      If tObj.ID <> ID Then Chk = 1  'ID number does not match theirs
      If tObj.Source <> Source Then Chk = 1
      If tObj.Category <> Category Then Chk = 1
      If tObj.AddLossType <> AddLossType Then Chk = 1
      If tObj.AddLossSubType <> AddLossSubType Then Chk = 1
      If tObj.AddLossGeometry <> AddLossGeometry Then Chk = 1
      If tObj.AddLossGeometryValue <> AddLossGeometryValue Then Chk = 1
      If tObj.LossModelType <> LossModelType Then Chk = 1
      If tObj.LossValue <> LossValue Then Chk = 1
      ' Raw data is checked only when this item has some. If this item has none, the other item's
      ' data does not count.
      If AddLossRawData IsNot Nothing Then
        ' Point counts are compared first, so HasDataChanged is only called on sets of equal,
        ' non-zero length.
        If CheckObj.AddLossRawData Is Nothing OrElse AddLossRawData.NumDataPoints <> CheckObj.AddLossRawData.NumDataPoints Then
          Chk = 1
        ElseIf AddLossRawData.NumDataPoints > 0 Then
          If AddLossRawData.HasDataChanged(CheckObj.AddLossRawData) Then Chk = 1
        End If
      End If
    tObj = Nothing

    Return Chk
  End Function
  ''' <summary>
  ''' ShowType 1 adds the category text in front. ShowType 2 starts with type and subtype. ShowType
  ''' 3 shows only the geometry part. ShowType 4 is the short valve form. Any other value returns
  ''' "".
  ''' </summary>
  Function GetDisplayName(ByRef ShowType As Integer, Optional ByRef ShowSourceLetter As Boolean = True) As String
    '1.0: 1/19/09:
    ' ShowType=1:   if(Category = 3 ) then "Check Valve, Swing disk"
    '               if(type= Valve,category= 2) then "Gate Valve, fully open"
    '               if(type= ELbow,category= 1) then "long radius, 45 degree elbow"
    ' Showtype=2:   if(Category = 3 ) then "Check Valve, Swing disk"
    '               if(type= Valve,category= 2) then "Gate Valve, fully open"
    '               if(type= Elbow,category= 1) then "45 deg., R/D=0.8"
    'ShowType=3:   "long radius, 45 degree elbow"
    'ShowType=4:   " Swing disk"  no type if possible
    'ShowSourceLetter=True:  adds a letter indicating where the loss came from
    ' if we have a pct open for the short form then Xfix for gate, plug valves
    '               "Gate Valve, fully open  23% open"

    Dim tStr As String
    Dim I As Integer


    If EXE_Mode Then On Error Resume Next

    tStr = ""
    Select Case ShowType
      Case 1, 2, 3
      ' The short form ignores ShowSourceLetter and always adds the source letter.
      Case 4 : GoTo JumpType4
      Case Else
        Return tStr
    End Select

    If ShowType = 1 Then
      tStr = AddLossMgr.GetAddLossCatText(Category, 0)    '1.2/19/09 made change to get name from the AddLossMgr
    End If

    If ShowType <> 3 Then
      ' A separator is added only when text already exists, so the label never starts with ", ".
      If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
      tStr &= AddLossType
      If Not CommonStrings.EmptyString(AddLossSubType) Then tStr &= ", " & AddLossSubType
    End If
    Select Case AddLossGeometry
      Case addlossGeometryEnum.addlossGeometryNone
        ' With no geometry, ShowType 3 would otherwise be empty, so the subtype is shown, or the
        ' type when there is no subtype.
        If ShowType = 3 Then                                             'need to add the name since there is no fitting type here
          If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
          If Not CommonStrings.EmptyString(AddLossSubType) Then
            tStr &= AddLossSubType
          Else
            tStr &= AddLossType
          End If
        End If
    'Get a case for each option.
      Case addlossGeometryEnum.addlossGeometryAngle
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= CommonStrings.ToSTR(AddLossGeometryValue) & " deg."
      Case addlossGeometryEnum.addlossGeometryPctOpen   'PctOpen
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "PO=" & CommonStrings.ToSTR(AddLossGeometryValue)
      Case addlossGeometryEnum.addlossGeometryAreaRatio  'AreaRadio
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "AR=" & CommonStrings.ToSTR(AddLossGeometryValue)
      Case addlossGeometryEnum.addlossGeometryL_D   'L/D
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "L/D=" & CommonStrings.ToSTR(AddLossGeometryValue)
      Case addlossGeometryEnum.addlossGeometryR_D    'r/D
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "r/D=" & CommonStrings.ToSTR(AddLossGeometryValue)
      Case addlossGeometryEnum.addlossGeometryType   'Class A,B,C
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "Type " & CommonStrings.ToSTR(AddLossGeometryValue)
      Case addlossGeometryEnum.addlossGeometry3K_Elbows   '3K Elbows Type
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= Junction_Mod.Darby3KLossTypeText_Elbows(AddLossGeometryValue, True)
      Case addlossGeometryEnum.addlossGeometry3K_Valves    '3K Valves Type
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= Junction_Mod.Darby3KLossTypeText_Valves(AddLossGeometryValue, True)
      Case addlossGeometryEnum.addlossGeometryPipeSize
        If Not String.IsNullOrEmpty(tStr) Then tStr &= ", "
        tStr &= "Size " & CommonStrings.ToSTR(AddLossGeometryValue)
    End Select

    If ShowSourceLetter Then
      tStr &= " (" & AddLossMgr.GetSourceLetterFromNumber(Source) & ")"
    End If

    Return tStr


JumpType4:
    'Short way
    'if we have a pto Pct open for the short form then Xfix for gate, plug valves
    '               "Gate Valve, fully open  23% open"
    '' the short type is Type, subtype  "Gate valve, fully open"
    If Category = FittingLossItem.addlossCatEnum.addlossCatValve Then
      tStr = AddLossType
      If Not CommonStrings.EmptyString(AddLossSubType) Then
        ' A backslash in the subtype is shown as "/" by joining the text before and after the
        ' first backslash.
        I = AddLossSubType.IndexOf("\")
        If I = -1 Then
          tStr &= " - " & AddLossSubType
        Else
          tStr &= " - " & AddLossSubType.Substring(0, I) & "/" & CommonStrings.RightX(AddLossSubType, I + 1)
        End If
      End If
      Select Case AddLossGeometry
        Case addlossGeometryEnum.addlossGeometryPctOpen
          If Not String.IsNullOrEmpty(tStr) Then tStr &= "  "
          tStr &= "PO=" & CommonStrings.ToSTR(AddLossGeometryValue)
        Case Else
      End Select
      tStr &= " (" & AddLossMgr.GetSourceLetterFromNumber(Source) & ")"
    Else
      ' Items that are not valves get this fixed text instead of a label.
      tStr = "Not A Valve"
    End If
    Return tStr

  End Function
  'add pipe so we can vary the type of loss depending on the flow
  'only used for special add loss model with variable equations
  Function CalcLossForItem(ByRef PipeIndex As Integer, Optional ByRef InputPipeDia As Single = 0.0F, Optional ByRef InputPipeFlow As Double = 0.0) As Single
    Dim PipeDia As Single          'pipe inside diameter
    Dim PipeDiaInches As Single    'pipe inside diameter in inches
    Dim PipeFlow As Double
    Dim retValue As Single

    If EXE_Mode Then On Error Resume Next

    Select Case Me.LossModelType
      Case lossModelEnum.lossModelKConstant
        'constant loss K
        retValue = Me.LossValue

      Case lossModelEnum.lossModelKdivfT

        If PipeIndex = -1 Then    'direct Entrance or exit losses not in a junction
          ' With PipeIndex = -1 the diameter comes from the caller, not from a pipe. Dividing by
          ' 1/12 turns feet into inches, so 0.5 ft gives about 6 in, which is the unit f_t is
          ' called with here.
          PipeDiaInches = InputPipeDia / 0.08333333
        Else
          PipeDiaInches = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver) / 0.08333333
          ' When the solver diameter is still zero, the input diameter is used instead, so fT is
          ' not evaluated at zero size.
          If PipeDiaInches = 0.0F Then PipeDiaInches = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInput) / 0.08333333
        End If
        ' Loss is K = LossValue × fT. For example, LossValue 30 with fT 0.015 gives K = 0.45.
        retValue = Me.LossValue * Junction_Mod.f_t(PipeDiaInches)

      Case lossModelEnum.lossModelKvsD

        If PipeIndex = -1 Then    'direct Entrance or exit losses not in a junction
          PipeDia = InputPipeDia
        Else
          PipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
        End If
        retValue = AddLossRawData.GetInterpolatedValueSolverUnits(PipeDia, 1, True, 0, False, False, False)

      Case lossModelEnum.lossModelKvsDdivfT
        'K(D) based on user input data ( not fished yet 2/4/02)
        If PipeIndex = -1 Then    'direct Entrance or exit losses not in a junction
          PipeDia = InputPipeDia
        Else
          PipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
        End If
        retValue = AddLossRawData.GetInterpolatedValueSolverUnits(PipeDia, 1, True, 0, False, False, False)
        If PipeIndex = -1 Then    'direct Entrance or exit losses not in a junction
          PipeDiaInches = InputPipeDia / 0.08333333
        Else
          PipeDiaInches = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver) / 0.08333333
          If PipeDiaInches = 0.0F Then PipeDiaInches = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInput) / 0.08333333
        End If
        ' The K interpolated against diameter is scaled by fT for the same pipe, in inches.
        retValue = retValue * Junction_Mod.f_t(PipeDiaInches)


      Case lossModelEnum.lossModelCraneSmthBend   'smooth bend

        If PipeIndex = -1 Then    'direct Entrance or exit losses not in a junction
          PipeDia = InputPipeDia
        Else
          PipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
          If PipeDia = 0.0F Then PipeDia = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInput)
        End If

        'Crane model used for elbows
        '  Fitting (r/D)=K1+(!/4)xfT
        '  where   K1 gives the friction factor independent of the bend radius
        '  r=pipe centerline radius of the bend, in.
        '  D=pipe ID, in.
        '  fT = is  the Darcy friction factor for the complete turbulence
        '  value for a straight pipe of the same nominal size & schedule as the fitting.

        '  If AddLossGeometryValue is provided az ANGLE then don't use r/D as the user
        '    may change the angle. Use [K Bend] = K Bend, Any, Smooth(Di, r_di, Angle)  UDF for any
        '     (1 / D_di = Pipe I.D.
        '      r_di = radius of the curvature of the elbow
        '      Angle = angle of the subject elbow
        '  if the AddLossGeometry is NOT angle then use r/D in the general case, Here the LIst would be
        '  coming from Crane for the ball disk. It has to be correct for this specific diameter.  The user
        '  could input a different r/D but that is not an exact math thing. r/D is fixed for the valve.
        '  the above K=... is apporoximate. The crane data has the r/D in it.

        If (R_D > 0!) And (Me.AddLossGeometry = addlossGeometryEnum.addlossGeometryAngle) Then
          'replace add loss for D with the general form K_bend
          retValue = Junction_Mod.K_Bend_Any_Smooth(PipeDia, R_D, AddLossGeometryValue)
        Else    ' use the crane method for r/D
          PipeDiaInches = PipeDia / 0.08333333
          retValue = Me.LossValue * Junction_Mod.f_t(PipeDiaInches)
        End If


      Case lossModelEnum.lossModelPolynomial   'Polynomial
        'equation Kloss= c0+c1*f+c2*Q^2   where f=(Qmax-Q)/(Qmax-Qmin); Dmax=Max(d1,d2);  c0, c1, c2=f(Q,r, LossCalTypeEnum, curvefitType)
        'part of this is the position in the flow and the other is the actual flow (which would be maximum in the working range)
        If PipeIndex > GetSpecialOutputFlags(0, True) Then
          retValue = -1
        Else
          ' The sign is dropped so that reverse flow is treated by its magnitude.
          PipeFlow = Math.Abs(InputPipeFlow)
        End If

      Case lossModelEnum.lossModelDarby3K
        'add 1/1/04
        'return the fitting loss for the fluid. The data for this is stored in a file that needs to be
        'loaded at execution start.
        If PipeIndex <= 0 Then
          retValue = -1
        Else
          retValue = Me.FindPipe3KFactor(PipeIndex)
        End If

      Case lossModelEnum.lossModelFromTable

      Case lossModelEnum.lossModelNone

      Case lossModelEnum.lossModelSpecific

      Case lossModelEnum.lossModelKVariable

    End Select

    Return retValue

  End Function

  Function FindPipe3KFactor(ByRef PipeIndex As Integer) As Double
    'add 1/1/04
    'return a function defined for the P.M. Ward 3K data in the addloss.dat file.
    'The function must be defined earlier to interpolate the data for the loss coefficient factors
    'they are stored in p10a but don't load unless Reynolds' Number is defined



  End Function
  ''' <summary>
  ''' Each Get call reads one comma-separated field and moves IPos past it. The read order must
  ''' match BuildData exactly, or every later field shifts into the wrong member.
  ''' </summary>
  Sub ParseData(ByRef DataString As String, ByRef IPos As Integer)

    Dim vDataVersion As Integer
    Dim tID As Integer
    Dim tInt As Integer
    Dim tStr As String
    Dim tLen As Integer

    If EXE_Mode Then On Error Resume Next

    Dim SepType As Integer = 0

    ' The version is read only to step past it. mvarDataVersion keeps the value set in New.
    Call GetIntegerData(DataString, IPos, SepType, vDataVersion, tLen)
    Call GetIntegerData(DataString, IPos, SepType, tID, tLen)
    ID = tID
    Call GetIntegerData(DataString, IPos, SepType, tInt, tLen)
    Source = CType(tInt, addlossSourceEnum)
    Call GetIntegerData(DataString, IPos, SepType, tInt, tLen)
    Category = CType(tInt, addlossCatEnum)
    Call GetStringData(DataString, IPos, SepType, tStr, tLen, True)
    Me.AddLossType = CommonStrings.AddFluidComma(tStr, True)
    Call GetStringData(DataString, IPos, SepType, tStr, tLen, True)
    Me.AddLossSubType = CommonStrings.AddFluidComma(tStr, True)
    Call GetIntegerData(DataString, IPos, SepType, tInt, tLen)
    AddLossGeometry = CType(tInt, addlossGeometryEnum)
    Call GetSingleData(DataString, IPos, SepType, AddLossGeometryValue, tLen)
    Call GetStringData(DataString, IPos, SepType, tStr, tLen, True)
    Me.Name = CommonStrings.AddFluidComma(tStr, True)
    Call GetStringData(DataString, IPos, SepType, tStr, tLen, True)
    Me.Reference = CommonStrings.AddFluidComma(tStr, True)
    Call GetIntegerData(DataString, IPos, SepType, tInt, tLen)
    LossModelType = CType(tInt, lossModelEnum)
    Select Case LossModelType
      Case lossModelEnum.lossModelKConstant, lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelCraneSmthBend
        Call GetSingleData(DataString, IPos, SepType, LossValue, tLen)
        ' -1 marks the second and third loss values as unused for single-value models.
        LossValue2 = -1
        LossValue3 = -1
      Case lossModelEnum.lossModelKvsD, lossModelEnum.lossModelKvsDdivfT
        AddLossRawData = New RawDataSet
        Call AddLossRawData.ParseDataSetData(DataString, IPos, False)
        ' The raw data is converted to solver units right after parsing, because CalcLossForItem
        ' interpolates with the solver-unit call.
        AddLossRawData.SetupArraysInSolverUnits(-1.0F, -1.0F, -1.0F, False, -1)
        LossValue2 = -1
        LossValue3 = -1
      Case lossModelEnum.lossModelPolynomial
      Case lossModelEnum.lossModelFromTable
      Case lossModelEnum.lossModelNone
      Case lossModelEnum.lossModelSpecific
      Case lossModelEnum.lossModelKVariable
        IsDynamicK = True
        LossValue2 = -1
        LossValue3 = -1
      Case lossModelEnum.lossModelDarby3K           'added 1/1/04
        'for this type of loss we will get the type of fitting and the style but then reread
        '  a dynamic datfile to get the K coefficients. So to us the K value is actually the type
        IsDynamicK = True    'this is used internally with the 3K method.
        'For the addlossmanager we need to load the actual constants for the type and style here
        If Category = addlossCatEnum.addlossCatElbow Then
          ' For 3K fittings the saved geometry value is the fitting type, and the three K
          ' constants are looked up from it into LossValue, LossValue2 and LossValue3. For
          ' categories other than elbow, valve and check valve, the values are left as they were.
          Call Junction_Mod.Darby3KLossTypeValues_Elbows(AddLossGeometryValue, LossValue, LossValue2, LossValue3)
        ElseIf Category = addlossCatEnum.addlossCatValve Or Category = addlossCatEnum.addlossCatChkValve Then
          Call Junction_Mod.Darby3KLossTypeValues_Valves(AddLossGeometryValue, LossValue, LossValue2, LossValue3)
        End If
    End Select
    'R_D added on 08/04/15
    R_D = 0
    ' R_D is rebuilt from an elbow subtype of the form "r/D=1.5", giving R_D = 1.5. Every other
    ' item keeps R_D = 0, so the angle branch of the smooth bend model is not used for it.
    If Category = addlossCatEnum.addlossCatElbow Then
      ' The length check keeps Substring(0, 4) from throwing on a subtype shorter than four
      ' characters.
      If Me.AddLossSubType.Length >= 4 Then
        If Me.AddLossSubType.Substring(0, 4) = "r/D=" Then
          Me.R_D = CommonNumbers.CSingle(CommonStrings.RightX(Me.AddLossSubType, 4), True, False)
        End If
      End If
    End If
  End Sub


  '1.0  set it up for version 1.0
  Private Sub Class_Initialize_Renamed()
    ' Version 1 is the first field BuildData writes. ID stays -1 until ParseData or a caller sets
    ' it.
    mvarDataVersion = 1     'added version to this file
    ID = -1
    IsDynamicK = False
    OrigFromModelFile = False
  End Sub
  Public Sub New()
    MyBase.New()
    Call Class_Initialize_Renamed()
  End Sub

End Class
