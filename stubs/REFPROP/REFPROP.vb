' Stand-in for NIST REFPROP (REFPROP.DLL), the native fluid-property library (see README.md): only
' the routines the program calls, in the parameter forms of its declarations. No REFPROP fluid
' files are shipped, so no REFPROP fluid can be set up: GETENUMdll gives each property name its
' own number, and every fluid routine answers with REFPROP's error return (ierr > 0 and a
' message in herr; zero results where a routine has no error flag).

Public Module REFPROP

    Private Const NoFluidError As Integer = 101
    Private Const NoFluidMessage As String = "error in opening file: no REFPROP fluid files are installed"
    Private ReadOnly PropertyNumbers As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Private Sub SetError(ByRef ierr As Integer, ByRef herr As String)
        ierr = NoFluidError
        herr = NoFluidMessage
    End Sub

    Private Sub SetError(ByRef ierr As Long, ByRef herr As String)
        ierr = NoFluidError
        herr = NoFluidMessage
    End Sub

    ''' <summary>
    ''' Empty here: the path is ignored, while REFPROP uses it to find its fluid files.
    ''' </summary>
    Public Sub SETPATHdll(ByRef htype As String, ByRef ln As Long)
    End Sub

    Public Sub SETUPdll(ByRef i As Long, ByRef hfld As String, ByRef hfmix As String, ByRef hrf As String, ByRef ierr As Long, ByRef herr As String,
                        ByRef ln1 As Long, ByRef ln2 As Long, ByRef ln3 As Long, ByRef ln4 As Long)
        SetError(ierr, herr)
    End Sub

    Public Sub GETENUMdll(ByRef iFlag As Integer, ByRef hEnum As String, ByRef iEnum As Integer, ByRef ierr As Integer, ByRef herr As String,
                          ByRef i1 As Integer, ByRef i2 As Integer)
        Dim Name As String = If(hEnum, "").Trim()
        ' Numbers follow the order in which names are first asked for, starting at 1, so they need
        ' not match REFPROP's own values, and an unrecognized name sets no error here, unlike
        ' REFPROP.
        If Not PropertyNumbers.TryGetValue(Name, iEnum) Then
            iEnum = PropertyNumbers.Count + 1
            PropertyNumbers.Add(Name, iEnum)
        End If
        ierr = 0
    End Sub

    Public Sub WMOLdll(ByRef x As Double, ByRef wm As Double)
        wm = 0
    End Sub

    Public Sub XMOLEdll(ByRef xkg As Double, ByRef xmol As Double, ByRef wmix As Double)
        wmix = 0
    End Sub

    Public Sub LIMITSdll(ByRef htyp As String, ByRef x As Double, ByRef tmin As Double, ByRef tmax As Double, ByRef dmax As Double,
                         ByRef pmax As Double, ByRef ln As Long)
        tmin = 0 : tmax = 0 : dmax = 0 : pmax = 0
    End Sub

    Public Sub TPRHOdll(ByRef t As Double, ByRef p As Double, ByRef x As Double, ByRef j As Long, ByRef i As Long, ByRef d As Double,
                        ByRef ierr As Long, ByRef herr As String, ByRef ln As Long)
        d = 0
        SetError(ierr, herr)
    End Sub

    Public Sub DPTSATKdll(ByRef icomp As Long, ByRef t As Double, ByRef kph As Long, ByRef p As Double, ByRef rho As Double,
                          ByRef csat As Double, ByRef dpdtsat As Double, ByRef ierr As Long, ByRef herr As String, ByRef ln As Long)
        p = 0 : rho = 0 : csat = 0 : dpdtsat = 0
        SetError(ierr, herr)
    End Sub

    Public Sub TSATPdll(ByRef P As Double, ByRef z As Double, ByRef T As Double, ByRef ierr As Integer, ByRef herr As String, ByRef i1 As Integer)
        T = 0
        SetError(ierr, herr)
    End Sub

    Public Sub ALLPROPS0dll(ByRef iIn As Integer, ByRef iOut As Integer, ByRef iFlag As Integer, ByRef T As Double, ByRef D As Double,
                            ByRef z As Double, ByRef Output As Double, ByRef ierr As Integer, ByRef herr As String, ByRef i1 As Integer)
        Output = 0
        SetError(ierr, herr)
    End Sub

    Public Sub REFPROPdll(ByRef hFld As String, ByRef hIn As String, ByRef hOut As String, ByRef iUnitNumb As Integer, ByRef iMass As Integer,
                          ByRef iFlag As Integer, ByRef a As Double, ByRef b As Double, ByRef zm As Double, ByRef Output As Double,
                          ByRef hUnits As String, ByRef iUnits As Integer, ByRef x As Double, ByRef y As Double, ByRef x3 As Double,
                          ByRef q As Double, ByRef ierr As Integer, ByRef herr As String, ByRef i1 As Integer, ByRef i2 As Integer,
                          ByRef i3 As Integer, ByRef i4 As Integer, ByRef i5 As Integer)
        Output = 0
        SetError(ierr, herr)
    End Sub

End Module
