' Stores a pipe's temperatures as a grid of radial nodes by axial sections, plus one integer per
' radial node, and converts the temperatures to and from comma-separated text. CreateSections must
' size the arrays before the indexers or UnarchiveOutput can store anything. ArchiveOutput writes
' the section count, the radial bound and then each temperature, and UnarchiveOutput reads them
' back in that order through IPos. Finalization erases both arrays.
Option Strict Off
Option Explicit On

Friend Class PipeHeatTransfer


    'Local variable(s) to hold property value(s)
    Private mvarNumSections As Integer 'Local copy
    ''' <summary>
    ''' The array is indexed (radial node, axial section), and both indices run from 0 up to their
    ''' bound inclusive. With the default bound of 6 and 3 sections, it holds 7 × 4 = 28 values.
    ''' </summary>
    Private mvarTempProfile(,) As Double 'Local copy
    Private mvarPropertyPointer() As Integer 'Local copy
    Private mvarMaxRadialNodes As Integer 'Local copy
    Dim TempProfileSave() As Double

    Friend Function ArchiveOutput() As String

        If EXE_Mode Then On Error Resume Next

        Dim ArcString As String
        Dim I, J As Integer

        ArcString = ToSTR(mvarNumSections)
        ' With zero sections only the count is written, for example "0". Otherwise the inner loop
        ' walks the radial nodes, so all seven temperatures of section 0 come before section 1.
        If mvarNumSections > 0 Then
            ArcString = ArcString & "," & ToSTR(mvarMaxRadialNodes)
            For J = 0 To mvarNumSections
                For I = 0 To mvarMaxRadialNodes
                    ArcString = ArcString & "," & (CDecimalWrite(ToSTR(mvarTempProfile(I, J))))
                Next
            Next
        End If

        ArchiveOutput = ArcString

    End Function

    Default Friend Property TempProfile(ByVal RadialNode As Integer, ByVal AxialNode As Integer) As Double
        Get
            ' An out-of-range index, or a profile not yet sized, leaves the result at its default
            ' of 0.
            If (RadialNode < 0) Or (RadialNode > mvarMaxRadialNodes) Then Exit Property
            If (AxialNode < 0) Or (AxialNode > mvarNumSections) Or (mvarTempProfile Is Nothing) Then Exit Property

            TempProfile = mvarTempProfile(RadialNode, AxialNode)
        End Get
        Set(ByVal Value As Double)
            If (RadialNode < 0) Or (RadialNode > mvarMaxRadialNodes) Then Exit Property
            If (AxialNode < 0) Or (AxialNode > mvarNumSections) Or (mvarTempProfile Is Nothing) Then Exit Property

            mvarTempProfile(RadialNode, AxialNode) = Value
        End Set
    End Property

    Friend ReadOnly Property NumSections() As Integer
        Get
            NumSections = mvarNumSections
        End Get
    End Property

    Friend Property PropertyPointer(ByVal RadialNode As Integer) As Integer
        Get
            If (RadialNode < 0) Or (RadialNode > mvarMaxRadialNodes) Then Exit Property

            PropertyPointer = mvarPropertyPointer(RadialNode)
        End Get
        Set(ByVal Value As Integer)
            If (RadialNode < 0) Or (RadialNode > mvarMaxRadialNodes) Then Exit Property

            mvarPropertyPointer(RadialNode) = Value
        End Set
    End Property

    Friend Sub UnarchiveOutput(ByRef ArchiveString As String, ByRef IPos As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim I, J As Integer
        Dim NumSectionsinData As Integer
        Dim chIN As GlobalDeclarations.sepTypeEnum
        Dim D As Double
        Dim Temp_Renamed As Integer

        chIN = sepTypeEnum.SepTypeComma
        ModelFileRead_Mod.GetIntegerData(ArchiveString, IPos, chIN, NumSectionsinData, Temp_Renamed)
        ' A zero count or a nonzero read status stops here and leaves the current profile
        ' untouched.
        If (NumSectionsinData = 0) Or (Temp_Renamed <> 0) Then Exit Sub
        CreateSections(NumSectionsinData)
        If NumSectionsinData <> mvarNumSections Then Exit Sub
        ' The stored radial bound is read only to move IPos past it. The loops below use this
        ' object's own mvarMaxRadialNodes.
        ModelFileRead_Mod.GetIntegerData(ArchiveString, IPos, chIN, NumSectionsinData, Temp_Renamed)
        For J = 0 To mvarNumSections
            For I = 0 To mvarMaxRadialNodes
                ModelFileRead_Mod.GetDoubleData(ArchiveString, IPos, chIN, D, Temp_Renamed)
                mvarTempProfile(I, J) = D
            Next I
        Next J

    End Sub
    Friend Sub CreateSections(ByRef NumSectionsToCreate As Integer, Optional ByRef KeepOldData As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        ' A zero or negative count clears both arrays instead of sizing them.
        If NumSectionsToCreate < 1 Then
            Erase mvarTempProfile
            Erase mvarPropertyPointer
            mvarNumSections = 0
            Exit Sub
        End If

        mvarNumSections = NumSectionsToCreate
        ' ReDim Preserve can change only the last dimension, which here is the section count, so
        ' existing temperatures keep their places. Without KeepOldData every value restarts at 0.
        If KeepOldData Then
            ReDim Preserve mvarTempProfile(mvarMaxRadialNodes, mvarNumSections)
            ReDim Preserve mvarPropertyPointer(mvarMaxRadialNodes)
        Else
            ReDim mvarTempProfile(mvarMaxRadialNodes, mvarNumSections)
            ReDim mvarPropertyPointer(mvarMaxRadialNodes)
        End If
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' This is a bound, not a count: radial indices run from 0 to 6, which gives seven nodes.
        mvarMaxRadialNodes = 6
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()

        Dim N As Integer

        N = 0
        CreateSections(N)


    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
