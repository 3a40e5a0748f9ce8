' Keeps a catalog of constraint types for one kind of object, together with a growable list of
' DesignRequirement sets whose parameters point into that catalog by row position. Each catalog
' row spreads across seven parallel 1-based arrays: name, numeric code, default unit type, min/max
' flag, family name, location and valid-when-closed. InitializeConstraintTypes must run first to
' fill the catalog for a SetType; until then the counts are zero and every indexed property and
' lookup falls through to its default. Sets are created, deleted and cleared here. They are
' written to and read from text files, copied between managers by code and name, filtered by
' object type through IsValidConstraint, and shown in list boxes and a tree view.
Option Strict Off
Option Explicit On

''' <summary>
''' Each instance holds one catalog at a time, chosen by its last InitializeConstraintTypes call,
''' and its own list of sets. The tree view code reads four global instances named PipeConstraints,
''' PumpConstraints, CvConstraints and JctConstraints.
''' </summary>
Friend Class DesignRequirementMgr

	' Validate the constraint index. If it is valid, return
	' the value of the minmax constraint property.
	' Parameters: Index - constraint index
	' Returns:  integer value of parameter property.
    Default Friend ReadOnly Property ConstraintMinMax(ByVal Index As Integer) As Integer
        Get
            ' As the class's Default property, mgr(i) reads this value. A position outside 1 to
            ' NumConstraintTypes skips the assignment, so the Get returns 0. When EXE_Mode is set,
            ' runtime errors in the Get are passed over line by line instead of raised, and every
            ' guarded member in this class follows the same pattern.
            If EXE_Mode Then On Error Resume Next

            ' Index 0 is never filled, because every catalog array is dimensioned 0 to the count
            ' and rows start at 1. The lower bound therefore excludes position 0 as well as
            ' negatives.
            If Index > 0 And Index <= mvarNumConstraintTypes Then
                ConstraintMinMax = mvarConstraintMinMax(Index)
            End If

        End Get
    End Property

	' Array of min/max flags for each constraint type (1 = maximum, -1 = minimum).
	Private mvarConstraintMinMax() As Integer

	' Array of family names for each constraint type (ie "Pressure Static").
	Private mvarConstraintTypeFamilyName() As String

	' Array of locations for each constraint type (inlet, outlet, overall or none).
	Private mvarConstraintTypeLocation() As String

	''' <summary>
	''' Reads the location tag of a catalog row. InitializeConstraintTypes stores ConstraintLocation
	''' members (inlet, outlet, overall) for located rows and -1 for rows without a location. The
	''' backing array is String, so under Option Strict Off the stored text is converted back to
	''' Integer on return. Out-of-range positions return 0.
	''' </summary>
	Friend ReadOnly Property ConstraintTypeLocation(ByVal Index As Integer) As Integer
		Get
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintTypeLocation = mvarConstraintTypeLocation(Index)
			End If

		End Get
	End Property

	''' <summary>
	''' Returns the family name shared by every row of one quantity, across min/max and across
	''' locations. For example, "Velocity Inlet Maximum" and "Velocity Overall Minimum" both give
	''' "Velocity". Out-of-range positions return Nothing.
	''' </summary>
	Friend ReadOnly Property ConstraintTypeFamilyName(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintTypeFamilyName = mvarConstraintTypeFamilyName(Index)
			End If

		End Get
	End Property

	' Number of constraint types (ie pressure gradient, flow rate,etc...)
	' This value is set initially at load and never changed.
	Private mvarNumConstraintTypes As Integer


	''' <summary>
	''' Count of catalog rows after the last InitializeConstraintTypes call: 8 for SetType 9, 12 for
	''' 17, 7 for 0, and 60 or 62 for -1. It is 0 until a catalog is built, and it bounds every
	''' indexed property and lookup loop.
	''' </summary>
	Friend ReadOnly Property NumConstraintTypes() As Integer
		Get

			NumConstraintTypes = mvarNumConstraintTypes

		End Get
	End Property


	'TYPE!! array of constraint type names for each component.
	'This array is set intially at load and never changes.
	' This allows the set of constraints to be Static, and insures that referencing of the constraints will remain constant.
	Private mvarConstraintTypeName() As String
	' The Constraint Type Name matches the associated number in the Constraint type Array
	' to assist in identifying which number to use below.
	' For Example:  the constraint name "pressure gradient" refers to the constraint code.
	' ConstraintType(5) & "Pressure Gradient Maximum" for the Maximum constraint of pressure gradient
	' ConstraintType(6) & "Pressure Gradient Minimum" for the Minimum constraint of pressure gradient
	Friend ReadOnly Property ConstraintTypeName(ByVal Index As Integer) As String
		Get
			' Returns the display name used in list and tree text. GetConstraintTypeFromText
			' searches the same array, so renaming a row changes which text lookups succeed.
			' StoreConstraintManager and RestoreConstraintManager also pass this name on to
			' AddConstraintParam.
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintTypeName = mvarConstraintTypeName(Index)
			End If


		End Get
	End Property


	'Array of constraint type codes
	Private mvarConstraintType() As Integer
	'The Constraint Type is a unique code identifying which type of constraint
	' For Example: Pressure Gradient Maximum has a constraint type code of 5, while
	' the Pressure Gradient Minimum is a 6.  This property is set internally by the code based upon
	' other preset constraints. The index is arbitrary, but the constraint code must be unique every time.
	Friend ReadOnly Property ConstraintType(ByVal Index As Integer) As Integer
		Get
			' Turns a catalog position into its numeric code. Positions depend on the row order in
			' InitializeConstraintTypes, while codes come from the family enums below and do not
			' move. That is why the copy routines pass codes, not positions, to
			' AddConstraintParam. Out-of-range positions return 0, a value none of the code enums
			' assigns.
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintType = mvarConstraintType(Index)
			End If


		End Get
	End Property

	' Array of flags indicating if the closed status is valid for that constraint type.
	Private mvarConstraintValidClosed() As Boolean


	''' <summary>
	''' True only for the two ratio rows added to the pipe catalog when EnableDalnoliaConstraints is
	''' set; every other row is built with False. Out-of-range positions return False.
	''' </summary>
	Friend ReadOnly Property ConstraintValidClosed(ByVal Index As Integer) As Boolean
		Get
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintValidClosed = mvarConstraintValidClosed(Index)
			End If


		End Get
	End Property


	'Array of default unit type for each constraint. No more than one unit type per constraint.
	Private mvarConstraintUnitType() As Integer
	'This indicates the default unit type or unit type number for a particular constraint type.
	Friend ReadOnly Property ConstraintUnitType(ByVal Index As Integer) As Integer
		Get
			' Gives the UnitEnum member for a row's default units. Reynolds and Mach rows store -1
			' because both quantities are dimensionless. Out-of-range positions return 0.
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintTypes Then
				ConstraintUnitType = mvarConstraintUnitType(Index)
			End If


		End Get
	End Property




	'Number of constraint sets for a particular component
	Private mvarNumConstraintSets As Integer

	''' <summary>
	''' Count of live sets. Slots 1 to this value in the set array are filled, and after
	''' DeleteConstraintSet any slot above it holds Nothing.
	''' </summary>
	Friend ReadOnly Property NumConstraintSets() As Integer
		Get

			NumConstraintSets = mvarNumConstraintSets

		End Get
	End Property


	'A ConstraintSet is an array of Constraint Objects
	Private mvarConstraintSet() As DesignRequirement

	''' <summary>
	''' Positions outside 1 to NumConstraintSets return Nothing, so callers that chain members onto
	''' the result, such as .SetName or .NumConstraintParams, need a valid position.
	''' </summary>
	Friend ReadOnly Property ConstraintSet(ByVal Index As Integer) As DesignRequirement
		Get
			If EXE_Mode Then On Error Resume Next

			If Index > 0 And Index <= mvarNumConstraintSets Then
				ConstraintSet = mvarConstraintSet(Index)
			End If



		End Get
	End Property


	''' <summary>
	''' Drops every set reference and resets the count, but leaves the array at its current size;
	''' the next CreateConstraintSet re-dimensions it to the new count. The catalog is untouched, so
	''' InitializeConstraintTypes does not need to run again afterward.
	''' </summary>
	Friend Sub ClearAllSets()
		' This routine sets the number of constraint stes for a particular component (pipe, valve,etc...)
		' to zero. In addition, set the number of constraint parameters in each of the constraint sets to zero.

		If EXE_Mode Then On Error Resume Next

		Dim I As Integer

		'Need to clear each of the existing constraint sets for this component
		For I = 1 To mvarNumConstraintSets
			' Setting each slot to Nothing releases the manager's hold on the set objects. Slots
			' above the count are already Nothing.
			mvarConstraintSet(I) = Nothing
		Next
		mvarNumConstraintSets = 0

	End Sub


	''' <summary>
	''' Appends a set and returns its 1-based position, the number later passed to ConstraintSet,
	''' DeleteConstraintSet and WriteConstraintSet. Names are not checked here:
	''' ReadConstraintSetsFromFile calls CheckDupConstraintSetName first, while the copy routines
	''' pass names as they are. Example: with 2 sets, the call grows the array to 0..3, puts the new
	''' set in slot 3 and returns 3.
	''' </summary>
	Friend Function CreateConstraintSet(ByRef SetName As String) As Integer

		'This function adds a constraint set for a particular component and returns the index
		'at which point the new set is created.

		If EXE_Mode Then On Error Resume Next

		mvarNumConstraintSets = mvarNumConstraintSets + 1

		' ReDim Preserve keeps the existing set references while adding one slot; slot 0 stays
		' unused.
		ReDim Preserve mvarConstraintSet(mvarNumConstraintSets)
		mvarConstraintSet(mvarNumConstraintSets) = New DesignRequirement
		mvarConstraintSet(mvarNumConstraintSets).SetName = SetName

        mvarConstraintSet(mvarNumConstraintSets).SetLocalManager(Me)

		' The returned position stays valid only until a set with a lower position is deleted,
		' which shifts this one down.
		CreateConstraintSet = mvarNumConstraintSets

	End Function


	''' <summary>
	''' Removes a set and shifts later sets down one slot, so positions stay contiguous from 1.
	''' Example: with sets A, B, C and index 2, slot 2 becomes C, slot 3 becomes Nothing and the
	''' count drops to 2. List items or tree keys built from the old positions must then be rebuilt.
	''' </summary>
	Friend Sub DeleteConstraintSet(ByRef ConstraintSetIndex As Integer)

		'This procedure receives a constraint set index, destroys the existing constraint set and
		' closes up the constraint sets so that the sets appear as a contiguous array from 1 to the
		' last constraint set.

		Dim I As Integer

		If EXE_Mode Then On Error Resume Next

		' 0 is what GetConstraintSetIndex returns for an unknown name, so passing that result
		' straight in removes nothing.
		If ConstraintSetIndex = 0 Then
            Exit Sub
        End If

		'Need to clear each of the existing constraint sets for this component
		mvarConstraintSet(ConstraintSetIndex) = Nothing


		' Each slot takes the reference from the slot above it. When the deleted set is the last
		' one, the loop does not run.
		For I = ConstraintSetIndex To mvarNumConstraintSets - 1
			mvarConstraintSet(I) = mvarConstraintSet(I + 1)
		Next
		' Without this step, the top slot would still reference the set that was just copied down
		' into the slot below it.
		mvarConstraintSet(mvarNumConstraintSets) = Nothing

		'Reduce total number of components by one.
		mvarNumConstraintSets = mvarNumConstraintSets - 1

	End Sub




	''' <summary>
	''' Linear search in set order that returns the first position whose SetName equals the
	''' argument. It returns 0 when no set matches or none exist. ReadConstraintSetsFromFile refuses
	''' names already present, so for sets loaded from files the first match is the only one.
	''' </summary>
	Friend Function GetConstraintSetIndex(ByRef SetName As String) As Integer

		' This function returns the index associated with the constraint
		' set name(SetName).  If the constraint set name does not exist, return 0.
		Dim Index As Integer

		If EXE_Mode Then On Error Resume Next

        Index = 0
        Dim cnt As Integer
		For cnt = 1 To mvarNumConstraintSets
			If mvarConstraintSet(cnt).SetName = SetName Then
				Index = cnt
				Exit For
            End If
		Next cnt

        ' Index starts at 0 and is changed only on a match, which gives the "not found" result
        ' without a separate branch.
        GetConstraintSetIndex = Index

	End Function


	''' <summary>
	''' Returns True when a set with this name is present. It delegates to GetConstraintSetIndex and
	''' treats any nonzero position as a duplicate.
	''' </summary>
	Friend Function CheckDupConstraintSetName(ByRef SetName As String) As Boolean

		If EXE_Mode Then On Error Resume Next

		' Routine to check to see if name already exists. If not, return false.
		If GetConstraintSetIndex(SetName) = 0 Then
			CheckDupConstraintSetName = False
		Else
			CheckDupConstraintSetName = True
		End If

	End Function


	''' <summary>
	''' Finds the catalog position that holds a numeric code, the inverse of ConstraintType.
	''' Example: after InitializeConstraintTypes(-1), CNPIPE_MAX_PGRAD (5) is the third row, so the
	''' result is 3; after InitializeConstraintTypes(9) the same 5 matches nothing and the result is
	''' 0. The first matching row wins, and no catalog repeats a code.
	''' </summary>
	Friend Function GetConstrintIndexFromID(ByRef TypeID As Integer) As Integer

		'This function receives the TypeID value of the Type property that
		' determines the constraint and returns the index of the matching constraint.
		' If no match is found, return a value of 0 indicating that this constraint is not
		' supported by this object.  Note that the constraint index will be different for
		' different element types (ie valves, pumps, etc...)


		Dim rtn As Integer

		If EXE_Mode Then On Error Resume Next


        rtn = 0

        Dim cnt As Integer
        For cnt = 1 To mvarNumConstraintTypes
            If mvarConstraintType(cnt) = TypeID Then
                rtn = cnt
                Exit For
            End If
        Next cnt

        GetConstrintIndexFromID = rtn

	End Function


	''' <summary>
	''' The scan compares the argument exactly against the row names set in
	''' InitializeConstraintTypes. In the pipe catalog "Pressure Gradient Maximum" is the third row,
	''' so the call returns 3 and ConstraintType(3) then gives code 5. A name that belongs only to
	''' another catalog, or that differs in spacing, returns 0.
	''' </summary>
	Friend Function GetConstraintTypeFromText(ByVal SearchText As String) As Integer

		' This function searches the Constraint Type Name Array for the string passed.
		' If found, it returns the index of the constraint type array which also corresponds to the Constraint type
		' number.  If not found, it returns 0
		' To get the constraint type value:
		'     I=GetConstraintTypeFromText("Pressure Gradient Maximum")
		'     ConstraintTypeValue=ConstraintType(I)
		' Returns: index in constraint type array and constraint typoe value corresponding
		' to the miniumum or maximum particular constraint.

		' For Example:  the constraint name "pressure gradient" refers to the constraint code.
		' ConstraintType(5) & "Pressure Gradient Maximum" for the Maximum constraint of pressure gradient
		' ConstraintType(6) & "Pressure Gradient Minimum" for the Minimum constraint of pressure gradient
		' Note that the constraint type code is unique.

		If EXE_Mode Then On Error Resume Next

		Dim rtn As Integer


		rtn = 0

        Dim I As Integer
        For I = 1 To mvarNumConstraintTypes
            If mvarConstraintTypeName(I) = SearchText Then
                rtn = I
                Exit For
            End If
        Next I

		GetConstraintTypeFromText = rtn

    End Function


	''' <summary>
	''' Returns 0 when there are no sets. Example: three sets holding 2, 5 and 3 parameters give
	''' Maximum(0,2)=2, then 5, then 5, so the result is 5. Every slot up to the count must hold a
	''' set, since NumConstraintParams is read from each one.
	''' </summary>
	Friend Function GetMaxParamPerSet() As Integer
		' This function returns the maximum number of constraint parameters of any set.  Called by the UI
		' interface to determine the max number of rows in the parameter grid.
		Dim I As Integer
		Dim maxVal As Integer

		maxVal = 0
		For I = 1 To mvarNumConstraintSets
			maxVal = Maximum(maxVal, mvarConstraintSet(I).NumConstraintParams)
		Next

		GetMaxParamPerSet = maxVal

	End Function

    ''' <summary>
    ''' Holds the SetType last passed to InitializeConstraintTypes, including values that match none
    ''' of its cases.
    ''' </summary>
    Private mvarManagerType As Integer

	''' <summary>
	''' Selects which global manager FillDesignRequirementTreeView reads. Only the first four
	''' members have a case there; any other member leaves the tree empty after a full rebuild, or
	''' unchanged on a partial one.
	''' </summary>
	Friend Enum constraintEnum
		constraintPipes = 0
		constraintPumps
		constraintCVs
		constraintJcts
		ConstraintSet
		constraintSpecificPipe
		constraintSpecificPump
		constraintSpecificCV
		constraintSpecificJct
    End Enum

	''' <summary>
	''' Rebuilds the catalog for one kind of object: SetType -1 loads pipe codes, 9 Cv valve codes,
	''' 17 pump codes and 0 junction codes. Each case sizes the seven parallel arrays with a plain
	''' ReDim, which discards the old catalog, writes rows from 1 upward, then trims the arrays to
	''' the rows written. Existing sets are not touched, yet they refer to rows by position, so
	''' switching SetType while sets exist changes what their positions mean. Any other SetType
	''' leaves the catalog as it was.
	''' </summary>
	Friend Sub InitializeConstraintTypes(ByRef SetType As Integer)

		'This routine initializes the constraint type array based upon the component type selected.
		If EXE_Mode Then On Error Resume Next

		Dim ConstraintCount As Integer

        ' Stored before the Select, so even an unmatched SetType is recorded.
        mvarManagerType = SetType

		Select Case SetType

			Case 9
				' Sized for 11 rows, but only 8 are written, so the check after the last row trims
				' every array to 0..8.
				mvarNumConstraintTypes = 11
				ReDim mvarConstraintTypeName(mvarNumConstraintTypes)
				ReDim mvarConstraintType(mvarNumConstraintTypes)
				ReDim mvarConstraintUnitType(mvarNumConstraintTypes)
				ReDim mvarConstraintValidClosed(mvarNumConstraintTypes)
				ReDim mvarConstraintMinMax(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeLocation(mvarNumConstraintTypes)

				' Initialize values for CV Valves
				' Initialize for maximum Delta P Overall=Upstream Total Node Pressure - Downstream Total Node Pressure
				' Note: this is derived from past code that stated simply max DP which is a little ambiguous.
				ConstraintCount = 0

				' Each block increments ConstraintCount before writing, so rows start at 1 and
				' slot 0 stays empty. All seven arrays must be written for every row, or that row
				' keeps the empty defaults left by ReDim.
				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Cv Valve Maximum"
                ' Codes come from cvconstEnum (101 to 111), a range no pipe, pump or junction code
                ' uses, so a code alone tells which family a row belongs to.
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MAX_CV
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drICVCONST
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Cv Valve"
                ' -1 marks a row with no inlet, outlet or overall location; every Cv row uses it.
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Cv Valve Minimum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MIN_CV
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drICVCONST
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Cv Valve"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ' The open percentage pair takes rows 3 and 4, between the Cv pair and the
                ' pressure drop rows; any new Cv row belongs after row 8 so these positions do not
                ' move.
                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Open Percentage Maximum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MAX_OPENPCT
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Open Percentage"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Open Percentage Minimum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MIN_OPENPCT
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Open Percentage"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Maximum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MAX_DPO
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Minimum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MIN_DPO
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Maximum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MAX_DP
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Minimum"
                mvarConstraintType(ConstraintCount) = cvconstEnum.CN_CV_MIN_DP
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1


                ' Trims the seven arrays to the rows written, here from 11 to 8; ReDim Preserve
                ' keeps rows 1 to 8. Without it, NumConstraintTypes would report 11, and rows 9 to
                ' 11 would expose empty names and zero codes.
                If mvarNumConstraintTypes <> ConstraintCount Then

                    mvarNumConstraintTypes = ConstraintCount

                    ReDim Preserve mvarConstraintTypeName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintUnitType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintValidClosed(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintMinMax(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeLocation(mvarNumConstraintTypes)

                End If

            Case 17
                ' Sized for 25 rows; 12 are written, so the arrays end at 0..12.
                mvarNumConstraintTypes = 25
                ReDim mvarConstraintTypeName(mvarNumConstraintTypes)
                ReDim mvarConstraintType(mvarNumConstraintTypes)
                ReDim mvarConstraintUnitType(mvarNumConstraintTypes)
                ReDim mvarConstraintValidClosed(mvarNumConstraintTypes)
                ReDim mvarConstraintMinMax(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeLocation(mvarNumConstraintTypes)


                'Initialize result quantity limits for pump.
                ConstraintCount = 0

                ConstraintCount = ConstraintCount + 1
                ' The first two pump rows are not a max/min pair at one location. The maximum
                ' applies to the outlet and the minimum to the inlet, both in the "Pressure
                ' Static" family.
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_PRES
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                ' Pump rows reuse the pipe location members for outlet and inlet.
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_PRES
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet


                ' The stagnation and static pressure rise pairs sit at rows 3 to 6 and use
                ' drIDELTAPRES, the same unit type as the pressure drop rows of other catalogs.
                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Rise Stagnation Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Rise Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Rise Stagnation Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Rise Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Rise Static Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Rise Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Rise Static Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Rise Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Power Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_POWER
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPOWER
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Power"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Power Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_POWER
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPOWER
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Power"
                mvarConstraintTypeLocation(ConstraintCount) = -1


                ' The % Flow of BEP and Speed rows (9 to 12) both use percent units (drPCT).
                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "% Flow of BEP Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_PCT_BEP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "% Flow of BEP"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "% Flow of BEP Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_PCT_BEP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "% Flow of BEP"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Speed Maximum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MAX_SPEED
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Speed"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Speed Minimum"
                mvarConstraintType(ConstraintCount) = pumpconstEnum.CNPUMP_MIN_SPEED
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Speed"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ' Trims from 25 to 12, the same step as in the Cv case.
                If mvarNumConstraintTypes <> ConstraintCount Then
                    mvarNumConstraintTypes = ConstraintCount

                    ReDim Preserve mvarConstraintTypeName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintUnitType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintValidClosed(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintMinMax(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeLocation(mvarNumConstraintTypes)

                End If

			' -1 builds the pipe catalog. Its rows mix quantities without a location (mass flow,
			' pressure gradient, pressure drops and the ratios), which are marked -1, with
			' quantities given at inlet, outlet and, for some, overall.
			Case -1
				' Initialize values for design requirements
				' Headloss constraints are attached to pipe locations rather than just pipe components.
				' These constraints based on L-R table and nodal networks are oriented around pipes,
				' so defining startup and end of pipe is more appropriate.

                ' Note: Don't have to do this for mass flow rate and pressure gradient because
                ' they are not pipe location based.  They are stretch values.

                mvarNumConstraintTypes = pipeconstEnums.CNPIPE_MAX
				' The pipe catalog is sized to CNPIPE_MAX, then trimmed to 60 or 62 rows depending
				' on EnableDalnoliaConstraints.
				ReDim mvarConstraintTypeName(mvarNumConstraintTypes)
				ReDim mvarConstraintType(mvarNumConstraintTypes)
				ReDim mvarConstraintUnitType(mvarNumConstraintTypes)
                ReDim mvarConstraintValidClosed(mvarNumConstraintTypes)
                ReDim mvarConstraintMinMax(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeLocation(mvarNumConstraintTypes)

				ConstraintCount = 0

				' Initialize Mass Flow Rate Constraints
				' These routines sets the corresponding values for Max and
				' Mininimun mass flow rate constraint. Note that for Max, the maxmin constraint
				' is +1, and for a minimum it is -1.
				ConstraintCount = ConstraintCount + 1
				' Mass flow and pressure gradient rows come first, so they hold positions 1 to 4
				' in every pipe catalog.
				mvarConstraintTypeName(ConstraintCount) = "Mass Flow Rate Maximum"
				mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_MFLOW
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIMFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mass Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				ConstraintCount = ConstraintCount + 1
				mvarConstraintTypeName(ConstraintCount) = "Mass Flow Rate Minimum"
				mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_MFLOW
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIMFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
				mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mass Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				' Initialize Pressure Gradient Constraints
                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Gradient Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_PGRAD
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSUREGRADIENT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Gradient"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Gradient Minimum"
				mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_PGRAD
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSUREGRADIENT
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Gradient"
                mvarConstraintTypeLocation(ConstraintCount) = -1

				' Now initialize the individual constraints for individual components of the component such
				' as velocity, flow rate, etc...
                ' Note that these components all have Max, Minimum values and can be located at inlet, outlet
                ' or overall(loss across the component)
				ConstraintCount = ConstraintCount + 1
                ' Located quantities come as max/min pairs per location, all sharing one family
                ' name, so only the location and min/max fields tell the six rows apart. The
                ' stagnation pressure rows fill positions 5 to 10.
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_INLET_STAG
				mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_INLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet


                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet


                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_OVERALL_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Stagnation Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_OVERALL_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ' Above is stagnation pressure, now do static pressure next to the corresponding total pressures for quick viewing
                ConstraintCount = ConstraintCount + 1
                ' The static pressure rows fill positions 11 to 16.
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_P_OVERALL_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Static Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_P_OVERALL_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIPRESSURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                ' The Reynolds rows (17 to 22) and Mach rows (23 to 28) store -1 as their unit
                ' type.
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_REYNOLDS_INLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_REYNOLDS_INLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_REYNOLDS_OUTLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_REYNOLDS_OUTLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_REYNOLDS_OVERALL
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Reynolds Number Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_REYNOLDS_OVERALL
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Reynolds Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall


                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_MACH_INLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_MACH_INLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_MACH_OUTLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_MACH_OUTLET
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_MACH_OVERALL
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mach Number Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_MACH_OVERALL
                mvarConstraintUnitType(ConstraintCount) = -1
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mach Number"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                ' The pressure drop rows, 29 to 32, have no location, like the drop rows of the
                ' Cv, pump and junction catalogs.
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                ' The temperature rows cover inlet and outlet only, with no overall pair:
                ' stagnation at 33 to 36 and static at 37 to 40.
                mvarConstraintTypeName(ConstraintCount) = "Temperature Stagnation Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_T_INLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Stagnation Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_T_INLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Stagnation Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_T_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Stagnation Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_T_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Static Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_T_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Static Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_T_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Static Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_T_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Temperature Static Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_T_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drITEMPERATURE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Temperature Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                ' The velocity rows (41 to 46) and volumetric flow rows (47 to 52) include an
                ' overall pair.
                mvarConstraintTypeName(ConstraintCount) = "Velocity Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VEL_INLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Velocity Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VEL_INLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Velocity Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VEL_OUTLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Velocity Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VEL_OUTLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Velocity Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VEL_OVERALL
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Velocity Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VEL_OVERALL
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIVELOCITY
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Velocity"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VFLOW_INLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VFLOW_INLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VFLOW_OUTLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VFLOW_OUTLET
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Overall Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_VFLOW_OVERALL
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Volumetric Flow Rate Overall Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_VFLOW_OVERALL
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Volumetric Flow Rate"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOverall


                ConstraintCount = ConstraintCount + 1
                ' The enthalpy rows, like temperature, have only inlet and outlet: stagnation at
                ' 53 to 56 and static at 57 to 60. That makes 60 the last row when the ratio rows
                ' are off.
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Stagnation Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_H_INLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Stagnation Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_H_INLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Stagnation Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_H_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Stagnation Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_H_OUTLET_STAG
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Static Inlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_H_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Static Inlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_H_INLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeInlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Static Outlet Maximum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_H_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Enthalpy Static Outlet Minimum"
                mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MIN_H_OUTLET_STATIC
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIEnthalpy
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Enthalpy Static"
                mvarConstraintTypeLocation(ConstraintCount) = ConstraintLocation.drPipeOutlet

                ' The two ratio rows are added last, so switching EnableDalnoliaConstraints only
                ' changes the pipe count (60 without, 62 with). The indexes of all other pipe rows
                ' stay the same either way.
                If EnableDalnoliaConstraints Then

                    ' When enabled, the MOP/MAOP row becomes 61 and the OD/wall thickness row 62.
                    ' Both have no location, use percent units and are the only rows built with
                    ' ValidClosed True.
                    ConstraintCount = ConstraintCount + 1
                    mvarConstraintTypeName(ConstraintCount) = "MOP / MAOP Ratio Maximum"
                    mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_MOP_MAOP_RATIO
                    mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                    mvarConstraintValidClosed(ConstraintCount) = True
                    mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                    mvarConstraintTypeFamilyName(ConstraintCount) = "MOP / MAOP Ratio"
                    mvarConstraintTypeLocation(ConstraintCount) = -1

                    ConstraintCount = ConstraintCount + 1
                    mvarConstraintTypeName(ConstraintCount) = "OD/Wall Thickness Ratio Maximum"
                    mvarConstraintType(ConstraintCount) = pipeconstEnums.CNPIPE_MAX_OD_WALLTHICK_RATIO
                    mvarConstraintUnitType(ConstraintCount) = UnitEnum.drPCT
                    mvarConstraintValidClosed(ConstraintCount) = True
                    mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                    mvarConstraintTypeFamilyName(ConstraintCount) = "OD/Wall Thickness Ratio"
                    mvarConstraintTypeLocation(ConstraintCount) = -1

                End If


                ' ConstraintCount here is 60 or 62 against the 77 slots allocated, so this branch
                ' always trims in the pipe case.
                If mvarNumConstraintTypes <> ConstraintCount Then
                    mvarNumConstraintTypes = ConstraintCount

                    ReDim Preserve mvarConstraintTypeName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintUnitType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintValidClosed(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintMinMax(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeLocation(mvarNumConstraintTypes)

                End If

            ' 0 builds the junction catalog from jctconstEnum codes: it is sized for 13, writes 7
            ' rows, and so the arrays end at 0..7. The rows serve different junction kinds:
            ' IsValidConstraint accepts the two mass outflow rows only for object type 16 and the
            ' shutoff row only for type 8.
            Case 0
                mvarNumConstraintTypes = 13
                ReDim mvarConstraintTypeName(mvarNumConstraintTypes)
                ReDim mvarConstraintType(mvarNumConstraintTypes)
                ReDim mvarConstraintUnitType(mvarNumConstraintTypes)
                ReDim mvarConstraintValidClosed(mvarNumConstraintTypes)
                ReDim mvarConstraintMinMax(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                ReDim mvarConstraintTypeLocation(mvarNumConstraintTypes)

                ConstraintCount = 0
                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mass Outflow Maximum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MAX_MFLOW
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIMFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mass Outflow"
                mvarConstraintTypeLocation(ConstraintCount) = -1


                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Mass Outflow Minimum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MIN_MFLOW
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIMFLOWRATE
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Mass Outflow"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                ' The shutoff row is the only one in this catalog without a minimum partner, and
                ' its family name differs from its row name.
                mvarConstraintTypeName(ConstraintCount) = "Maximum Shutoff Delta Pressure"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MAX_SHUTOFF_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Shutoff Delta Pressure"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Maximum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MAX_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Stagnation Minimum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MIN_DPO
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Stagnation"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Maximum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MAX_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMax
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1

                ConstraintCount = ConstraintCount + 1
                mvarConstraintTypeName(ConstraintCount) = "Pressure Drop Static Minimum"
                mvarConstraintType(ConstraintCount) = jctconstEnum.CN_JCT_MIN_DP
                mvarConstraintUnitType(ConstraintCount) = UnitEnum.drIDELTAPRES
                mvarConstraintValidClosed(ConstraintCount) = False
                mvarConstraintMinMax(ConstraintCount) = ConstraintMinMaxEnum.ConstraintMin
                mvarConstraintTypeFamilyName(ConstraintCount) = "Pressure Drop Static"
                mvarConstraintTypeLocation(ConstraintCount) = -1


                ' Trims from 13 to 7.
                If mvarNumConstraintTypes <> ConstraintCount Then
                    mvarNumConstraintTypes = ConstraintCount

                    ReDim Preserve mvarConstraintTypeName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintUnitType(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintValidClosed(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintMinMax(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeFamilyName(mvarNumConstraintTypes)
                    ReDim Preserve mvarConstraintTypeLocation(mvarNumConstraintTypes)

                End If


		End Select

	End Sub


	' Loads the constraint set names into a list box. This allows the programmer not to have to worry
	' about this action on every load.
	Friend Overloads Sub LoadConstraintList(ByRef SourceControl As RENVEVIAListBox, _
                                            Optional ByRef ObjType As Integer = -2)

		' Fills a list box with one item per set that passes the filter, in set order. The default
		' ObjType of -2 lists every set; any other value keeps only sets with at least one
		' parameter that IsValidConstraint accepts for that type.
		Dim CurrentIndex As Integer

		SourceControl.BindStart()

		For CurrentIndex = 1 To mvarNumConstraintSets

            'Check ID's because have multiple types (pipes, pumps, valves, etc...)
            'Note: it could be that an object might be listed twice if multiple constraint types for the object

            If (ObjType = -2) Or IsRelevantConstraintSet(ObjType, mvarConstraintSet(CurrentIndex)) Then

                ' A Dim with As New inside the loop creates a fresh item on every pass, so each
                ' added item is a distinct object.
                Dim Temp As New AFTListItem
                Temp.Name = mvarConstraintSet(CurrentIndex).SetName
                ' Value holds the set position, so a selected item maps back to
                ' ConstraintSet(Value) only until a set before it is deleted.
                Temp.Value = CurrentIndex
                SourceControl.RENVEVIAList.Add(Temp)
            End If
        Next
        SourceControl.BindEnd()

	End Sub
    ''' <summary>
    ''' Same filling rule as the list box overload, for a checked list box; the two bodies must be
    ''' changed together to keep the lists consistent.
    ''' </summary>
    Friend Overloads Sub LoadConstraintList(ByRef SourceControl As RENVEVIACheckedListBox, _
                                            Optional ByRef ObjType As Integer = -2)

        Dim CurrentIndex As Integer

        SourceControl.BindStart()

        For CurrentIndex = 1 To mvarNumConstraintSets

            'Check ID's because have multiple types (pipes, pumps, valves, etc...)
            'Note: it could be that an object might be listed twice if multiple constraint types for the object

            If (ObjType = -2) Or IsRelevantConstraintSet(ObjType, mvarConstraintSet(CurrentIndex)) Then

                Dim Temp As New AFTListItem
                Temp.Name = mvarConstraintSet(CurrentIndex).SetName
                Temp.Value = CurrentIndex
                SourceControl.RENVEVIAList.Add(Temp)
            End If
        Next
        SourceControl.BindEnd()

    End Sub

	' This routine handles writing the Constraint Data out to a file.
	' The header line holds the set number, the set name and the number of constraint parameters.
	' It is followed by one line of data for each constraint parameter in the set.
	' -----------------------------------
	' Format to save in onto a file:
	'   Constraint Set 5= <set name>,2
	'   <constraint parameter data>
	'   <constraint parameter data>
	Friend Sub WriteConstraintSet(ByRef SetIndex As Integer, ByRef StreamWriter As System.IO.StreamWriter, _
                                  Optional ByRef NewSetNumber As Integer = 0)

		' Writes one set in the format above. NewSetNumber lets the caller renumber the header,
		' for example writing set 2 as "Constraint Set 5= ..." when sets are saved in another
		' order; 0 keeps the set's own position. The name passes through RemoveFluidComma, and
		' ReadConstraintSetsFromFile applies AddFluidComma when reading it back, so the two must
		' stay paired.
		If EXE_Mode Then On Error Resume Next

		Dim OutString As String
		Dim CurrentIndex, SetNum As Integer

        ' Positions outside 1 to NumConstraintSets write nothing, not even the header.
        If (SetIndex <= 0) Or (SetIndex > mvarNumConstraintSets) Then
            Exit Sub
        End If

		If NewSetNumber = 0 Then
			SetNum = SetIndex
		Else
			SetNum = NewSetNumber
		End If


        With mvarConstraintSet(SetIndex)

            ' The reader ignores the header number and locates the name from the "=" sign, so the
            ' "= " after the number and the comma after the name are what the format depends on.
            OutString = "Constraint Set " & ToSTR(SetNum) & "= " & RemoveFluidComma(.SetName, "", True) & ","
			OutString = OutString & ToSTR(.NumConstraintParams)
			StreamWriter.WriteLine(OutString)

			' The count written after the comma tells the reader how many following lines belong
			' to this set, so it must equal the number of BuildData lines written here.
			For CurrentIndex = 1 To .NumConstraintParams
                StreamWriter.WriteLine(.BuildData(CurrentIndex))
			Next

        End With

	End Sub

	' Routine to read in the reuirement data
	Friend Sub ReadConstraintSetsFromFile(ByRef FileNum As Integer, ByRef ErrFlag As Integer)

		' Reads the "Number Constraint Sets" count, then that many set blocks in the form
		' WriteConstraintSet produces. New sets are appended after any already present, so a
		' caller replacing all sets must call ClearAllSets first. The header number is not used:
		' each set gets the next free position. ErrFlag ends as 0 on success and -1 on failure.
		Dim lXCount As Integer
        Dim LocalSetName As String = ""
		Dim SepLocation, LocalConstraintCount As Integer
		Dim MaxNo As Integer
		Dim InpString As String
        Dim SetIndex, i As Integer
        Dim SeparatorType As Integer

		If EXE_Mode Then On Error Resume Next

        SeparatorType = 0

        ' ErrFlag is passed by reference, so a nonzero value from NewReadNumberOfItems stops the
        ' read before any set is created.
        NewReadNumberOfItems(FileNum, "Number Constraint Sets", MaxNo, ErrFlag, False)
		If ErrFlag Then
            GoTo File_Read_Error
        End If

        For lXCount = 1 To MaxNo

            InpString = NewLineInput(FileNum)
            ' Only the first ten characters, the length of "Constraint", are compared. A line such
            ' as "Constraint Set 3= Name,4" passes; any other line ends the read with ErrFlag -1.
            If InpString.Substring(0, 10) = "Constraint" Then

                ' SepLocation is derived from the "=" that WriteConstraintSet puts before the
                ' name. The same variable is handed to GetStringData and then GetIntegerData,
                ' which read the name and then the parameter count.
                SepLocation = InpString.IndexOf("=") + 2
                GetStringData(InpString, SepLocation, SeparatorType, LocalSetName, ErrFlag, True)
                ' Restores the commas that RemoveFluidComma replaced on writing, so the duplicate
                ' check compares the name as it is held in memory.
                LocalSetName = AddFluidComma(LocalSetName, True)

                ' A name already present is reported and its block is skipped, not loaded as a
                ' second set, which keeps names unique among sets read from files.
                If CheckDupConstraintSetName(LocalSetName) Then

                    ShowMessage("Design Requirement: " & LocalSetName & " already exists.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

                    ' The count is still parsed so exactly that many parameter lines can be read
                    ' and discarded. Otherwise those lines would be taken as the next header and
                    ' fail the "Constraint" test.
                    GetIntegerData(InpString, SepLocation, SeparatorType, LocalConstraintCount, ErrFlag)

                    For i = 1 To LocalConstraintCount
                        InpString = NewLineInput(FileNum)
                    Next i

                Else

                    ' The set is created before its count is parsed, so it exists even when the
                    ' count turns out to be 0.
                    SetIndex = CreateConstraintSet(LocalSetName)
                    GetIntegerData(InpString, SepLocation, SeparatorType, LocalConstraintCount, ErrFlag)

                    For i = 1 To LocalConstraintCount
                        ' Each parameter line is parsed by the set itself through ReadDataLine,
                        ' which reads from the same file number.
                        mvarConstraintSet(SetIndex).ReadDataLine(FileNum, ErrFlag)
                    Next
                End If

            Else
                ErrFlag = -1
                GoTo File_Read_Error

            End If
        Next lXCount

        ' Reaching here means every header began with "Constraint", and the flag is set to 0
        ' whatever the parsing helpers left in it.
        ErrFlag = 0
        Exit Sub

' Both error jumps land here. Any nonzero flag is normalised to -1, so callers only need to tell
' -1 from 0.
File_Read_Error:
        If ErrFlag Then
            ErrFlag = -1
        End If

	End Sub

	''' <summary>
	''' Starts with an empty catalog and no sets. The arrays stay unallocated until
	''' InitializeConstraintTypes or CreateConstraintSet runs, and the count-guarded members return
	''' defaults meanwhile.
	''' </summary>
	Private Sub Class_Initialize_Renamed()

		mvarNumConstraintTypes = 0
		mvarNumConstraintSets = 0

	End Sub

	''' <summary>
	''' Delegates to Class_Initialize_Renamed, so both counts are zero before any other member is
	''' used.
	''' </summary>
	Friend Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

	''' <summary>
	''' Resets both counts and releases the name, code and unit arrays and every set reference; the
	''' other four catalog arrays are left as they are.
	''' </summary>
	Private Sub Class_Terminate_Renamed()

		Dim lCount As Integer

		If EXE_Mode Then On Error Resume Next

        mvarNumConstraintTypes = 0
		mvarConstraintTypeName = Nothing
		mvarConstraintType = Nothing
		mvarConstraintUnitType = Nothing
		For lCount = 1 To mvarNumConstraintSets
		mvarConstraintSet(lCount) = Nothing
		Next
		mvarNumConstraintSets = 0

	End Sub

	''' <summary>
	''' Runs Class_Terminate_Renamed when the garbage collector finalizes the instance, then the
	''' base finalizer. The timing belongs to the collector, so other code cannot count on sets
	''' being cleared at any given moment.
	''' </summary>
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub

	' This function is designed to filter through the Relevant constraints so that you only have to call
	' this function to state if the particular constraint type is good for that object type
	Friend Function IsValidConstraint(ByRef ObjType As Integer, ByRef ConstraintType As Integer) As Boolean

		' Returns True when the object type accepts the code and False otherwise, including for
		' object types with no case. Junction codes are split by type: 16 takes mass outflow; 8
		' takes shutoff and the pressure drops; 6, 10, 12, 13, 14, 15, 20 and 21 take the pressure
		' drops only. Example: ObjType 8 with CN_JCT_MAX_DPO (308) gives True, while ObjType 16
		' with the same code gives False.
		IsValidConstraint = False

		Select Case ObjType
			' Accepts each of the 60 codes that the pipe catalog builds whether or not
			' EnableDalnoliaConstraints is set.
			Case -1
                Select Case ConstraintType
                    ' The Case lists match codes, not catalog positions. A row added to a catalog
                    ' needs its code listed here as well before IsRelevantConstraintSet and
                    ' LoadConstraintList treat it as relevant.
                    Case pipeconstEnums.CNPIPE_MAX_VEL_OVERALL, pipeconstEnums.CNPIPE_MIN_VEL_OVERALL, pipeconstEnums.CNPIPE_MAX_VEL_INLET, pipeconstEnums.CNPIPE_MIN_VEL_INLET, pipeconstEnums.CNPIPE_MAX_VEL_OUTLET, pipeconstEnums.CNPIPE_MIN_VEL_OUTLET
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_VFLOW_OVERALL, pipeconstEnums.CNPIPE_MIN_VFLOW_OVERALL, pipeconstEnums.CNPIPE_MAX_VFLOW_INLET, pipeconstEnums.CNPIPE_MIN_VFLOW_INLET, pipeconstEnums.CNPIPE_MAX_VFLOW_OUTLET, pipeconstEnums.CNPIPE_MIN_VFLOW_OUTLET
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_H_INLET_STATIC, pipeconstEnums.CNPIPE_MIN_H_INLET_STATIC, pipeconstEnums.CNPIPE_MAX_H_OUTLET_STATIC, pipeconstEnums.CNPIPE_MIN_H_OUTLET_STATIC
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_P_INLET_STATIC, pipeconstEnums.CNPIPE_MIN_P_INLET_STATIC, pipeconstEnums.CNPIPE_MAX_P_OUTLET_STATIC, pipeconstEnums.CNPIPE_MIN_P_OUTLET_STATIC
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_T_INLET_STATIC, pipeconstEnums.CNPIPE_MIN_T_INLET_STATIC, pipeconstEnums.CNPIPE_MAX_T_OUTLET_STATIC, pipeconstEnums.CNPIPE_MIN_T_OUTLET_STATIC
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_P_OVERALL_STATIC, pipeconstEnums.CNPIPE_MIN_P_OVERALL_STATIC
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_DPO, pipeconstEnums.CNPIPE_MIN_DPO
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_DP, pipeconstEnums.CNPIPE_MIN_DP
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_P_OVERALL_STAG, pipeconstEnums.CNPIPE_MIN_P_OVERALL_STAG
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_P_INLET_STAG, pipeconstEnums.CNPIPE_MIN_P_INLET_STAG, pipeconstEnums.CNPIPE_MAX_P_OUTLET_STAG, pipeconstEnums.CNPIPE_MIN_P_OUTLET_STAG
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_T_OUTLET_STAG, pipeconstEnums.CNPIPE_MIN_T_OUTLET_STAG, pipeconstEnums.CNPIPE_MAX_T_INLET_STAG, pipeconstEnums.CNPIPE_MIN_T_INLET_STAG
                        IsValidConstraint = True

                    Case pipeconstEnums.CNPIPE_MAX_REYNOLDS_OVERALL, pipeconstEnums.CNPIPE_MIN_REYNOLDS_OVERALL, pipeconstEnums.CNPIPE_MAX_REYNOLDS_OUTLET, pipeconstEnums.CNPIPE_MIN_REYNOLDS_OUTLET, pipeconstEnums.CNPIPE_MAX_REYNOLDS_INLET, pipeconstEnums.CNPIPE_MIN_REYNOLDS_INLET
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_MACH_OVERALL, pipeconstEnums.CNPIPE_MIN_MACH_OVERALL, pipeconstEnums.CNPIPE_MAX_MACH_OUTLET, pipeconstEnums.CNPIPE_MIN_MACH_OUTLET, pipeconstEnums.CNPIPE_MAX_MACH_INLET, pipeconstEnums.CNPIPE_MIN_MACH_INLET
                        IsValidConstraint = True

                    Case pipeconstEnums.CNPIPE_MAX_PGRAD, pipeconstEnums.CNPIPE_MIN_PGRAD
                        IsValidConstraint = True
                    Case pipeconstEnums.CNPIPE_MAX_MFLOW, pipeconstEnums.CNPIPE_MIN_MFLOW
                        IsValidConstraint = True

                    Case pipeconstEnums.CNPIPE_MAX_H_OUTLET_STAG, pipeconstEnums.CNPIPE_MIN_H_OUTLET_STAG, pipeconstEnums.CNPIPE_MAX_H_INLET_STAG, pipeconstEnums.CNPIPE_MIN_H_INLET_STAG
                        IsValidConstraint = True
                End Select

            ' Accepts exactly the twelve codes the pump catalog builds.
            Case 17
				Select Case ConstraintType
                    Case pumpconstEnum.CNPUMP_MAX_DPO, pumpconstEnum.CNPUMP_MIN_DPO, pumpconstEnum.CNPUMP_MAX_DP, pumpconstEnum.CNPUMP_MIN_DP
                        IsValidConstraint = True
                    Case pumpconstEnum.CNPUMP_MAX_PRES, pumpconstEnum.CNPUMP_MIN_PRES
                        IsValidConstraint = True
                    Case pumpconstEnum.CNPUMP_MAX_POWER, pumpconstEnum.CNPUMP_MIN_POWER
                        IsValidConstraint = True
                    Case pumpconstEnum.CNPUMP_MAX_PCT_BEP, pumpconstEnum.CNPUMP_MIN_PCT_BEP
                        IsValidConstraint = True
                    Case pumpconstEnum.CNPUMP_MAX_SPEED, pumpconstEnum.CNPUMP_MIN_SPEED
                        IsValidConstraint = True
                End Select
            ' Accepts exactly the eight codes the Cv catalog builds.
            Case 9
                Select Case ConstraintType
                    Case cvconstEnum.CN_CV_MAX_DPO, cvconstEnum.CN_CV_MIN_DPO, cvconstEnum.CN_CV_MAX_DP, cvconstEnum.CN_CV_MIN_DP, cvconstEnum.CN_CV_MIN_OPENPCT, cvconstEnum.CN_CV_MAX_OPENPCT, cvconstEnum.CN_CV_MAX_CV, cvconstEnum.CN_CV_MIN_CV
                        IsValidConstraint = True
                End Select

            Case 16
                Select Case ConstraintType
                    Case jctconstEnum.CN_JCT_MAX_MFLOW, jctconstEnum.CN_JCT_MIN_MFLOW
                        IsValidConstraint = True
                End Select

            Case 8
                Select Case ConstraintType
                    Case jctconstEnum.CN_JCT_MAX_SHUTOFF_DP
                        IsValidConstraint = True
                    Case jctconstEnum.CN_JCT_MAX_DPO, jctconstEnum.CN_JCT_MIN_DPO, jctconstEnum.CN_JCT_MAX_DP, jctconstEnum.CN_JCT_MIN_DP
                        IsValidConstraint = True
                End Select

            ' These object types share the junction pressure drop codes but accept neither mass
            ' outflow nor shutoff codes.
            Case 6, 10, 12, 13, 14, 15, 20, 21
                Select Case ConstraintType
                    Case jctconstEnum.CN_JCT_MAX_DPO, jctconstEnum.CN_JCT_MIN_DPO, jctconstEnum.CN_JCT_MAX_DP, jctconstEnum.CN_JCT_MIN_DP
                        IsValidConstraint = True
                End Select
        End Select

	End Function

	' This function returns a string with the valid junction type(s) that a particular constraint type needs
	Friend Function ValidJunctionType(ByRef ConstraintType As Integer) As String

		' Returns the junction type text for codes that belong to one junction kind, "Multiple"
		' for codes shared by several, and an empty string for any other code, including every
		' pipe, pump and Cv code. Example: CN_JCT_MAX_SHUTOFF_DP (302) gives JunctionTypeText(8),
		' the same type 8 that IsValidConstraint accepts it for, and CN_JCT_MAX_DPO (308) gives
		' "Multiple".
		Select Case ConstraintType
			Case jctconstEnum.CN_JCT_MIN_MFLOW, jctconstEnum.CN_JCT_MAX_MFLOW, jctconstEnum.CN_JCT_MIN_VFLOW, jctconstEnum.CN_JCT_MAX_VFLOW
                ValidJunctionType = ComponentData.JunctionTypeText(16)

            Case jctconstEnum.CN_JCT_MIN_PV_MARGIN, jctconstEnum.CN_JCT_MAX_DPO, jctconstEnum.CN_JCT_MIN_DPO, jctconstEnum.CN_JCT_MAX_DH, jctconstEnum.CN_JCT_MIN_DH, jctconstEnum.CN_JCT_MAX_DP, jctconstEnum.CN_JCT_MIN_DP
                ValidJunctionType = "Multiple"

            Case jctconstEnum.CN_JCT_MAX_SHUTOFF_DH, jctconstEnum.CN_JCT_MAX_SHUTOFF_DP
                ValidJunctionType = ComponentData.JunctionTypeText(8)
            Case Else
                ValidJunctionType = ""
        End Select
	End Function

	' Routine to check to see if the import constraint set is relevant to the
	' pType passed.  Pass in the local data structure.
	Friend Function IsRelevantConstraintSet(ByRef ObjType As Integer, ByRef localConstraintSet As DesignRequirement) As Boolean

		' Returns True as soon as one parameter's code is accepted by IsValidConstraint for
		' ObjType, and False for a set with no parameters or none accepted. Each ConstraintIndex
		' is a position in this manager's catalog, turned into a code through mvarConstraintType,
		' so the set must have been built against this catalog. Example: a set whose only
		' parameter is pipe row 3 (code 5) is relevant for ObjType -1 but not for 17.
		Dim CurrentIndex As Integer

		IsRelevantConstraintSet = False

		With localConstraintSet
			For CurrentIndex = 1 To .NumConstraintParams
				'Check ID's because have multiple types (pipes, pumps, valves, etc...)
				'Note: it could be that an object might be listed twice if multiple constraint types for the object
				If IsValidConstraint(ObjType, mvarConstraintType(.ConstraintIndex(CurrentIndex))) Then
					IsRelevantConstraintSet = True
					Exit Function
				End If
			Next CurrentIndex
		End With


	End Function


	' This loads the existing constraint type information into another constraint manager
	'-
	' OtherConstraintManager - constraint manager that will hold the constraint information.
	' SetType - handles the type of set
	Friend Sub StoreConstraintManager(ByRef OtherConstraintManager As DesignRequirementMgr, ByRef SetType As Integer)

        ' Copies this manager's sets into another manager after rebuilding that manager's catalog
        ' for SetType. Each parameter reaches AddConstraintParam as this manager's code and row
        ' name, not as a position. InitializeConstraintTypes removes no sets, so sets already held
        ' by the other manager remain, and the copies are appended after them without a duplicate
        ' name check.
        Dim CurrentSet, CompParamCount, NewConstIndex, OtherIndex, NewParamIndex As Integer
        Dim TempIndex As Integer


		With OtherConstraintManager
            'Initialize the constraint managers in case they are empty or totally different
			.InitializeConstraintTypes(SetType)

			'Transfer over constraints
			For CurrentSet = 1 To NumConstraintSets
				' Inside this inner With, members such as .SetName refer to this manager's set,
				' while the receiving manager is always named in full.
				With mvarConstraintSet(CurrentSet)
					NewConstIndex = OtherConstraintManager.CreateConstraintSet(.SetName)
					For CompParamCount = 1 To .NumConstraintParams
                        ' OtherIndex receives the numeric code for the parameter's catalog
                        ' position in this manager.
                        OtherIndex = ConstraintType(.ConstraintIndex(CompParamCount))
                        TempIndex = OtherConstraintManager.ConstraintSet(NewConstIndex).AddConstraintParam(OtherIndex, ConstraintTypeName(.ConstraintIndex(CompParamCount)), .ConstraintValue(CompParamCount), .ConstraintUnits(CompParamCount))
                        NewParamIndex = TempIndex
                    Next CompParamCount
                End With
            Next CurrentSet


        End With

	End Sub

	' This routine restores the constraint data from one manager to another.
	' It assumes that the other manager contains the correct data for the
	' the constraint type. If so, It clears the existing data and copies the
	' constraint data from the other constraint manager.
	Friend Sub RestoreConstraintManager(ByRef OtherConstraintManager As DesignRequirementMgr)

        ' Replaces this manager's sets with copies of the other manager's sets. The other
        ' manager's positions are turned into codes and names through this manager's
        ' ConstraintType and ConstraintTypeName, and this catalog is not rebuilt here, so both
        ' catalogs must come from the same SetType. Example: a parameter at the other manager's
        ' row 3 is copied with ConstraintType(3) of this manager, which is 5 only when this
        ' catalog is the pipe one.
        Dim CurrentSet, CompParamCount, NewConstIndex, OtherIndex, NewParamIndex As Integer
        Dim TempIndex As Integer

		'Clear all constraint sets, so new set stored will be complete, equivalent replacement
        ClearAllSets()

		'Transfer over constraints
		For CurrentSet = 1 To OtherConstraintManager.NumConstraintSets
			' If the other manager is this same instance, ClearAllSets has already emptied it, the
			' loop bound is 0 and nothing is copied.
			With OtherConstraintManager.ConstraintSet(CurrentSet)
				NewConstIndex = CreateConstraintSet(.SetName)
				For CompParamCount = 1 To .NumConstraintParams
                    OtherIndex = ConstraintType(.ConstraintIndex(CompParamCount))
                    TempIndex = mvarConstraintSet(NewConstIndex).AddConstraintParam(OtherIndex, ConstraintTypeName(.ConstraintIndex(CompParamCount)), .ConstraintValue(CompParamCount), .ConstraintUnits(CompParamCount))
                    NewParamIndex = TempIndex
                Next CompParamCount
            End With
        Next CurrentSet

	End Sub

	''' <summary>
	''' Counts the pipes in GlobalDeclarations.PipeObj, positions 1 to MaxPipeIndex, whose
	''' constraint name list contains the given name. Exit For stops at the first hit, so a pipe
	''' that lists the name twice still counts once. Example: pipes 1 and 3 listing the name and
	''' pipe 2 not give 2.
	''' </summary>
	Private Function NumPipesUsingConstraint(ByRef LocalConstraintName As String) As Integer

        Dim CurrentIndex As Integer
        Dim CurrParamIndex As Integer

		NumPipesUsingConstraint = 0

		For CurrentIndex = 1 To GlobalDeclarations.MaxPipeIndex
			With GlobalDeclarations.PipeObj(CurrentIndex)
				For CurrParamIndex = 1 To .NumConstraints
					If .ConstraintName(CurrParamIndex) = LocalConstraintName Then
						NumPipesUsingConstraint = NumPipesUsingConstraint + 1
						Exit For
					End If
				Next CurrParamIndex
			End With
		Next CurrentIndex


	End Function


    ' Add the design requirements to the tree view to enable the user interface to display it.
    ' Parameters: LocalTreeView - Graphical treeview control object indicating where to place it.
    '             ConstraintSetType - type of constraint set it is (ie pipe, cv, etc...)
    '             UpdateOnlySetIndex - When an alert comes back, only need to update the information
    '                                  associated with the constraint set index that caused the alert.
    ' Returns; nothing.
    Friend Sub FillDesignRequirementTreeView(ByRef LocalTreeView As System.Windows.Forms.TreeView, _
                   ByVal ConstraintSetType As constraintEnum, _
                  Optional ByVal UpdateOnlySetIndex As Integer = -1)

        ' Builds one node per set, captioned with the set name, with one child per parameter
        ' reading "<type name> = <value> <units>". A negative UpdateOnlySetIndex clears the tree
        ' and rebuilds every set; a set position refreshes only the children of that set's
        ' existing node. Set data comes from the global manager picked by ConstraintSetType, while
        ' a full rebuild takes its range from this instance's NumConstraintSets, so the two counts
        ' must agree.
        Dim CurrentSet, FirstSet, NewNumAlerts As Integer
        Dim PipePrefix, PumpPrefix, CVPrefix, JctPrefix As String
        Dim ConstraintName, PipeName, PumpName, CVName, JctName As String
        Dim key, parentkey As String
        Dim nodeAlert As System.Windows.Forms.TreeNode


        ' A new ImageList is made on every call, so the Count test always passes and all images
        ' are added. Their order fixes the indexes named in drimagelistEnum, for example
        ' DesignAlertRed at 2 for drimagelistRedTriangle. Only a full rebuild attaches the list to
        ' the tree.
        Dim imagelist As New System.Windows.Forms.ImageList

        If imagelist.Images.Count = 0 Then
            imagelist.Images.Add(My.Resources.DesignAlertBlack)
            imagelist.Images.Add(My.Resources.DesignAlertRedMulti)
            imagelist.Images.Add(My.Resources.DesignAlertRed)
            imagelist.Images.Add(My.Resources.Gears_Meshed_Gold)
            imagelist.Images.Add(My.Resources.OptSumry_LinkedPipes)
            imagelist.Images.Add(My.Resources.OptSumry_Pipe)
            imagelist.Images.Add(My.Resources.COSTDB_JunctionType)
            imagelist.Images.Add(My.Resources.OptSumry_Junction)
            imagelist.Images.Add(My.Resources.ocPumps)
            imagelist.Images.Add(My.Resources.ocValves)
            imagelist.Images.Add(My.Resources.ocHEX)
            imagelist.Images.Add(My.Resources.ocTankOutput)
            imagelist.Images.Add(My.Resources.ocForces16)
        End If

        ' Prefixes combine with "C" and the set position into node keys: set 3 in the Cv branch
        ' gets key "AC1C3" and its parameter nodes "AC1C3-p1". A partial update finds the set node
        ' by rebuilding that same key.
        PumpPrefix = "AP1"
        JctPrefix = "AJ1"
        PipePrefix = "AM1"
        CVPrefix = "AC1"

        PipeName = PipePrefix + "C"
        CVName = CVPrefix + "C"
        JctName = JctPrefix + "C"
        PumpName = PumpPrefix + "C"

        ' Hiding the tree while nodes change avoids repainting on each addition. It is shown again
        ' at the end, even when ConstraintSetType has no case.
        LocalTreeView.Visible = False

        If UpdateOnlySetIndex < 0 Then
            'Add Main search node
            'Give it a key such that it is always empty and set it false.
            LocalTreeView.Nodes.Clear()
            LocalTreeView.ImageList = imagelist
            FirstSet = 1
            NewNumAlerts = NumConstraintSets

        Else
            ' Setting FirstSet and NewNumAlerts to the same position makes the loop below run
            ' once.
            FirstSet = UpdateOnlySetIndex
            NewNumAlerts = UpdateOnlySetIndex

        End If

        Dim i As Integer
        Dim ii As Integer
        Dim nodeset As System.Windows.Forms.TreeNode

        Select Case ConstraintSetType

            Case constraintEnum.constraintPipes


                Dim ptrPipeConstSets As DesignRequirementMgr
                ' PipeConstraints is the global pipe manager; the other branches use
                ' PumpConstraints, CvConstraints and JctConstraints the same way.
                ptrPipeConstSets = PipeConstraints

                For CurrentSet = FirstSet To NewNumAlerts
                    parentkey = PipeName & CurrentSet.ToString
                    If UpdateOnlySetIndex < 0 Then
                        nodeset = AddNodeToTreeView(LocalTreeView, "", parentkey, ptrPipeConstSets.ConstraintSet(CurrentSet).SetName, drimagelistEnum.drimagelistBlackTirangle, Nothing)
                    Else
                        ' The set node must already exist from an earlier full build. Its children
                        ' are removed and added again, so edited values replace the old ones.
                        nodeset = FindTreeNodeByNameKey(LocalTreeView, parentkey)
                        nodeset.Nodes.Clear()
                    End If

                    i = 1
                    ' The key is built once per set with i = 1, so every parameter node of a set
                    ' is added under the same key string.
                    key = parentkey & "-p" & i.ToString
                    For ii = 1 To ptrPipeConstSets.ConstraintSet(CurrentSet).NumConstraintParams
                        ' ConstraintIndex(ii) is a position in the global manager's catalog, so
                        ' the displayed name is read from that manager, not from this instance.
                        ConstraintName = ptrPipeConstSets.ConstraintTypeName(ptrPipeConstSets.ConstraintSet(CurrentSet).ConstraintIndex(ii)) & " = " & ToSTR(ptrPipeConstSets.ConstraintSet(CurrentSet).ConstraintValue(ii)) & " " & ptrPipeConstSets.ConstraintSet(CurrentSet).ConstraintUnits(ii)
                        nodeAlert = AddNodeToTreeView(LocalTreeView, parentkey, key, ConstraintName, drimagelistEnum.drimagelistRedTriangle, nodeset)
                    Next
                Next
                ' Clears only the local reference; the global manager is unaffected.
                ptrPipeConstSets = Nothing


            Case constraintEnum.constraintPumps

                Dim ptrPumpConstSets As DesignRequirementMgr
                ptrPumpConstSets = PumpConstraints

                For CurrentSet = FirstSet To NewNumAlerts
                    parentkey = PipeName & CurrentSet.ToString
                    If UpdateOnlySetIndex < 0 Then
                        nodeset = AddNodeToTreeView(LocalTreeView, "", parentkey, ptrPumpConstSets.ConstraintSet(CurrentSet).SetName, drimagelistEnum.drimagelistBlackTirangle, Nothing)
                    Else
                        nodeset = FindTreeNodeByNameKey(LocalTreeView, parentkey)
                        nodeset.Nodes.Clear()

                    End If

                    i = 1
                    key = parentkey & "-p" & i.ToString
                    For ii = 1 To ptrPumpConstSets.ConstraintSet(CurrentSet).NumConstraintParams
                        ConstraintName = ptrPumpConstSets.ConstraintTypeName(ptrPumpConstSets.ConstraintSet(CurrentSet).ConstraintIndex(ii)) & " = " & ToSTR(ptrPumpConstSets.ConstraintSet(CurrentSet).ConstraintValue(ii)) & " " & ptrPumpConstSets.ConstraintSet(CurrentSet).ConstraintUnits(ii)
                        nodeAlert = AddNodeToTreeView(LocalTreeView, parentkey, key, ConstraintName, drimagelistEnum.drimagelistRedTriangle, nodeset)
                    Next
                Next
                ptrPumpConstSets = Nothing


            Case constraintEnum.constraintCVs

                Dim ptrCVConstSets As DesignRequirementMgr
                ptrCVConstSets = CvConstraints

                For CurrentSet = FirstSet To NewNumAlerts
                    parentkey = CVName & CurrentSet.ToString
                    If UpdateOnlySetIndex < 0 Then
                        nodeset = AddNodeToTreeView(LocalTreeView, "", parentkey, ptrCVConstSets.ConstraintSet(CurrentSet).SetName, drimagelistEnum.drimagelistBlackTirangle, Nothing)
                    Else
                        nodeset = FindTreeNodeByNameKey(LocalTreeView, parentkey)
                        nodeset.Nodes.Clear()
                    End If

                    i = 1
                    key = parentkey & "-p" & i.ToString
                    For ii = 1 To ptrCVConstSets.ConstraintSet(CurrentSet).NumConstraintParams
                        ConstraintName = ptrCVConstSets.ConstraintTypeName(ptrCVConstSets.ConstraintSet(CurrentSet).ConstraintIndex(ii)) & " = " & ToSTR(ptrCVConstSets.ConstraintSet(CurrentSet).ConstraintValue(ii)) & " " & ptrCVConstSets.ConstraintSet(CurrentSet).ConstraintUnits(ii)
                        nodeAlert = AddNodeToTreeView(LocalTreeView, parentkey, key, ConstraintName, drimagelistEnum.drimagelistRedTriangle, nodeset)
                    Next
                Next

                ptrCVConstSets = Nothing


            Case constraintEnum.constraintJcts

                Dim ptrJctConstSets As DesignRequirementMgr
                ptrJctConstSets = JctConstraints

                For CurrentSet = FirstSet To NewNumAlerts
                    parentkey = JctName & CurrentSet.ToString
                    If UpdateOnlySetIndex < 0 Then
                        nodeset = AddNodeToTreeView(LocalTreeView, "", parentkey, ptrJctConstSets.ConstraintSet(CurrentSet).SetName, drimagelistEnum.drimagelistBlackTirangle, Nothing)
                    Else
                        nodeset = FindTreeNodeByNameKey(LocalTreeView, parentkey)
                        nodeset.Nodes.Clear()
                    End If

                    i = 1
                    key = parentkey & "-p" & i.ToString
                    For ii = 1 To ptrJctConstSets.ConstraintSet(CurrentSet).NumConstraintParams
                        ConstraintName = ptrJctConstSets.ConstraintTypeName(ptrJctConstSets.ConstraintSet(CurrentSet).ConstraintIndex(ii)) & " = " & ToSTR(ptrJctConstSets.ConstraintSet(CurrentSet).ConstraintValue(ii)) & " " & ptrJctConstSets.ConstraintSet(CurrentSet).ConstraintUnits(ii)
                        nodeAlert = AddNodeToTreeView(LocalTreeView, parentkey, key, ConstraintName, drimagelistEnum.drimagelistRedTriangle, nodeset)
                    Next
                Next

                ptrJctConstSets = Nothing

        End Select

        LocalTreeView.Visible = True


    End Sub

    ''' <summary>
    ''' Cv valve codes occupy 101 to 111. CN_CV_MAX repeats the last code as the top of the range
    ''' and so shares 111 with CN_CV_MIN_DP. Eight of these codes have catalog rows; the PV margin
    ''' and DH codes do not.
    ''' </summary>
    Friend Enum cvconstEnum
        CN_CV_MAX_DPO = 101
        CN_CV_MIN_DPO = 102
        CN_CV_MAX_OPENPCT = 103
        CN_CV_MIN_OPENPCT = 104
        CN_CV_PV_MARGIN = 105
        CN_CV_MAX_DH = 106
        CN_CV_MIN_DH = 107
        CN_CV_MAX_CV = 108
        CN_CV_MIN_CV = 109
        CN_CV_MAX_DP = 110
        CN_CV_MIN_DP = 111
        CN_CV_MAX = 111
    End Enum

    ''' <summary>
    ''' Indexes into the image list built in FillDesignRequirementTreeView, in the order the images
    ''' are added there, so inserting an image mid-list shifts every later index. The tree code uses
    ''' only the black and red triangle entries.
    ''' </summary>
    Private Enum drimagelistEnum
        drimagelistBlackTirangle = 0
        drimagelistMultiRedTriangle = 1
        drimagelistRedTriangle = 2
        drimagelistGears = 3
        drimagelistMultiPipes = 4
        drimagelistPipe = 5
        drimagelistMultiJct = 6
        drimagelistJunction = 7
        drimagelistPump = 8
        drimagelistValve = 9
        drimagelistHeatExchanger = 10
        drimagelistTank = 11
        drmagelistForce = 12
    End Enum

    ''' <summary>
    ''' General codes start at 401, above every pipe, pump, Cv and junction code, so the ranges do
    ''' not overlap. CN_GEN_MAX equals the only code and marks the end of the range.
    ''' </summary>
    Friend Enum generalconstEnum
        CN_GEN_MAX_INIT_COST = 401
        CN_GEN_MAX = 401
    End Enum

    ''' <summary>
    ''' Junction codes run from 301 to 313, with CN_JCT_MAX equal to the last. The catalog has rows
    ''' for 302, 306, 307, 308, 309, 312 and 313. ValidJunctionType also maps 301, 303, 304, 305,
    ''' 310 and 311, which have no catalog row.
    ''' </summary>
    Friend Enum jctconstEnum
        CN_JCT_MIN_PV_MARGIN = 301
        CN_JCT_MAX_SHUTOFF_DP = 302
        CN_JCT_MAX_SHUTOFF_DH = 303
        CN_JCT_MAX_VFLOW = 304
        CN_JCT_MIN_VFLOW = 305
        CN_JCT_MAX_MFLOW = 306
        CN_JCT_MIN_MFLOW = 307
        CN_JCT_MAX_DPO = 308
        CN_JCT_MIN_DPO = 309
        CN_JCT_MAX_DH = 310
        CN_JCT_MIN_DH = 311
        CN_JCT_MAX_DP = 312
        CN_JCT_MIN_DP = 313
        CN_JCT_MAX = 313
    End Enum

    ''' <summary>
    ''' Pipe codes run from 1 to 77 and are numbered by group, not in catalog order:
    ''' CNPIPE_MAX_PGRAD is 5 but sits in the third catalog row. CNPIPE_MAX equals the highest code
    ''' and is also the initial size of the pipe catalog arrays, which hold at most 62 rows. The PV
    ''' margin, head gradient, HGL and EGL codes have no catalog row.
    ''' </summary>
    Friend Enum pipeconstEnums
        CNPIPE_MAX_VEL_OVERALL = 1
        CNPIPE_MIN_VEL_OVERALL = 2
        CNPIPE_MAX_P_OVERALL_STATIC = 3
        CNPIPE_MIN_P_OVERALL_STATIC = 4
        CNPIPE_MAX_PGRAD = 5
        CNPIPE_MIN_PGRAD = 6
        CNPIPE_MAX_VFLOW_OVERALL = 7
        CNPIPE_MIN_VFLOW_OVERALL = 8
        CNPIPE_MAX_MFLOW = 9
        CNPIPE_MIN_MFLOW = 10
        CNPIPE_MIN_PV_MARGIN = 11
        CNPIPE_MAX_HGRAD = 12
        CNPIPE_MIN_HGRAD = 13
        CNPIPE_MAX_P_OVERALL_STAG = 14
        CNPIPE_MAX_P_INLET_STAG = 15
        CNPIPE_MAX_P_INLET_STATIC = 16
        CNPIPE_MAX_P_OUTLET_STAG = 17
        CNPIPE_MAX_P_OUTLET_STATIC = 18
        CNPIPE_MIN_P_OVERALL_STAG = 19
        CNPIPE_MIN_P_INLET_STAG = 20
        CNPIPE_MIN_P_INLET_STATIC = 21
        CNPIPE_MIN_P_OUTLET_STAG = 22
        CNPIPE_MIN_P_OUTLET_STATIC = 23
        CNPIPE_MAX_HGL_OVERALL = 24
        CNPIPE_MAX_HGL_INLET = 25
        CNPIPE_MAX_HGL_OUTLET = 26
        CNPIPE_MAX_EGL_OVERALL = 27
        CNPIPE_MAX_EGL_INLET = 28
        CNPIPE_MAX_EGL_OUTLET = 29
        CNPIPE_MIN_HGL_OVERALL = 30
        CNPIPE_MIN_HGL_INLET = 31
        CNPIPE_MIN_HGL_OUTLET = 32
        CNPIPE_MIN_EGL_OVERALL = 33
        CNPIPE_MIN_EGL_INLET = 34
        CNPIPE_MIN_EGL_OUTLET = 35
        CNPIPE_MAX_MOP_MAOP_RATIO = 36
        CNPIPE_MAX_OD_WALLTHICK_RATIO = 37
        CNPIPE_MAX_REYNOLDS_OVERALL = 38
        CNPIPE_MIN_REYNOLDS_OVERALL = 39
        CNPIPE_MAX_REYNOLDS_INLET = 40
        CNPIPE_MIN_REYNOLDS_INLET = 41
        CNPIPE_MAX_REYNOLDS_OUTLET = 42
        CNPIPE_MIN_REYNOLDS_OUTLET = 43
        CNPIPE_MAX_MACH_OVERALL = 44
        CNPIPE_MIN_MACH_OVERALL = 45
        CNPIPE_MAX_MACH_INLET = 46
        CNPIPE_MIN_MACH_INLET = 47
        CNPIPE_MAX_MACH_OUTLET = 48
        CNPIPE_MIN_MACH_OUTLET = 49
        CNPIPE_MAX_DPO = 50
        CNPIPE_MIN_DPO = 51
        CNPIPE_MAX_DP = 52
        CNPIPE_MIN_DP = 53
        CNPIPE_MAX_T_INLET_STAG = 54
        CNPIPE_MAX_T_INLET_STATIC = 55
        CNPIPE_MAX_T_OUTLET_STAG = 56
        CNPIPE_MAX_T_OUTLET_STATIC = 57
        CNPIPE_MIN_T_INLET_STAG = 58
        CNPIPE_MIN_T_INLET_STATIC = 59
        CNPIPE_MIN_T_OUTLET_STAG = 60
        CNPIPE_MIN_T_OUTLET_STATIC = 61
        CNPIPE_MAX_H_INLET_STAG = 62
        CNPIPE_MAX_H_INLET_STATIC = 63
        CNPIPE_MAX_H_OUTLET_STAG = 64
        CNPIPE_MAX_H_OUTLET_STATIC = 65
        CNPIPE_MIN_H_INLET_STAG = 66
        CNPIPE_MIN_H_INLET_STATIC = 67
        CNPIPE_MIN_H_OUTLET_STAG = 68
        CNPIPE_MIN_H_OUTLET_STATIC = 69
        CNPIPE_MAX_VEL_INLET = 70
        CNPIPE_MIN_VEL_INLET = 71
        CNPIPE_MAX_VEL_OUTLET = 72
        CNPIPE_MIN_VEL_OUTLET = 73
        CNPIPE_MAX_VFLOW_INLET = 74
        CNPIPE_MIN_VFLOW_INLET = 75
        CNPIPE_MAX_VFLOW_OUTLET = 76
        CNPIPE_MIN_VFLOW_OUTLET = 77
        CNPIPE_MAX = 77
    End Enum

    ''' <summary>
    ''' Pump codes run from 201 to 225, with CNPUMP_MAX equal to CNPUMP_MIN_DP. The pump catalog
    ''' builds rows for twelve of them: the DPO, DP, PRES, POWER, PCT_BEP and SPEED pairs.
    ''' </summary>
    Friend Enum pumpconstEnum
        CNPUMP_MAX_DH = 201
        CNPUMP_MIN_DH = 202
        CNPUMP_MAX_PCT_DHSO = 203
        CNPUMP_MIN_PCT_DHSO = 204
        CNPUMP_MAX_DPO = 205
        CNPUMP_MIN_DPO = 206
        CNPUMP_MIN_NPSH_MARGIN = 207
        CNPUMP_MIN_NPSP_MARGIN = 208
        CNPUMP_PCT_NPSH_MARGIN = 209
        CNPUMP_MAX_PRES = 210
        CNPUMP_MIN_PRES = 211
        CNPUMP_MAX_POWER = 212
        CNPUMP_MIN_POWER = 213
        CNPUMP_MAX_PCT_FLOW = 214
        CNPUMP_MIN_PCT_FLOW = 215
        CNPUMP_MAX_PCT_REQ_HEAD = 216
        CNPUMP_MIN_PCT_REQ_HEAD = 217
        CNPUMP_MAX_PCT_BEP = 218
        CNPUMP_MIN_PCT_BEP = 219
        CNPUMP_MAX_PCT_IMP = 220
        CNPUMP_MIN_PCT_IMP = 221
        CNPUMP_MAX_SPEED = 222
        CNPUMP_MIN_SPEED = 223
        CNPUMP_MAX_DP = 224
        CNPUMP_MIN_DP = 225
        CNPUMP_MAX = 225
    End Enum
End Class
