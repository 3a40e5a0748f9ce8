''' <summary>
''' A plain record for one unit of measure: its name, system, status, source, how common it is, and
''' the linear conversion factors. A new instance starts as an identity conversion (multiply 1, add
''' 0) with status 1, no offset, not absolute, and alternate unit "None".
''' </summary>
Class UnitType
    Friend Name As String
    Friend Description As String
    Friend UnitSystem As Integer
    Friend Status As Integer
    Friend Source As Integer
    Friend CommonLevel As Units_Mod.unitcommonlevelEnum
    Friend ConvertMultiply As Single
    Friend ConvertAdd As Single
    Friend UsesOffset As Boolean
    Friend IsAbsloute As Boolean
    Friend AlternateUnit As String

#Region "Saved Members"
    'EPA MOD 6/25/02
    Dim mvarSavedStatus As Integer
    'End MOD

#End Region

    Private Sub Class_Initialize_Renamed()
        Description = ""
        Status = 1
        Source = 0
        ConvertMultiply = 1
        ConvertAdd = 0
        UsesOffset = False
        IsAbsloute = False
        AlternateUnit = "None"
    End Sub
    ''' <summary>
    ''' Runs the default setup on every construction; Name, UnitSystem and CommonLevel are left at
    ''' their type defaults.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
