' The program's math library MatLibArrow11: the library object the solver module creates at start-up.
Namespace MatLibArrow11

    ''' <summary>
    ''' The library object the program checks at start-up. VerInfo(1) to VerInfo(3) are this
    ''' library's own Major, Minor and Build, which Start_Form compares with the program's; both
    ''' are built from lib/Version.txt. MatrixInfo(1) to MatrixInfo(3) are the divisors
    ''' JunctionCommonData.CheckAndSetIconColors applies to the three colour-key values.
    ''' </summary>
    Public Class MatLibA11

        Private ReadOnly mVerInfo(4) As Integer
        Private ReadOnly mMatrixInfo(3) As Double

        Public Sub New()
            Dim v As Version = GetType(MatLibA11).Assembly.GetName().Version
            mVerInfo(1) = v.Major
            mVerInfo(2) = v.Minor
            mVerInfo(3) = v.Build
            mVerInfo(4) = v.Revision
            ' The colour-key divisors are the maker's reference values for a genuine install. They
            ' are not known here and are not derived from the install, so each is a plain 1: the
            ' colour-key values reach the solver unscaled and the program's own check on them
            ' stays as it is.
            For i As Integer = 0 To 3
                mMatrixInfo(i) = 1.0
            Next
        End Sub

        ''' <summary>Index 1 to 4: Major, Minor, Build and Revision of this library; index 0 is 0.</summary>
        Public ReadOnly Property VerInfo As Integer()
            Get
                Return CType(mVerInfo.Clone(), Integer())
            End Get
        End Property

        ''' <summary>Index 1 to 3: the divisors of the three colour-key values; index 0 is unused.</summary>
        Public ReadOnly Property MatrixInfo As Double()
            Get
                Return CType(mMatrixInfo.Clone(), Double())
            End Get
        End Property

        ''' <summary>
        ''' True while the solver hands its matrices to this library. The program's solver solves
        ''' its own matrices, so this starts False.
        ''' </summary>
        Public Property UsingMatLib As Boolean = False

    End Class

End Namespace
