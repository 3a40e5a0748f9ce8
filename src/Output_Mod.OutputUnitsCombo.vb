Partial Module Output_Mod

    ''' <summary>
    ''' Loads the units of output parameter Index of object type ObjType into Combo and selects
    ''' Units when they are known. Works like LoadPipeComboBox for every output table: pipes,
    ''' junctions, slurry and the transient tables. A parameter without units (UnitType -1), or an
    ''' object type without an output table, leaves the list empty.
    ''' </summary>
    Friend Sub LoadOutputUnitsCombo(ByRef Combo As UnitComboBox, ByVal ObjType As ComponentData.objtypesEnum, ByVal Index As Integer, ByVal Units As String)

        If EXE_Mode Then On Error Resume Next
        Dim Param As OutputParameter = Nothing

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe : Param = ComponentData.PipeOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypePipeTransient : Param = ComponentData.PipeTransOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeJct : Param = ComponentData.JctOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeJctTransient : Param = ComponentData.JctTransOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypePumpTransient : Param = ComponentData.PumpTransSumOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeValveTransient : Param = ComponentData.ValveTransSumOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeHexTransient : Param = ComponentData.HexTransSumOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeTankTransient : Param = ComponentData.TankTransSumOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeSlurryOutput : Param = ComponentData.SlurryOutputParams(Index)
            Case ComponentData.objtypesEnum.objtypeSlurryTransient : Param = ComponentData.SlurryTransOutputParams(Index)
        End Select

        Combo.BindStart()
        If Param IsNot Nothing Then
            If Param.UnitType <> -1 Then
                Call LoadUnitsInCombo(Combo, Param.UnitType)
                If UnitsExist(Units) Then
                    ' force change of list index, so changes are recognized
                    Dim ListIndexChanged As Boolean = Change_ComboBox_ListIndex(Combo, Units, False, False, False)
                End If
            End If
        End If
        Combo.BindEnd()

    End Sub

End Module
