Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard.eArrowDBLib
Imports ParametricDataDotNetStandard.sArrowDBLib
Imports System.Runtime.InteropServices
Imports System.Diagnostics.CodeAnalysis
Imports System.Xml.Serialization
Imports System.IO
Imports System.IO.Compression
Imports MatLibArrow11
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports C1.C1Excel
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars.Ribbon
Imports C1.Win.C1Ribbon
Imports ParametricDataDotNetStandard
Imports System.Windows.Forms.DataVisualization.Charting
Imports ParametricDataDotNetStandard.XDRModelInterface
Imports ParametricDataDotNetStandard.MethodModelInterface
Imports DevExpress.Spreadsheet


Partial Module Optimization_Mod

    '	ADJUSTMENT TO FORTRAN CODE

    ' Stores Values in form for display


    ' Used to store values during discrete optimization, separating continuous from discrete values
    ' DOC = Discrete Optimization Control
    Private ContinuousDesignVariableValue() As Double
    Private ContinuousConstraintValue() As Double

    Private NRXBND As Integer
    Private NCXBND As Integer
    Private XBND() As Double

    Private SIZE_XBND As Integer
    Private IFIL As Integer

    Private BX() As Double
    Private IBX() As Integer
    Private BXL() As Double
    Private BXU() As Double
    Private XBST() As Double
    Private IPRDOC As Integer

    Private j1 As Integer
    Private II As Integer
    Private JJ As Integer
    Private K1 As Integer
    Private FBST As Double
    Private CTSAV As Double
    Private NODE2 As Integer
    Private NODEST As Integer
    Private icount1 As Integer
    Private NOPT As Integer
    Private ICYC As Integer
    Private NSEP As Integer
    Private IFATHM As Integer
    Private NODES1 As Integer
    Private NODE1 As Integer
    Private N1 As Integer

    Private FBST1

    ''' <summary>
    ''' A repeat call does little: the output file is closed only while OptOutFileOpen is set, and
    ''' the method is restored only while TempOptMethod is nonzero.
    ''' </summary>
    Friend Sub CloseOptFile()

        ' Errors are ignored only in EXE mode. Otherwise a failure closing or deleting the file
        ' reaches the caller.
        If EXE_Mode Then On Error Resume Next

        If OptOutFileOpen Then 'If an .OUT file has been opened via this process, then this file needs to be closed when finished.
            CloseDOTOut()
            OptOutFileOpen = False
        End If
        If IPRINT = 0 Then
            'erase the .out file when iprint is set to not save.
            If FileExists(OptOutFileName) Then Kill(OptOutFileName)
        End If

        'Restore the original Optimization method
        If TempOptMethod > 0 Then
            OptimizationData.Method = TempOptMethod
        End If

        'Clear the temporary method to show no longer being used
        TempOptMethod = 0

    End Sub

    ''' <summary>
    ''' Snapshots the continuous result and resets the discrete search state before a discrete pass.
    ''' Does nothing when there are no discrete design variables.
    ''' </summary>
    Friend Sub InitializeDOC()

        ' This optimization procedure used to round pipe size numbers
        if numdiscretedesignvariables = 0 Then Exit Sub
        ' Arrays are used from index 1, so the upper bound equals the count. With no constraints,
        ' a bound of 1 still gives a usable array.
        ContinuousDesignVariableValue = New Double(NumDesignVariables) {}
        If NumConstraints > 0 Then
            ContinuousConstraintValue = New Double(NumConstraints) {}
        Else
            ContinuousConstraintValue = New Double(1) {}
        End If

        ' This is taken before the discrete pass, so the continuous result stays available after
        ' it.
        ContinuousObjective = objective

        For Index As Long = 1 To NumDesignVariables

            ContinuousDesignVariableValue(Index) = DesignVariableValue(Index)

        Next Index

        For Index As Long = 1 To NumConstraints

            ContinuousConstraintValue(Index) = ConstraintValue(Index)

        Next Index

        SIZE_XBND = 10000
        NRXBND = NumDesignVariables + 1
        ' Here / is floating-point division, and the Integer assignment rounds to nearest. For
        ' example, 4 design variables give 5 rows and 2000 columns, and 5 give 6 rows and 1667.
        NCXBND = SIZE_XBND / NRXBND
        ' XBND has SIZE_XBND + 1 elements, indices 0 to 10000.
        ReDim XBND(SIZE_XBND)
        IFIL = 6

        ReDim BX(NumDesignVariables)
        ReDim IBX(NumDesignVariables)
        ReDim BXL(NumDesignVariables)
        ReDim BXU(NumDesignVariables)
        ReDim XBST(NumDesignVariables)

        IPRDOC = -1

        ' Initializing various arrays
        SetupDiscreteArrays()

        ' These are module-level, so they are zeroed here to keep a new discrete pass from
        ' starting with the previous pass's counters and best values.
        II = 0
        JJ = 0
        j1 = 0
        K1 = 0
        FBST = 0.0
        CTSAV = 0.0
        ICYC = 0
        NSEP = 0
        NOPT = 0
        FBST1 = 0
        IFATHM = 0
        icount1 = 0
        NODES1 = 0
        NODEST = 0
        NODE1 = 0
        NODE2 = 0
        N1 = 0

        ' The 21-element copies below throw unless IPRM, RPRM and both save arrays hold at least
        ' 21 elements.
        GAFailed = False

        'Save Print level and .rst level for re-setting after Discrete optimization completed
        Array.Copy(IPRM, IPRMSaveDiscrete, 21)
        Array.Copy(RPRM, RPRMSaveDiscrete, 21)

    End Sub

    Friend Sub GetClosestDiscretePipe(ByRef PipeIndex As Integer,
                                      ByRef Aconst As Single,
                                      ByRef Bconst As Single,
                                      ByRef UPipeIndex1 As Integer,
                                      ByRef UPipeIndex2 As Integer,
                                      ByRef Cconst As Single,
                                      ByRef Dconst As Single,
                                      ByRef UPipeIndex3 As Integer,
                                      ByRef UPipeIndex4 As Integer,
                                      ByVal UseSolverValue As Boolean)

        'Purpose: this returns the two closest discrete pipes (by u-pipe index) and the constraint weighting factor (which is good for pipes, but does not work as well for fittings).  used in reporting the design.

        If EXE_Mode Then On Error Resume Next

        Dim CurrTrueID As Single
        Dim APipeIndex As Integer
        Dim MSTString As String
        Dim Found As Boolean
        Dim WFound As Boolean
        Dim HFound As Boolean
        Dim l As Integer
        Dim m As Integer
        Dim i As Integer
        Dim maxductwidth As Single
        Dim maxductheight As Single
        Dim k As Integer

        APipeIndex = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)

        'If not using solver diameter, then it will use the truediameter.  used for non-dependent sized pipe.
        CurrTrueID = CSng(PipeObj(PipeIndex).IDFeet(If(UseSolverValue, diaChangeEnum.diaSolver, diaChangeEnum.diaTrueDiameter)))

        ' Geometry 4 is the duct case. Width and height are always the solver values, even when
        ' UseSolverValue is False.
        If PipeObj(PipeIndex).Geometry = 4 Then
            maxductwidth = CSng(PipeObj(PipeIndex).DuctWidthFeet(diaChangeEnum.diaSolver))
            maxductheight = CSng(PipeObj(PipeIndex).DuctHeightFeet(diaChangeEnum.diaSolver))

            If maxductwidth < maxductheight Then
                ' After the swap, width is always the larger dimension and height the smaller,
                ' whichever way the duct is oriented.
                SwapSingle(maxductwidth, maxductheight)
            End If
        End If

        ' Any one of these conditions skips interpolation. The routine then only looks up the
        ' unique pipe region that already lists this pipe number.
        If (APipeIndex = 0) Or (Not PipeObj(PipeIndex).IsPipeDiscreteOrDependent) Or OptimizationData.OptimizeLevel < 4 _
            Or Not IsAutomatedSizingUsedAny() Then

            'pipe doesn't belong to an ASR or is not using automated sizing, so just set discretes (this routine is only called if the pipe HAS been optimized)

            If PipeObj(PipeIndex).UniquePipeIndex > 0 Then
                'first, look in current unique pipe region - can save a lot of time if the pipe isn't moved to a different size range
                With UniquePipeSet(PipeObj(PipeIndex).UniquePipeIndex)
                    For i = 1 To .NumPipes
                        If .PipeNumber(i) = PipeObj(PipeIndex).Number Then
                            'pipe belongs to this unique pipe already
                            UPipeIndex1 = PipeObj(PipeIndex).UniquePipeIndex
                            UPipeIndex2 = 0 'not used
                            Aconst = 1.0
                            Bconst = 0.0
                            Cconst = 0.0
                            Dconst = 0.0
                            UPipeIndex3 = 0 'not used
                            UPipeIndex4 = 0 'not used
                            Exit Sub
                        End If
                    Next i
                End With
            End If

            'hence, the pipe has moved size ranges
            ''create the MST string
            With PipeObj(PipeIndex)
                MSTString = BuildMSTString(.Material, .Size, .MaterialType)
            End With

            'next, look in unique pipe regions with the same MSTString.
            With UniquePipeSet
                For k = 1 To .NumUniquePipes
                    'look at all regions with the same MSTString
                    If .UniquePipe(k).MSTString = MSTString Then
                        For i = 1 To .UniquePipe(k).NumPipes
                            If .UniquePipe(k).PipeNumber(i) = PipeObj(PipeIndex).Number Then
                                'pipe belongs to this unique pipe already
                                UPipeIndex1 = k
                                UPipeIndex2 = 0 'not used
                                Aconst = 1.0
                                Bconst = 0.0
                                Cconst = 0.0
                                Dconst = 0.0
                                UPipeIndex3 = 0 'not used
                                UPipeIndex4 = 0 'not used
                                Exit Sub
                            End If
                        Next i
                    End If
                Next k
            End With

            ' This is the last resort: search every region regardless of MSTString.
            With UniquePipeSet
                For k = 1 To .NumUniquePipes
                    For i = 1 To .UniquePipe(k).NumPipes
                        If .UniquePipe(k).PipeNumber(i) = PipeObj(PipeIndex).Number Then
                            'pipe belongs to this unique pipe already
                            UPipeIndex1 = k
                            UPipeIndex2 = 0 'not used
                            Aconst = 1.0
                            Bconst = 0.0
                            Cconst = 0.0
                            Dconst = 0.0
                            UPipeIndex3 = 0 'not used
                            UPipeIndex4 = 0 'not used
                            Exit Sub
                        End If
                    Next i
                Next k
            End With

            'pipe can't be located in any regions.
            UPipeIndex1 = 1 'use the first region because we have to set it to something
            UPipeIndex2 = 0 'not used
            ' Aconst and Cconst are 0, so region 1 is named only to give a valid index and carries
            ' no weight.
            Aconst = 0.0
            Bconst = 0.0 'not used
            Cconst = 0.0
            Dconst = 0.0 'not used
            UPipeIndex3 = 0 'not used
            UPipeIndex4 = 0 'not used

            Exit Sub

        End If

        'we now have an APipeIndex, the size range number for this pipe; and the pipe size is discrete or dependent.  do the interpolation work

        With PipeSizeRange(APipeIndex)

            ' A single size takes all the weight, and only the first region index is set.
            If .NumDiscreteSizes = 1 Then
                UPipeIndex1 = .DiscreteSizeList(1).UniquePipeIndex
                UPipeIndex2 = 0
                Aconst = 1.0
                Bconst = 0.0
                Cconst = 0.0
                Dconst = 0.0
                UPipeIndex3 = 0
                UPipeIndex4 = 0
            Else 'more than one size
                If PipeSizeRange(APipeIndex).Geometry <> 4 Then ' pipe

                    ' find first discrete size GREATER than pipe
                    l = 0
                    Found = False
                    With PipeSizeRange(APipeIndex)
                        ' Taking the first larger entry as the upper bracket assumes
                        ' DiscreteSizeList is in ascending TrueDiameter order.
                        For i = 1 To .NumDiscreteSizes
                            If NearRealNumbers(CurrTrueID, .DiscreteSizeList(i).TrueDiameter, 0.99999) Then
                                Found = True
                                UPipeIndex1 = .DiscreteSizeList(i).UniquePipeIndex
                                UPipeIndex2 = 0
                                Aconst = 1.0
                                Bconst = 0.0
                                ' This exit leaves Cconst, Dconst, UPipeIndex3 and UPipeIndex4 as
                                ' the caller passed them; the interpolation below does not set
                                ' them either.
                                Exit Sub 'these conditions have already been satisfied.
                            Else
                                If CurrTrueID < .DiscreteSizeList(i).TrueDiameter Then
                                    l = i
                                    Exit For
                                End If
                            End If
                        Next i

                        'if size not found (and found = false),
                        'l = ASR.numdiscretesizes so that the previous and current sizes can be defined.

                        'next, identify the l-1 and l size for this pipe.
                        If l = 1 Then l = 2
                        ' Above the largest size the last two sizes are used and Aconst goes
                        ' negative; below the smallest, l = 2 makes Aconst exceed 1. Example:
                        ' sizes 0.5 and 1.0 ft with ID 0.4 ft give Aconst = 1.2 and Bconst = -0.2.
                        If l = 0 Then l = .NumDiscreteSizes 'this can happen if the pipe is larger than the largest pipe available.

                        With .DiscreteSizeList(l - 1)
                            UPipeIndex1 = .UniquePipeIndex
                            ' Linear weight on the lower size. Example: sizes 0.5 and 1.0 ft with
                            ' ID 0.6 ft give Aconst = 1 - 0.1/0.5 = 0.8 and Bconst = 0.2.
                            Aconst = 1.0 - (CurrTrueID - .TrueDiameter) / (PipeSizeRange(APipeIndex).DiscreteSizeList(l).TrueDiameter - .TrueDiameter)
                            UPipeIndex2 = PipeSizeRange(APipeIndex).DiscreteSizeList(l).UniquePipeIndex
                        End With
                        Bconst = 1.0 - Aconst
                    End With ' ApipeSizeRange
                Else ' ductwidth <> nothing

                    'find first discrete size GREATER than pipe
                    'if found, then set all equal to largest discrete width
                    'compare against follow on discrete width
                    l = 0
                    m = 0
                    Found = False
                    WFound = False
                    HFound = False

                    With PipeSizeRange(APipeIndex)
                        'FIND DISCRETE WIDTH
                        For k = 1 To .NumDiscreteWidths
                            ' When the width is not optimized this test is true at k = 1, so l
                            ' becomes 2 and l - 1 picks the first listed width with full weight.
                            If NearRealNumbers(maxductwidth, .DiscreteWidthList(k).TrueDuctWidth, 0.99999) _
                                Or (Not (PipeObj(PipeIndex).RectWidthOptimized)) Then
                                WFound = True
                                'if size = discrete, or fixed, no need to worry about interpolation factors
                                l = k + 1
                                Aconst = 1.0
                                Bconst = 0.0
                                Exit For
                            Else
                                If maxductwidth < .DiscreteWidthList(k).TrueDuctWidth Then
                                    l = k
                                    Exit For
                                End If
                            End If
                        Next k

                        'FIND DISCRETE HEIGHT
                        For k = 1 To .NumDiscreteHeights
                            ' As with width, an unoptimized height stops at k = 1, so m - 1 picks
                            ' the first listed height.
                            If NearRealNumbers(maxductheight, .DiscreteHeightList(k).TrueDuctHeight, 0.99999) Or
                                (Not (PipeObj(PipeIndex).RectHeightOptimized)) Then
                                HFound = True
                                m = k + 1
                                Cconst = 1.0
                                Dconst = 0.0
                                Exit For
                            Else
                                If maxductheight < .DiscreteHeightList(k).TrueDuctHeight Then
                                    m = k
                                    Exit For
                                End If
                            End If
                        Next k


                        'next, identify the l-1 and l width for this pipe.
                        If WFound = False Then
                            If l = 1 Then
                                l = 2
                            Else
                                ' l = 0 means the width exceeds every listed width, so the last
                                ' two widths are used.
                                If l = 0 Then l = .NumDiscreteWidths
                            End If

                            With .DiscreteWidthList(l - 1)

                                ' This uses the same bracketing as for pipes. Example: widths 1.0
                                ' and 1.5 ft with width 1.2 ft give Aconst = 1 - 0.2/0.5 = 0.6 and
                                ' Bconst = 0.4.
                                Aconst = 1.0 - (maxductwidth - .TrueDuctWidth) / (PipeSizeRange(APipeIndex).DiscreteWidthList(l).TrueDuctWidth - .TrueDuctWidth)
                                Bconst = 1.0 - Aconst
                            End With
                        End If

                        'Next, identify the m-1 and m height for this pipe.
                        If HFound = False Then
                            If m = 1 Then
                                m = 2
                            Else
                                If m = 0 Then m = .NumDiscreteHeights
                            End If

                            With .DiscreteHeightList(m - 1)
                                ' Cconst and Dconst weight heights m-1 and m, computed the same
                                ' way as the width weights.
                                Cconst = 1.0 - (maxductheight - .TrueDuctHeight) / (PipeSizeRange(APipeIndex).DiscreteHeightList(m).TrueDuctHeight - .TrueDuctHeight)
                                Dconst = 1.0 - Cconst
                            End With
                        End If

                        'Determine which discrete width and height are equal to user-defined size

                        For k = 1 To .NumDiscreteSizes
                            ' UPipeIndex1 is the size at width l-1 and height m-1. UPipeIndex2
                            ' moves to width l, UPipeIndex3 to height m, and UPipeIndex4 to both.
                            ' Aconst/Bconst weight widths l-1/l and Cconst/Dconst weight heights
                            ' m-1/m.
                            If NearRealNumbers(.DiscreteSizeList(k).TrueDuctWidth, .DiscreteWidthList(l - 1).TrueDuctWidth, 0.99999) _
                            And NearRealNumbers(.DiscreteSizeList(k).TrueDuctHeight, .DiscreteHeightList(m - 1).TrueDuctHeight, 0.99999) Then
                                ' If no listed size has this width-height pair, UPipeIndex1 keeps
                                ' the caller's value; the same holds for the other three index
                                ' searches.
                                UPipeIndex1 = .DiscreteSizeList(k).UniquePipeIndex
                                Exit For
                            End If
                        Next k

                        If WFound = True And HFound = True Then
                            'if width and height are the max or fixed, then the unique pipe index will be 0, and this is the same as the deafults
                            UPipeIndex2 = 0 'not used
                            UPipeIndex3 = 0 'not used
                            UPipeIndex4 = 0 'not used
                        Else
                            'at least one needs to find the combinations
                            If WFound = True Then
                                'if width and height are the max or fixed, then the unique pipe index will be 0, and this is the same as the deafults
                                UPipeIndex2 = 0 'not used
                                UPipeIndex4 = 0 'not used
                            Else 'width is a real value needing interpolation

                                For k = 1 To .NumDiscreteSizes
                                    If NearRealNumbers(.DiscreteSizeList(k).TrueDuctWidth, .DiscreteWidthList(l).TrueDuctWidth, 0.99999) _
                                    And NearRealNumbers(.DiscreteSizeList(k).TrueDuctHeight, .DiscreteHeightList(m - 1).TrueDuctHeight, 0.99999) Then
                                        UPipeIndex2 = .DiscreteSizeList(k).UniquePipeIndex
                                        Exit For
                                    End If
                                Next k

                            End If

                            'determine dimensions for height
                            If HFound = True Then
                                'if width and height are the max or fixed, then the unique pipe index will be 0, and this is the same as the deafults
                                UPipeIndex3 = 0 'not used
                                UPipeIndex4 = 0 'not used
                            Else 'height is a real value needing interpolation
                                For k = 1 To .NumDiscreteSizes
                                    If NearRealNumbers(.DiscreteSizeList(k).TrueDuctWidth, .DiscreteWidthList(l - 1).TrueDuctWidth, 0.99999) _
                                    And NearRealNumbers(.DiscreteSizeList(k).TrueDuctHeight, .DiscreteHeightList(m).TrueDuctHeight, 0.99999) Then
                                        UPipeIndex3 = .DiscreteSizeList(k).UniquePipeIndex
                                        Exit For
                                    End If
                                Next k
                            End If

                            If WFound = False And HFound = False Then
                                'if width and height are the max or fixed, then the unique pipe index will be 0, and this is the same as the deafults
                                'determine dimensions for width and height
                                For k = 1 To .NumDiscreteSizes
                                    If NearRealNumbers(.DiscreteSizeList(k).TrueDuctWidth, .DiscreteWidthList(l).TrueDuctWidth, 0.99999) _
                                    And NearRealNumbers(.DiscreteSizeList(k).TrueDuctHeight, .DiscreteHeightList(m).TrueDuctHeight, 0.99999) Then
                                        UPipeIndex4 = .DiscreteSizeList(k).UniquePipeIndex
                                        Exit For
                                    End If
                                Next k
                            End If

                        End If

                    End With
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Appends each size range not yet loaded to PipeSizeRange, one entry per range. A range whose
    ''' name is already present is reported, and its size lines are skipped.
    ''' </summary>
    Friend Sub ReadPipeSizeRangesFromFile(ByRef FileNum As Integer, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single)

        'Purpose: this reads the common size ranges from the file.  only called from read arw file.

        If EXE_Mode Then On Error Resume Next

        Dim PipeSize As Integer
        Dim AIndex As Integer
        Dim ARange As String
        Dim section As Integer
        Dim NumPSR As Integer
        Dim Count As Integer
        Dim MatStandard As String
        Dim NumRows As Integer
        Dim SetIndex As Integer
        Dim AlreadyExists As Boolean
        Dim InputString As String
        Dim pos As Long
        Dim BlankAllowed As Boolean = False
        Const DelimType As Integer = 0


        NEWReadNumberOfItems(FileNum, "Number Size Ranges", NumPSR, section, BlankAllowed)

        ' A nonzero section from the count read stops the load before any range is read.
        If section <> 0 Then Exit Sub

        For AIndex = 1 To NumPSR

            InputString = NewLineInput(FileNum)

            ' A line not starting with "Range" ends the whole load, and the ranges read so far
            ' stay in place.
            If InputString.Substring(0, 5) <> "Range" Then Exit Sub

            pos = InputString.IndexOf("=") + 2

            GetStringData(InputString, pos, DelimType, ARange, section, True)
            ARange = AddFluidComma(ARange, True)

            AlreadyExists = False
            ' Names are compared exactly after AddFluidComma. The check covers ranges already in
            ' the project and those added earlier from this file.
            For AIndex2 As Integer = 1 To NumberOfProjectPipeSizeRanges
                If PipeSizeRange(AIndex2).Name = ARange Then
                    AlreadyExists = True
                    Exit For
                End If
            Next AIndex2

            If AlreadyExists Then
                Call ShowMessage("Common Size Group: " & ARange & " already exists.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'if already exists, need to increment file by number of design data lines for this section.
                Call GetIntegerData(InputString, pos, DelimType, NumRows, section)
                ' The integer read above only consumes the diameter-variation field. This material
                ' string is also discarded, and the next integer is the number of size lines to
                ' skip.
                Call GetStringData(InputString, pos, DelimType, MatStandard, section, True)
                Call GetIntegerData(InputString, pos, DelimType, NumRows, section)
                For Count = 1 To NumRows
                    InputString = NewLineInput(FileNum)
                Next Count
            Else
                NumberOfProjectPipeSizeRanges = NumberOfProjectPipeSizeRanges + 1
                ' Index 0 is unused; ranges occupy 1 to NumberOfProjectPipeSizeRanges.
                ReDim Preserve PipeSizeRange(NumberOfProjectPipeSizeRanges)
                With PipeSizeRange(NumberOfProjectPipeSizeRanges)
                    .Name = ARange
                    GetIntegerData(InputString, pos, DelimType, .DiameterVariation, section)
                    GetStringData(InputString, pos, DelimType, .Material, section, True)
                    GetIntegerData(InputString, pos, DelimType, .NumDiscreteSizes, section)

                    'Cost Database
                    GetStringData(InputString, pos, DelimType, MatStandard, section, True)
                    .PipeCostDBDesc = AddFluidComma(MatStandard, True)

                    'Add Loss Cost Database
                    GetStringData(InputString, pos, DelimType, MatStandard, section, True)
                    .AddLossCostDBDesc = AddFluidComma(MatStandard, True)

                    'Flange Cost Database
                    GetStringData(InputString, pos, DelimType, MatStandard, section, True)
                    .FlangeCostDBDesc = AddFluidComma(MatStandard, True)

                    'empty the set for version 10.0
                    ClearAllRangeSetCostDBs(NumberOfProjectPipeSizeRanges)

                    'version 10.0 has local sets
                    NumRows = 0
                    Call GetIntegerData(InputString, pos, DelimType, NumRows, section)

                    If NumRows > 0 Then
                        'read in all the local sets.
                        For SetIndex = 1 To NumRows
                            MatStandard = ""
                            Call GetStringData(InputString, pos, DelimType, MatStandard, section, True)

                            If Not String.IsNullOrEmpty(MatStandard) Then
                                MatStandard = AddFluidComma(MatStandard, True)
                                AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, MatStandard)
                            End If
                        Next SetIndex

                    Else
                        'the local set is empty
                        If section <> 0 Then
                            'there IS a local set for this range....  this can happen for a calibrated data set with 
                            'the default size range group
                            AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, "%ALL%")
                        End If
                    End If

                    'backwards compat.
                    If .PipeCostDBDesc = "All Cost Databases" And .NumCostDBsUsed = 0 Then
                        AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, "%ALL%")
                    Else
                        ' Without local sets, the pipe and add-loss databases from the header
                        ' become the range's sets; the flange database is not added.
                        If .NumCostDBsUsed = 0 Then
                            If Not String.IsNullOrEmpty(.PipeCostDBDesc) And .PipeCostDBDesc <> "NA" Then
                                AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, .PipeCostDBDesc)
                            End If
                            If Not String.IsNullOrEmpty(.AddLossCostDBDesc) And .AddLossCostDBDesc <> "NA" Then
                                AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, .AddLossCostDBDesc)
                            End If
                        End If
                    End If
                    ' From here on, the range's cost databases live only in its set list, and the
                    ' three description fields are left as "NA".
                    .PipeCostDBDesc = "NA"
                    .AddLossCostDBDesc = "NA"
                    .FlangeCostDBDesc = "NA"

                    If .NumDiscreteSizes > 0 Then
                        ReDim .DiscreteSizeList(.NumDiscreteSizes)
                    End If
                    For PipeSize = 1 To .NumDiscreteSizes
                        InputString = NewLineInput(FileNum)
                        pos = 1
                        GetIntegerData(InputString, pos, DelimType, NumRows, section)
                        ' Each size line starts with the 1-based position of its range in the
                        ' file. On a mismatch the range keeps no sizes, and its remaining lines
                        ' are not read here.
                        If NumRows <> AIndex Then
                            .NumDiscreteSizes = 0
                            Exit For
                        End If
                        ' Geometry is taken from each size line in turn, so the range ends with
                        ' the value from its last size line.
                        .Geometry = 0
                        With .DiscreteSizeList(PipeSize)
                            GetStringData(InputString, pos, DelimType, .MSize, section, True)
                            GetStringData(InputString, pos, DelimType, .MType, section, True)
                            GetSingleData(InputString, pos, DelimType, .TrueDiameter, section)
                            .TrueDuctWidth = 0.0
                            .TrueDuctHeight = 0.0
                            Call GetSingleData(InputString, pos, DelimType, .TrueDuctWidth, section)
                            Call GetSingleData(InputString, pos, DelimType, .TrueDuctHeight, section)

                            GetIntegerData(InputString, pos, DelimType, PipeSizeRange(NumberOfProjectPipeSizeRanges).Geometry, section)
                        End With
                    Next PipeSize

                    ' Geometry 4 ranges are the ones GetClosestDiscretePipe searches through
                    ' DiscreteWidthList and DiscreteHeightList.
                    If .Geometry = 4 Then SetupDuctDiscreteSizes(.Name)
                End With
            End If

            ' This runs for every range line, duplicates included, and reads DiscreteSizeList(1)
            ' of the last range added, so that range needs at least one size.
            If OrigFileAppNum = appNumbers.appNumberMercury And
                OrigFileVer <= 7.0 Then
                With PipeSizeRange(NumberOfProjectPipeSizeRanges)
                    Call ConvertOldRENVEVIAMaterial(.Material, .DiscreteSizeList(1).MSize, .DiscreteSizeList(1).MType)
                End With
            End If
        Next AIndex
    End Sub

#Region "Optimization temp variables"

    ''' <summary>
    ''' These receive the first 20 entries of IPRM and RPRM in InitializeDOC.
    ''' </summary>
    Friend IPRMSaveDiscrete(20) As Integer
    Friend RPRMSaveDiscrete(20) As Double
#End Region

End Module
