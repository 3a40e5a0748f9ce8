''' <summary>
''' Fluid property sources as SystemData.DatabaseSource stores them; the numbers are those the
''' solver compares it with (2 calls Chempak, 6 calls RefProp, 2 and 3 set mixture concentrations).
''' </summary>
Friend Enum DataBaseType
    Chempak = 2
    CoolProp = 3
    REFPROP = 6
End Enum
