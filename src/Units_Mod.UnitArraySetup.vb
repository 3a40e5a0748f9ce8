' Builds the shared UnitFamily table that describes every family of measurement units the program
' offers. It discards any earlier table, creates one fresh UnitFamily_Cls per slot, and fills each
' slot with a family name, its units, a base unit and two default units. The only input is the
' number from GetAppNumber, which switches whole families or single units between active and
' unavailable and changes one family's default. Each family is written by explicit index, so slot
' order, not block order, is what matters. SetUpUnitArray must run before anything reads
' UnitFamily, and calling it again rebuilds the table.
Partial Module Units_Mod

    ''' <summary>
    ''' Takes no arguments and returns nothing; all of its effect lands on the module-level
    ''' UnitFamily array. Every AddUnitType call has the same shape: unit name, a small integer
    ''' code, status, description, a fixed 0, and a common level. Across this table the code is 1
    ''' for foot-, inch-, pound-, Btu- and gallon-based units, 2 for metric ones, and 0 for units
    ''' shared by both systems, such as atm, barrels, centipoise, time units and kW-hr. A new unit
    ''' placed beside similar ones should take the code its neighbours use.
    ''' </summary>
    Friend Sub SetUpUnitArray()

        'Save All Design Units
        ' The Design Units must be in order of sub in UnitFamilyEnum
        ' Also add new unit family to Unit Settings form code

        Dim appstatus As unitstatusEnum
        ' VNum holds the application number that drives every variant below. The only values
        ' tested are 1, 6, 9, 18 and 20, and any other value takes the Else path of each test.
        ' Example: VNum = 3 leaves the gas-condition mass flow units unavailable, but keeps the
        ' temperature, enthalpy and acre-ft flow units active.
        Dim VNum As Integer
        ' Read once and reused by every family except the last, which calls GetAppNumber again on
        ' its own. A change meant to apply to every app-number test must therefore reach both
        ' calls.
        VNum = GetAppNumber("")

        ' ReDim without Preserve throws away any earlier table, so calling this Sub again rebuilds
        ' every family from nothing. The bound NUM_UNITS (44) gives 45 slots, indices 0 to 44. A
        ' new family needs NUM_UNITS raised, plus a With block for the new index.
        ReDim UnitFamily(NUM_UNITS)

        ' Every slot from 0 to NUM_UNITS gets a new object marked active before any family is
        ' filled. So a family whose block never writes FamilyStatus stays active, and no slot is
        ' left as Nothing. Families that set FamilyStatus later simply overwrite this starting
        ' value.
        For i As Integer = 0 To NUM_UNITS
            UnitFamily(i) = New UnitFamily_Cls
            UnitFamily(i).FamilyStatus = unitstatusEnum.unitstatusActive
        Next i

        'Length
        With UnitFamily(0)
            ' Length, slot 0. The eight units are added in alphabetical order of their names. km,
            ' microinches, miles and mm carry the Complete level, while cm, feet, inches and
            ' meters are Common; status and common level are separate arguments and are set
            ' independently.
            .FamilyName = "Length Units"
            .AddUnitType("cm", 2, unitstatusEnum.unitstatusActive, "Centimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet", 1, unitstatusEnum.unitstatusActive, "Feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("inches", 1, unitstatusEnum.unitstatusActive, "Inches", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("km", 2, unitstatusEnum.unitstatusActive, "Kilometers", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("meters", 2, unitstatusEnum.unitstatusActive, "Meters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("microinches", 1, unitstatusEnum.unitstatusActive, "One-millionth of an inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("miles", 1, unitstatusEnum.unitstatusActive, "Miles", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm", 2, unitstatusEnum.unitstatusActive, "Millimeters", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' BaseUnit is a plain string that must match a name given to AddUnitType in the same
            ' block, letter for letter including case and spacing. Every family in this Sub keeps
            ' that rule, so a renamed unit must also be renamed here.
            .BaseUnit = "feet"
            ' Each family ends with two SetDefaultUnitType calls, the first passing -1 and the
            ' second passing 2. Throughout this table the -1 unit is always one added with code 1
            ' or 0, and the 2 unit is always one added with code 2 or 0; here feet has 1 and
            ' meters has 2. The extra parentheses around the name make no difference for a string
            ' literal.
            .SetDefaultUnitType(("feet"), -1)
            .SetDefaultUnitType(("meters"), 2)
        End With

        'Area
        With UnitFamily(1)
            ' Area, slot 1. All five units are Common. The base and both defaults copy Length's
            ' pattern using the squared names feet2 and meters2, so the two families stay
            ' parallel.
            .FamilyName = "Area Units"
            .AddUnitType("cm2", 2, unitstatusEnum.unitstatusActive, "Square Centimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet2", 1, unitstatusEnum.unitstatusActive, "Square Feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("inches2", 1, unitstatusEnum.unitstatusActive, "Square Inches", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("meters2", 2, unitstatusEnum.unitstatusActive, "Square Meters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mm2", 2, unitstatusEnum.unitstatusActive, "Square Millimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' feet2 serves as both the base and the -1 default, just as feet does in Length.
            .BaseUnit = "feet2"
            .SetDefaultUnitType(("feet2"), -1)
            .SetDefaultUnitType(("meters2"), 2)
        End With

        'Volume
        With UnitFamily(2)
            ' Volume, slot 2. barrels is the only unit here with code 0, and acre-ft, barrels and
            ' gal-UK are the Complete-level entries. gal and gal-UK are distinct names, so a
            ' search by name must include the suffix exactly.
            .FamilyName = "Volume Units"
            .AddUnitType("acre-ft", 1, unitstatusEnum.unitstatusActive, "Acre Feet", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("barrels", 0, unitstatusEnum.unitstatusActive, "Barrels", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm3", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet3", 1, unitstatusEnum.unitstatusActive, "Cubic Feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("gal", 1, unitstatusEnum.unitstatusActive, "Gallons", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("gal-UK", 1, unitstatusEnum.unitstatusActive, "U.K. Gallons", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("inches3", 1, unitstatusEnum.unitstatusActive, "Cubic Inches", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("liter", 2, unitstatusEnum.unitstatusActive, "Liters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("meters3", 2, unitstatusEnum.unitstatusActive, "Cubic Meters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ml", 2, unitstatusEnum.unitstatusActive, "Milliliters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mm3", 2, unitstatusEnum.unitstatusActive, "Cubic Millimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base and -1 default are both feet3 and the 2 default is meters3, following the
            ' same feet/meters pairing as Length and Area.
            .BaseUnit = "feet3"
            .SetDefaultUnitType(("feet3"), -1)
            .SetDefaultUnitType(("meters3"), 2)
        End With

        'Velocity
        With UnitFamily(3)
            ' Velocity, slot 3: nineteen units grouped by length unit, each group listed sec, min,
            ' hr, day rather than alphabetically. Only feet/sec, km/hr, meters/sec and miles/hr
            ' are Common; every other rate is Complete. Not every length unit gets every time
            ' base: inches stops at minutes and miles starts at hours.
            .FamilyName = "Velocity Units"
            .AddUnitType("cm/sec", 2, unitstatusEnum.unitstatusActive, "Centimeters per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm/min", 2, unitstatusEnum.unitstatusActive, "Centimeters per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm/hr", 2, unitstatusEnum.unitstatusActive, "Centimeters per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("feet/sec", 1, unitstatusEnum.unitstatusActive, "Feet per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet/min", 1, unitstatusEnum.unitstatusActive, "Feet per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("feet/hr", 1, unitstatusEnum.unitstatusActive, "Feet per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("feet/day", 1, unitstatusEnum.unitstatusActive, "Feet per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("inches/sec", 1, unitstatusEnum.unitstatusActive, "Inches per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("inches/min", 1, unitstatusEnum.unitstatusActive, "Inches per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("km/sec", 2, unitstatusEnum.unitstatusActive, "Kilometers per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("km/min", 2, unitstatusEnum.unitstatusActive, "Kilometers per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("km/hr", 2, unitstatusEnum.unitstatusActive, "Kilometers per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("km/day", 2, unitstatusEnum.unitstatusActive, "Kilometers per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("meters/sec", 2, unitstatusEnum.unitstatusActive, "Meters per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("meters/min", 2, unitstatusEnum.unitstatusActive, "Meters per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("meters/hr", 2, unitstatusEnum.unitstatusActive, "Meters per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("meters/day", 2, unitstatusEnum.unitstatusActive, "Meters per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("miles/hr", 1, unitstatusEnum.unitstatusActive, "Miles per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("miles/day", 1, unitstatusEnum.unitstatusActive, "Miles per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base feet/sec doubles as the -1 default, and meters/sec is the 2 default. Both
            ' are Common units, which keeps the defaults within the shorter Common list.
            .BaseUnit = "feet/sec"
            .SetDefaultUnitType(("feet/sec"), -1)
            .SetDefaultUnitType(("meters/sec"), 2)
        End With

        'Volumetric Flow Rate
        With UnitFamily(4)
            ' Volumetric flow, slot 4, holds the most app-number logic in the table. The family
            ' always receives the same 41 names in the same order; the three VNum tests only
            ' change statuses and the -1 default, never which units exist or their positions.
            .FamilyName = "Volumetric Flow Rate Units"
            ' For app number 6 or 20, the eight acre-ft and barrels rates are added as
            ' Unavailable; for any other number they are added as Active. Both branches list the
            ' same names in the same order with the same codes and levels, so they must be edited
            ' together to keep the family's layout identical.
            If VNum = 6 Or VNum = 20 Then
                .AddUnitType("acre-ft/sec", 1, unitstatusEnum.unitstatusUnavailable, "Acre-Feet per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/min", 1, unitstatusEnum.unitstatusUnavailable, "Acre-Feet per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/hr", 1, unitstatusEnum.unitstatusUnavailable, "Acre-Feet per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/day", 1, unitstatusEnum.unitstatusUnavailable, "Acre-Feet per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/sec", 0, unitstatusEnum.unitstatusUnavailable, "Barrels per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/min", 0, unitstatusEnum.unitstatusUnavailable, "Barrels per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/hr", 0, unitstatusEnum.unitstatusUnavailable, "Barrels per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/day", 0, unitstatusEnum.unitstatusUnavailable, "Barrels per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            Else
                .AddUnitType("acre-ft/sec", 1, unitstatusEnum.unitstatusActive, "Acre-Feet per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/min", 1, unitstatusEnum.unitstatusActive, "Acre-Feet per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/hr", 1, unitstatusEnum.unitstatusActive, "Acre-Feet per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("acre-ft/day", 1, unitstatusEnum.unitstatusActive, "Acre-Feet per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/sec", 0, unitstatusEnum.unitstatusActive, "Barrels per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/min", 0, unitstatusEnum.unitstatusActive, "Barrels per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/hr", 0, unitstatusEnum.unitstatusActive, "Barrels per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("barrels/day", 0, unitstatusEnum.unitstatusActive, "Barrels per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            End If
            ' The cubic-centimetre and cubic-foot rates sit outside any test and are active for
            ' every app number. ft3/sec and ft3/hr are the Common entries among them.
            .AddUnitType("cm3/sec", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm3/min", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm3/hr", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft3/sec", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft3/min", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft3/hr", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft3/day", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' Only app number 6 restricts the gallon rates. gal/sec and gal/min stay Active, while
            ' gal/hr, gal/day and all four gal-UK rates become Unavailable. App number 20 falls
            ' into the Else branch here, so under 20 all eight gallon rates are active even though
            ' the acre-ft and barrels rates above are not. Example: VNum = 20 gives gal/hr Active
            ' but acre-ft/hr Unavailable; VNum = 6 makes both Unavailable.
            If VNum = 6 Then
                .AddUnitType("gal/sec", 1, unitstatusEnum.unitstatusActive, "Gallons per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal/min", 1, unitstatusEnum.unitstatusActive, "Gallons per Minute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
                ' gal/hr keeps its Common level even while unavailable, because level and status
                ' are passed separately and neither affects the other here.
                .AddUnitType("gal/hr", 1, unitstatusEnum.unitstatusUnavailable, "Gallons per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
                .AddUnitType("gal/day", 1, unitstatusEnum.unitstatusUnavailable, "Gallons per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/sec", 1, unitstatusEnum.unitstatusUnavailable, "U.K. Gallons per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/min", 1, unitstatusEnum.unitstatusUnavailable, "U.K. Gallons per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/hr", 1, unitstatusEnum.unitstatusUnavailable, "U.K. Gallons per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/day", 1, unitstatusEnum.unitstatusUnavailable, "U.K. Gallons per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            Else
                ' The Else branch repeats the same eight gallon names in the same order as the
                ' app-number-6 branch, with every status Active.
                .AddUnitType("gal/sec", 1, unitstatusEnum.unitstatusActive, "Gallons per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal/min", 1, unitstatusEnum.unitstatusActive, "Gallons per Minute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
                .AddUnitType("gal/hr", 1, unitstatusEnum.unitstatusActive, "Gallons per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
                .AddUnitType("gal/day", 1, unitstatusEnum.unitstatusActive, "Gallons per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/sec", 1, unitstatusEnum.unitstatusActive, "U.K. Gallons per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/min", 1, unitstatusEnum.unitstatusActive, "U.K. Gallons per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/hr", 1, unitstatusEnum.unitstatusActive, "U.K. Gallons per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("gal-UK/day", 1, unitstatusEnum.unitstatusActive, "U.K. Gallons per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            End If
            ' Cubic-inch, litre and cubic-metre rates are always active. liter/min, liter/hr,
            ' m3/sec and m3/hr are the Common ones, and m3/hr is the unit later used as the 2
            ' default in both branches.
            .AddUnitType("in3/sec", 1, unitstatusEnum.unitstatusActive, "Cubic Inches per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in3/min", 1, unitstatusEnum.unitstatusActive, "Cubic Inches per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in3/hr", 1, unitstatusEnum.unitstatusActive, "Cubic Inches per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("liter/sec", 2, unitstatusEnum.unitstatusActive, "Liters per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("liter/min", 2, unitstatusEnum.unitstatusActive, "Liters per Minute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("liter/hr", 2, unitstatusEnum.unitstatusActive, "Liters per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m3/sec", 2, unitstatusEnum.unitstatusActive, "Cubic Meters per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m3/min", 2, unitstatusEnum.unitstatusActive, "Cubic Meters per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("m3/hr", 2, unitstatusEnum.unitstatusActive, "Cubic Meters per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m3/day", 2, unitstatusEnum.unitstatusActive, "Cubic Meters per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' MGD is added as Unavailable for every app number. Unlike its gallon neighbours, no
            ' VNum test can make it active.
            .AddUnitType("MGD", 1, unitstatusEnum.unitstatusUnavailable, "Millions (10^6) of Gallons per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm3/sec", 2, unitstatusEnum.unitstatusActive, "Cubic Millimeters per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm3/min", 2, unitstatusEnum.unitstatusActive, "Cubic Millimeters per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm3/hr", 2, unitstatusEnum.unitstatusActive, "Cubic Millimeters per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base unit is ft3/sec for every app number; only the -1 default varies with VNum.
            .BaseUnit = "ft3/sec"
            ' App number 6 or 20 gets ft3/sec as the -1 default, and every other number gets
            ' gal/min. Both units are added Active in every branch, so the chosen default is never
            ' an unavailable unit. The 2 default is m3/hr either way.
            If VNum = 6 Or VNum = 20 Then
                .SetDefaultUnitType(("ft3/sec"), -1)
                .SetDefaultUnitType(("m3/hr"), 2)
            Else
                .SetDefaultUnitType(("gal/min"), -1)
                .SetDefaultUnitType(("m3/hr"), 2)
            End If
        End With

        'Mass Flow Rate
        With UnitFamily(5)
            ' Mass flow, slot 5: 46 units in three runs. First come fourteen gram, kg, lbm and
            ' metric-ton rates that are always active. Next are 24 normal- and standard-condition
            ' gas rates whose shared status comes from appstatus. Last are eight slug and ton
            ' rates that are again always active.
            .FamilyName = "Mass Flow Rate Units"
            .AddUnitType("gram/sec", 2, unitstatusEnum.unitstatusActive, "Grams per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("gram/min", 2, unitstatusEnum.unitstatusActive, "Grams per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/sec", 2, unitstatusEnum.unitstatusActive, "Kilograms per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/min", 2, unitstatusEnum.unitstatusActive, "Kilograms per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/hr", 2, unitstatusEnum.unitstatusActive, "Kilograms per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/day", 2, unitstatusEnum.unitstatusActive, "Kilograms per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbm/sec", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/min", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbm/hr", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/day", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The 2204.623 lbm per metric ton figure appears only inside the description text.
            ' Editing it changes what is displayed, not any value this Sub computes.
            .AddUnitType("m-ton/sec", 2, unitstatusEnum.unitstatusActive, "Metric Tons per Second (2204.623 lbm/m-ton)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("m-ton/min", 2, unitstatusEnum.unitstatusActive, "Metric Tons per Minute (2204.623 lbm/m-ton)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("m-ton/hr", 2, unitstatusEnum.unitstatusActive, "Metric Tons per Hour (2204.623 lbm/m-ton)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("m-ton/day", 2, unitstatusEnum.unitstatusActive, "Metric Tons per Day (2204.623 lbm/m-ton)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' appstatus is decided once for the whole gas-rate run: Active for app number 6 or 20,
            ' Unavailable otherwise. This is the reverse of the acre-ft and barrels rule in the
            ' volumetric family, where 6 or 20 made units unavailable. Example: VNum = 6 gives
            ' scfm Active but acre-ft/min Unavailable.
            If VNum = 6 Or VNum = 20 Then
                appstatus = unitstatusEnum.unitstatusActive
            Else
                appstatus = unitstatusEnum.unitstatusUnavailable
            End If
            ' The N-prefixed names are described at fixed normal conditions, 1 atm and 0 deg. C.
            ' The s-prefixed names refer to STP values set elsewhere in the program. The two
            ' groups therefore stay separate units even where their time bases match.
            .AddUnitType("MMNcfh", 1, appstatus, "Millions of cubic feet per hour at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMNcfd", 1, appstatus, "Millions of cubic feet per day at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMNm3/h", 2, appstatus, "Millions of cubic meters per hour at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMNm3/d", 2, appstatus, "Millions of cubic meters per day at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMscfh", 1, appstatus, "Millions of cubic feet per hour at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMscfd", 1, appstatus, "Millions of cubic feet per day at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMsm3/h", 2, appstatus, "Millions of cubic meters per hour at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MMsm3/d", 2, appstatus, "Millions of cubic meters per day at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' Each gas-rate group lists its time bases in the order second, minute, hour, day. The
            ' MM groups use only hour and day.
            .AddUnitType("Ncfs", 1, appstatus, "Cubic feet per second at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Ncfm", 1, appstatus, "Cubic feet per minute at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Ncfh", 1, appstatus, "Cubic feet per hour at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Ncfd", 1, appstatus, "Cubic feet per day at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Nm3/s", 2, appstatus, "Cubic meters per second at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Nm3/m", 2, appstatus, "Cubic meters per minute at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Nm3/h", 2, appstatus, "Cubic meters per hour at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Nm3/d", 2, appstatus, "Cubic meters per day at Normal Conditions (P=1 atm and T=0 deg. C)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("scfs", 1, appstatus, "Cubic feet per second at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("scfm", 1, appstatus, "Cubic feet per minute at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("scfh", 1, appstatus, "Cubic feet per hour at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("scfd", 1, appstatus, "Cubic feet per day at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sm3/s", 2, appstatus, "Cubic meters per second at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sm3/m", 2, appstatus, "Cubic meters per minute at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sm3/h", 2, appstatus, "Cubic meters per hour at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sm3/d", 2, appstatus, "Cubic meters per day at STP Conditions as defined in Environmental Properties panel in Analysis Setup form", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The slug and ton rates pass the literal Active again rather than appstatus. So
            ' appstatus governs exactly the 24 gas-rate units above and nothing after them.
            .AddUnitType("slug/sec", 1, unitstatusEnum.unitstatusActive, "Slug per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("slug/min", 1, unitstatusEnum.unitstatusActive, "Slug per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("slug/hr", 1, unitstatusEnum.unitstatusActive, "Slug per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("slug/day", 1, unitstatusEnum.unitstatusActive, "Slug per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ton/sec", 1, unitstatusEnum.unitstatusActive, "Ton per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ton/min", 1, unitstatusEnum.unitstatusActive, "Ton per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ton/hr", 1, unitstatusEnum.unitstatusActive, "Ton per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ton/day", 1, unitstatusEnum.unitstatusActive, "Ton per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' lbm/sec is both the base and the -1 default, and kg/sec is the 2 default. Both are
            ' Common and always active.
            .BaseUnit = "lbm/sec"
            .SetDefaultUnitType(("lbm/sec"), -1)
            .SetDefaultUnitType(("kg/sec"), 2)
        End With

        'Pressure
        With UnitFamily(6)
            ' Pressure, slot 6. Most units come in pairs: an absolute name and a gage name marked
            ' with (g) or a trailing G, as in bar/barG, mbar/mbarG, psfa/psfg and psia/psig. atm
            ' has no gage partner and is the only unit here with code 0.
            .FamilyName = "Pressure Units"
            ' The atm description holds its psia and MPa equivalents as text only. Names such as
            ' "cm H2O std. (g)" contain spaces and periods, so any lookup by name must use these
            ' strings exactly.
            .AddUnitType("atm", 0, unitstatusEnum.unitstatusActive, "Standard Earth Atmospheres (1 atm = 14.69598 psia = 0.10133 MPa)", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("bar", 2, unitstatusEnum.unitstatusActive, "Bars Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("barG", 2, unitstatusEnum.unitstatusActive, "Bars Gage", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cm H2O std.", 2, unitstatusEnum.unitstatusActive, "Centimeters of Water Column Absolute at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm H2O std. (g)", 2, unitstatusEnum.unitstatusActive, "Centimeters of Water Column Gage at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("dyn/cm2", 2, unitstatusEnum.unitstatusActive, "Dynes per Square Centimeter Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("dyn/cm2 (g)", 2, unitstatusEnum.unitstatusActive, "Dynes per Square Centimeter Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft. H2O std.", 1, unitstatusEnum.unitstatusActive, "Feet of Water Column Absolute at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft. H2O std. (g)", 1, unitstatusEnum.unitstatusActive, "Feet of Water Column Gage at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("in. H2O std.", 1, unitstatusEnum.unitstatusActive, "Inches of Water Column Absolute at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in. H2O std. (g)", 1, unitstatusEnum.unitstatusActive, "Inches of Water Column Gage at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in. Hg", 1, unitstatusEnum.unitstatusActive, "Inches of Mercury Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in. Hg (g)", 1, unitstatusEnum.unitstatusActive, "Inches of Mercury Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/cm2", 2, unitstatusEnum.unitstatusActive, "Kilograms per Square Centimeter Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/cm2 (g)", 2, unitstatusEnum.unitstatusActive, "Kilograms per Square Centimeter Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kPa", 2, unitstatusEnum.unitstatusActive, "Kilopascals Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kPa (g)", 2, unitstatusEnum.unitstatusActive, "Kilopascals Gage", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m H2O std.", 2, unitstatusEnum.unitstatusActive, "Meters of Water Column Absolute at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m H2O std. (g)", 2, unitstatusEnum.unitstatusActive, "Meters of Water Column Gage at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mbar", 2, unitstatusEnum.unitstatusActive, "Millibars Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mbarG", 2, unitstatusEnum.unitstatusActive, "Millibars Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm H2O std.", 2, unitstatusEnum.unitstatusActive, "Millimeters of Water Column Absolute at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm H2O std. (g)", 2, unitstatusEnum.unitstatusActive, "Millimeters of Water Column Gage at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm Hg", 2, unitstatusEnum.unitstatusActive, "Millimeters of Mercury Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm Hg (g)", 2, unitstatusEnum.unitstatusActive, "Millimeters of Mercury Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MPa", 2, unitstatusEnum.unitstatusActive, "Megapascals Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MPa (g)", 2, unitstatusEnum.unitstatusActive, "Megapascals Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals", 2, unitstatusEnum.unitstatusActive, "Pascals Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals (g)", 2, unitstatusEnum.unitstatusActive, "Pascals Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psfa", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psfg", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot Gage", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psia", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("psig", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch Gage", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' psia is both the base and the -1 default, with bar as the 2 default. The gage units
            ' are therefore never the base of this family.
            .BaseUnit = "psia"
            .SetDefaultUnitType(("psia"), -1)
            .SetDefaultUnitType(("bar"), 2)
        End With

        'Temperature
        With UnitFamily(7)
            ' Temperature, slot 7, is the first family whose whole status depends on VNum. App
            ' number 18 makes it Unavailable, and every other number writes Active again. The same
            ' VNum = 18 test appears in slots 14 to 18, 23, 25 to 28, 37 and 43, and slot 21 also
            ' adds 1 and 9. The unit statuses below stay Active either way, since family and unit
            ' status are set separately.
            .FamilyName = "Temperature Units"
            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If
            ' All four temperature units are Common. deg. C and deg. K carry code 2, while deg. F
            ' and deg. R carry code 1.
            .AddUnitType("deg. C", 2, unitstatusEnum.unitstatusActive, "Degrees Celsius", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. F", 1, unitstatusEnum.unitstatusActive, "Degrees F", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. K", 2, unitstatusEnum.unitstatusActive, "Degrees Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. R", 1, unitstatusEnum.unitstatusActive, "Degrees Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is deg. R while the -1 default is deg. F, so base and default need not be
            ' the same unit. Temperature Differential, slot 26, instead uses deg. F for both.
            .BaseUnit = "deg. R"
            .SetDefaultUnitType(("deg. F"), -1)
            .SetDefaultUnitType(("deg. C"), 2)
        End With

        'Density
        With UnitFamily(8)
            ' Density, slot 8. The specific-gravity units carry code 0, and every other unit's
            ' code follows its mass and volume units.
            .FamilyName = "Density Units"
            .AddUnitType("gram/cm3", 2, unitstatusEnum.unitstatusActive, "Grams per Cubic Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("gram/liter", 2, unitstatusEnum.unitstatusActive, "Grams per Liter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/cm3", 2, unitstatusEnum.unitstatusActive, "Kilograms per Cubic Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/liter", 2, unitstatusEnum.unitstatusActive, "Kilograms per Liter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/m3", 2, unitstatusEnum.unitstatusActive, "Kilograms per Cubic Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/ft3", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Cubic Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/gal", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Gallon", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbm/in3", 1, unitstatusEnum.unitstatusActive, "Pounds Mass per Cubic Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' S.G. air is Unavailable in both branches; only S.G. water changes, becoming
            ' Unavailable for app number 6 or 20 and Active otherwise. Both branches add the two
            ' names in the same order, so the family's layout does not shift with VNum.
            If VNum = 6 Or VNum = 20 Then
                .AddUnitType("S.G. air", 0, unitstatusEnum.unitstatusUnavailable, "Specific Gravity of Air", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("S.G. water", 0, unitstatusEnum.unitstatusUnavailable, "Specific Gravity of Water", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            Else
                .AddUnitType("S.G. air", 0, unitstatusEnum.unitstatusUnavailable, "Specific Gravity of Air", 0, unitcommonlevelEnum.unitcommonlevelComplete)
                .AddUnitType("S.G. water", 0, unitstatusEnum.unitstatusActive, "Specific Gravity of Water", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            End If
            .AddUnitType("slug/ft3", 1, unitstatusEnum.unitstatusActive, "Slug per Cubic Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' lbm/ft3 is the base and the -1 default, and kg/m3 is the 2 default. Neither depends
            ' on the specific-gravity branch.
            .BaseUnit = "lbm/ft3"
            .SetDefaultUnitType(("lbm/ft3"), -1)
            .SetDefaultUnitType(("kg/m3"), 2)
        End With

        'Power
        With UnitFamily(9)
            ' Power, slot 9: 22 units whose names and codes match Heat Rate in slot 25 entry for
            ' entry. The two families differ in common levels (hp is Common here and Complete
            ' there) and in the -1 default (hp here, Btu/s there). Both use Btu/s as the base.
            .FamilyName = "Power Units"
            .AddUnitType("Btu/day", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/hr", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/min", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/s", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cal/day", 2, unitstatusEnum.unitstatusActive, "Calories per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/hr", 2, unitstatusEnum.unitstatusActive, "Calories per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/min", 2, unitstatusEnum.unitstatusActive, "Calories per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/s", 2, unitstatusEnum.unitstatusActive, "Calories per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/day", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/hr", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/min", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/s", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hp", 1, unitstatusEnum.unitstatusActive, "Horsepower", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kcal/day", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/hr", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/min", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/s", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/day", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/hr", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW", 2, unitstatusEnum.unitstatusActive, "Kilowatts", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("MW", 2, unitstatusEnum.unitstatusActive, "Megawatts", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W", 2, unitstatusEnum.unitstatusActive, "Watts", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base is Btu/s, but the -1 default is hp and the 2 default is kW. These three
            ' strings must each match a name added above.
            .BaseUnit = "Btu/s"
            .SetDefaultUnitType(("hp"), -1)
            .SetDefaultUnitType(("kW"), 2)
        End With

        'Diameter
        With UnitFamily(10)
            ' Diameter, slot 10. It reuses Length's names cm, feet, inches, meters, microinches
            ' and mm, drops km and miles, and adds microns; all seven units are Common. The same
            ' name therefore exists in more than one family, so a unit name alone does not
            ' identify its family.
            .FamilyName = "Diameter Units"
            .AddUnitType("cm", 2, unitstatusEnum.unitstatusActive, "Centimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet", 1, unitstatusEnum.unitstatusActive, "Feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("inches", 1, unitstatusEnum.unitstatusActive, "Inches", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("meters", 2, unitstatusEnum.unitstatusActive, "Meters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("microinches", 1, unitstatusEnum.unitstatusActive, "One-millionth of an inch", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("microns", 2, unitstatusEnum.unitstatusActive, "One-millionth of a meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mm", 2, unitstatusEnum.unitstatusActive, "Millimeters", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is feet, as in Length, but the defaults are inches and cm rather than feet
            ' and meters.
            .BaseUnit = "feet"
            .SetDefaultUnitType(("inches"), -1)
            .SetDefaultUnitType(("cm"), 2)
        End With

        'Pressure Differential
        With UnitFamily(11)
            ' Pressure Differential, slot 11: seventeen units with no gage variants. psfd and psid
            ' stand where Pressure Absolute has psfa and psia. atm is Complete here but Common in
            ' slots 6 and 12.
            .FamilyName = "Pressure Differential Units"
            .AddUnitType("atm", 0, unitstatusEnum.unitstatusActive, "Standard Earth Atmospheres (1 atm = 14.69598 psia = 0.10133 MPa)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("bar", 2, unitstatusEnum.unitstatusActive, "Bars Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cm H2O std.", 2, unitstatusEnum.unitstatusActive, "Centimeters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("dyn/cm2", 2, unitstatusEnum.unitstatusActive, "Dynes per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft. H2O std.", 1, unitstatusEnum.unitstatusActive, "Feet of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("in. H2O std.", 1, unitstatusEnum.unitstatusActive, "Inches of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in. Hg", 1, unitstatusEnum.unitstatusActive, "Inches of Mercury", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/cm2", 2, unitstatusEnum.unitstatusActive, "Kilograms per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kPa", 2, unitstatusEnum.unitstatusActive, "Kilopascals", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m H2O std.", 2, unitstatusEnum.unitstatusActive, "Meters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mbar", 2, unitstatusEnum.unitstatusActive, "Millibars Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm H2O std.", 2, unitstatusEnum.unitstatusActive, "Millimeters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm Hg", 2, unitstatusEnum.unitstatusActive, "Millimeters of Mercury", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MPa", 2, unitstatusEnum.unitstatusActive, "Megapascals", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals", 2, unitstatusEnum.unitstatusActive, "Pascals", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psfd", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot Differential", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psid", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch Differential", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' psid is both the base and the -1 default, with bar as the 2 default, the same shape
            ' as slots 6 and 12.
            .BaseUnit = "psid"
            .SetDefaultUnitType(("psid"), -1)
            .SetDefaultUnitType(("bar"), 2)
        End With

        'Pressure Absolute
        With UnitFamily(12)
            ' Pressure Absolute, slot 12, lists the same seventeen names in the same order as slot
            ' 11, except that psfa and psia replace psfd and psid at the end. atm is Common here.
            .FamilyName = "Pressure Absolute Units"
            .AddUnitType("atm", 0, unitstatusEnum.unitstatusActive, "Standard Earth Atmospheres (1 atm = 14.69598 psia = 0.10133 MPa)", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("bar", 2, unitstatusEnum.unitstatusActive, "Bars Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cm H2O std.", 2, unitstatusEnum.unitstatusActive, "Centimeters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("dyn/cm2", 2, unitstatusEnum.unitstatusActive, "Dynes per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft. H2O std.", 1, unitstatusEnum.unitstatusActive, "Feet of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("in. H2O std.", 1, unitstatusEnum.unitstatusActive, "Inches of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("in. Hg", 1, unitstatusEnum.unitstatusActive, "Inches of Mercury", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/cm2", 2, unitstatusEnum.unitstatusActive, "Kilograms per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kPa", 2, unitstatusEnum.unitstatusActive, "Kilopascals", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m H2O std.", 2, unitstatusEnum.unitstatusActive, "Meters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("mbar", 2, unitstatusEnum.unitstatusActive, "Millibars Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm H2O std.", 2, unitstatusEnum.unitstatusActive, "Millimeters of Water Column at Standard Temperature and Pressure", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("mm Hg", 2, unitstatusEnum.unitstatusActive, "Millimeters of Mercury", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MPa", 2, unitstatusEnum.unitstatusActive, "Megapascals", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals", 2, unitstatusEnum.unitstatusActive, "Pascals", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psfa", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot Absolute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psia", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch Absolute", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' psia serves as the base and the -1 default, with bar as the 2 default, matching slot
            ' 6.
            .BaseUnit = "psia"
            .SetDefaultUnitType(("psia"), -1)
            .SetDefaultUnitType(("bar"), 2)
        End With

        'Pressure Gradient
        With UnitFamily(13)
            ' Pressure Gradient, slot 13. Each pressure unit appears per single length and, except
            ' psf/in and psi/in, per 100 lengths, so per-metre and per-100-metre names sit side by
            ' side.
            .FamilyName = "Pressure Gradient Units"
            .AddUnitType("bar/m", 2, unitstatusEnum.unitstatusActive, "Bars per Meter of Pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kPa/m", 2, unitstatusEnum.unitstatusActive, "Kilopascals per Meter of Pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kPa/100 m", 2, unitstatusEnum.unitstatusActive, "Kilopascals per 100 Meters of Pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("MPa/m", 2, unitstatusEnum.unitstatusActive, "Megapascals per Meter of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MPa/100 m", 2, unitstatusEnum.unitstatusActive, "Megapascals per 100 Meters of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals/m", 2, unitstatusEnum.unitstatusActive, "Pascals per Meter of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pascals/100 m", 2, unitstatusEnum.unitstatusActive, "Pascals per 100 Meters of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psf/ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot per Foot of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psf/100 ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot per 100 Feet of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psf/in", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot per Inch of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("psi/ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch per Foot of Pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("psi/100 ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Inch per 100 Feet of Pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("psi/in", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Square Foot Inch Inch of Pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base is psi/ft while the -1 default is psi/100 ft; a value in the base unit and
            ' the same value shown by default differ by the factor-of-100 length.
            .BaseUnit = "psi/ft"
            .SetDefaultUnitType(("psi/100 ft"), -1)
            .SetDefaultUnitType(("bar/m"), 2)
        End With

        'Heat Flux
        With UnitFamily(14)
            ' Heat Flux, slot 14: unavailable only for app number 18, otherwise set Active
            ' explicitly.
            .FamilyName = "Heat Flux Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            ' The statuses here stay Active regardless of VNum. Whether the family is offered
            ' depends only on the FamilyStatus set above.
            .AddUnitType("Btu/hr-ft2", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Square Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/hr-in2", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Square Inch", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/s-ft2", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Square Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/s-in2", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Square Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf/s-ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Second per Square Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf/s-in", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Second per Square Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/hr-cm2", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Hour per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/hr-m2", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Hour per Square Meter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW/cm2", 2, unitstatusEnum.unitstatusActive, "Kilowatts per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW/m2", 2, unitstatusEnum.unitstatusActive, "Kilowatts per Square Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("MW/cm2", 2, unitstatusEnum.unitstatusActive, "Megawatts per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MW/m2", 2, unitstatusEnum.unitstatusActive, "Megawatts per Square Meter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("W/cm2", 2, unitstatusEnum.unitstatusActive, "Watts per Square Centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/m2", 2, unitstatusEnum.unitstatusActive, "Watts per Square Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' Btu/s-ft2 is both the base and the -1 default, and kW/m2 is the 2 default.
            .BaseUnit = "Btu/s-ft2"
            .SetDefaultUnitType(("Btu/s-ft2"), -1)
            .SetDefaultUnitType(("kW/m2"), 2)
        End With

        'Conductivity
        With UnitFamily(15)
            ' Conductivity, slot 15, follows the same app-number-18 rule as Heat Flux.
            .FamilyName = "Conductivity Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("Btu/hr-ft-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Foot per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/s-ft-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Foot per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu-in/s-ft2-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units Inch per Second per Square Foot per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/s-cm-K", 2, unitstatusEnum.unitstatusActive, "Calories per Second per Centimeter per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf/hr-R", 1, unitstatusEnum.unitstatusActive, "Pound Force per Hour per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf/s-R", 1, unitstatusEnum.unitstatusActive, "Pound Force per Second per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW/m-K", 2, unitstatusEnum.unitstatusActive, "Kilowatts per mMeter per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/m-K", 2, unitstatusEnum.unitstatusActive, "Watts per Meter per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' Btu/hr-ft-R is both the base and the -1 default, with W/m-K as the 2 default.
            .BaseUnit = "Btu/hr-ft-R"
            .SetDefaultUnitType(("Btu/hr-ft-R"), -1)
            .SetDefaultUnitType(("W/m-K"), 2)
        End With

        'Specific Heat
        With UnitFamily(16)
            ' Specific Heat, slot 16, also follows the app-number-18 rule. Its four units are all
            ' Common, two with code 1 and two with code 2.
            .FamilyName = "Specific Heat Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("Btu/lbm-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Pound Mass per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cal/g-K", 2, unitstatusEnum.unitstatusActive, "Calories per Gram per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft-lbf/lbm-R", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Pound Mass per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kJ/kg-K", 2, unitstatusEnum.unitstatusActive, "Kilojoules per kilogram per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' Btu/lbm-R is both the base and the -1 default, and kJ/kg-K is the 2 default.
            .BaseUnit = "Btu/lbm-R"
            .SetDefaultUnitType(("Btu/lbm-R"), -1)
            .SetDefaultUnitType(("kJ/kg-K"), 2)
        End With

        'Convection Coef.
        With UnitFamily(17)
            ' Convection Coefficient, slot 17: the app-number-18 rule again, with four units that
            ' are all Common.
            .FamilyName = "Convection Coefficient Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("Btu/hr-ft2-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Square Foot per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/s-ft2-R", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Square Foot per Degree Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW/m2-K", 2, unitstatusEnum.unitstatusActive, "Kilowatts per Square Meter per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/m2-K", 2, unitstatusEnum.unitstatusActive, "Watts per Square Meter per Degree Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' Btu/hr-ft2-R is the base and the -1 default, and W/m2-K is the 2 default.
            .BaseUnit = "Btu/hr-ft2-R"
            .SetDefaultUnitType(("Btu/hr-ft2-R"), -1)
            .SetDefaultUnitType(("W/m2-K"), 2)
        End With

        'Resistance
        With UnitFamily(18)
            ' Resistance, slot 18, is unavailable for app number 18. Its units are time squared
            ' over length to the fifth, plus ft/gpm2.
            .FamilyName = "Resistance Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("ft/gpm2", 1, unitstatusEnum.unitstatusActive, "Feet per GPM squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hr2/cm5", 2, unitstatusEnum.unitstatusActive, "Hours Squared per Centimeters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hr2/ft5", 1, unitstatusEnum.unitstatusActive, "Hours Squared per Feet to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hr2/in5", 1, unitstatusEnum.unitstatusActive, "Hours Squared per Inches to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hr2/m5", 2, unitstatusEnum.unitstatusActive, "Hours Squared per Meters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("min2/cm5", 2, unitstatusEnum.unitstatusActive, "Minutes Squared per Centimeters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("min2/ft5", 1, unitstatusEnum.unitstatusActive, "Minutes Squared per Feet to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("min2/in5", 1, unitstatusEnum.unitstatusActive, "Minutes Squared per Inches to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("min2/m5", 2, unitstatusEnum.unitstatusActive, "Minutes Squared per Meters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sec2/cm5", 2, unitstatusEnum.unitstatusActive, "Seconds Squared per Centimeters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sec2/ft5", 1, unitstatusEnum.unitstatusActive, "Seconds Squared per Feet to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("sec2/in5", 1, unitstatusEnum.unitstatusActive, "Seconds Squared per Inches to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("sec2/m5", 2, unitstatusEnum.unitstatusActive, "Seconds Squared per Meters to the Fifth", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is sec2/ft5 while the -1 default is ft/gpm2, a unit with a different form
            ' from the base. Code converting between them cannot assume they share a time base.
            .BaseUnit = "sec2/ft5"
            .SetDefaultUnitType(("ft/gpm2"), -1)
            .SetDefaultUnitType(("sec2/m5"), 2)
        End With

        'Viscosity
        With UnitFamily(19)
            ' Viscosity, slot 19. centipoise and poise carry code 0 and are Common. The others
            ' pair a mass or force unit with a time and length, in lbm, lbf and kg forms.
            .FamilyName = "Viscosity Units"
            .AddUnitType("centipoise", 0, unitstatusEnum.unitstatusActive, "Centipoise", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/sec-cm", 2, unitstatusEnum.unitstatusActive, "Kilograms per Second per Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg/sec-m", 2, unitstatusEnum.unitstatusActive, "Kilograms per Second per Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/sec-mm", 2, unitstatusEnum.unitstatusActive, "Kilograms per Second per millimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf-hr/ft2", 1, unitstatusEnum.unitstatusActive, "Pound Force Hour per Square Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf-hr/in2", 1, unitstatusEnum.unitstatusActive, "Pound Force Hour per Square Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf-s/ft2", 1, unitstatusEnum.unitstatusActive, "Pound Force Second per Square Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbf-s/in2", 1, unitstatusEnum.unitstatusActive, "Pound Force Second per Square Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbm/hr-ft", 1, unitstatusEnum.unitstatusActive, "Pound Mass per Hour per Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/hr-in", 1, unitstatusEnum.unitstatusActive, "Pound Mass per Hour per Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("lbm/s-ft", 1, unitstatusEnum.unitstatusActive, "Pound Mass per Second per Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/s-in", 1, unitstatusEnum.unitstatusActive, "Pound Mass per Second per Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Pa-sec", 2, unitstatusEnum.unitstatusActive, "Pascal Seconds", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("poise", 0, unitstatusEnum.unitstatusActive, "Poise", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is lbm/s-ft but the -1 default is lbm/hr-ft, so base and default differ by
            ' their time unit. kg/sec-m is the 2 default.
            .BaseUnit = "lbm/s-ft"
            .SetDefaultUnitType(("lbm/hr-ft"), -1)
            .SetDefaultUnitType(("kg/sec-m"), 2)
        End With

        'Monetary
        With UnitFamily(20)
            ' Monetary, slot 20, holds a single unit with code 0. It is used as the base and as
            ' both defaults, so even a one-unit family still receives both SetDefaultUnitType
            ' calls.
            .FamilyName = "Monetary Units"
            .AddUnitType("U.S. Dollars", 0, unitstatusEnum.unitstatusActive, "U.S. Dollars", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "U.S. Dollars"
            .SetDefaultUnitType(("U.S. Dollars"), -1)
            .SetDefaultUnitType(("U.S. Dollars"), 2)
        End With

        'Enthalpy
        With UnitFamily(21)
            ' Enthalpy, slot 21, is the only family tested against more than one app number. It is
            ' Unavailable for 18, 1 or 9, and the three arms all write the same value, so they act
            ' as one test. Example: VNum = 9 makes enthalpy Unavailable while Temperature in slot
            ' 7 stays Active, since that family tests only 18.
            .FamilyName = "Enthalpy Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            ElseIf VNum = 1 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            ElseIf VNum = 9 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("Btu/lbm", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Pound Mass", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft-lbf/lbm", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Pound Mass", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kJ/kg", 2, unitstatusEnum.unitstatusActive, "Kilojoule per Kilogram", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' Btu/lbm is both the base and the -1 default, with kJ/kg as the 2 default.
            .BaseUnit = "Btu/lbm"
            .SetDefaultUnitType(("Btu/lbm"), -1)
            .SetDefaultUnitType(("kJ/kg"), 2)
        End With

        'Percent/Fractional
        With UnitFamily(22)
            ' Percent/Fractional, slot 22. Both units carry code 0 and are Common.
            .FamilyName = "Percent/Fractional Units"
            .AddUnitType("Percent", 0, unitstatusEnum.unitstatusActive, "Percent", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Decimal", 0, unitstatusEnum.unitstatusActive, "Decimal", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is Decimal with a capital D, yet both defaults are Percent, so stored and
            ' displayed forms differ by default.
            .BaseUnit = "Decimal"
            .SetDefaultUnitType(("Percent"), -1)
            .SetDefaultUnitType(("Percent"), 2)
        End With

        'Thermal Resistance
        With UnitFamily(23)
            ' Thermal Resistance, slot 23, is unavailable for app number 18.
            .FamilyName = "Thermal Resistance Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("hr-R/Btu", 1, unitstatusEnum.unitstatusActive, "Hour Degree Rankine per British Thermal Unit", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("s-R/Btu", 1, unitstatusEnum.unitstatusActive, "Second Degree Rankine per British Thermal Unit", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("K/kW", 2, unitstatusEnum.unitstatusActive, "Degree Kelvin per Kilowatt", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("K/W", 2, unitstatusEnum.unitstatusActive, "Degree Kelvin per Watt", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' hr-R/Btu is both the base and the -1 default, with K/W as the 2 default.
            .BaseUnit = "hr-R/Btu"
            .SetDefaultUnitType(("hr-R/Btu"), -1)
            .SetDefaultUnitType(("K/W"), 2)
        End With

        'Time
        With UnitFamily(24)
            ' Time, slot 24. All five units carry code 0, with days and years at the Complete
            ' level. Time Long in slot 35 uses the same five names but swaps those levels and
            ' takes hours as its base.
            .FamilyName = "Time Units"
            .AddUnitType("days", 0, unitstatusEnum.unitstatusActive, "Days", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hours", 0, unitstatusEnum.unitstatusActive, "Hours", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("minutes", 0, unitstatusEnum.unitstatusActive, "Minutes", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("seconds", 0, unitstatusEnum.unitstatusActive, "Seconds", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("years", 0, unitstatusEnum.unitstatusActive, "Years", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' seconds is the base and both defaults, so this family shows the same unit whichever
            ' default is chosen.
            .BaseUnit = "seconds"
            .SetDefaultUnitType(("seconds"), -1)
            .SetDefaultUnitType(("seconds"), 2)
        End With

        'Heat Rate
        With UnitFamily(25)
            ' Heat Rate, slot 25, is unavailable for app number 18.
            .FamilyName = "Heat Rate"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            ' These 22 names and codes repeat Power in slot 9 in the same order. Only hp's level
            ' differs here: Complete instead of Common.
            .AddUnitType("Btu/day", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/hr", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("Btu/min", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/s", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cal/day", 2, unitstatusEnum.unitstatusActive, "Calories per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/hr", 2, unitstatusEnum.unitstatusActive, "Calories per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/min", 2, unitstatusEnum.unitstatusActive, "Calories per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cal/s", 2, unitstatusEnum.unitstatusActive, "Calories per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/day", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/hr", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/min", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft-lbf/s", 1, unitstatusEnum.unitstatusActive, "Foot Pound Force per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hp", 1, unitstatusEnum.unitstatusActive, "Horsepower", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/day", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/hr", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/min", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Minute", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal/s", 2, unitstatusEnum.unitstatusActive, "Kilocalories per Second", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/day", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Day", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ/hr", 2, unitstatusEnum.unitstatusActive, "Kilojoules per Hour", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW", 2, unitstatusEnum.unitstatusActive, "Kilowatts", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("MW", 2, unitstatusEnum.unitstatusActive, "Megawatts", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W", 2, unitstatusEnum.unitstatusActive, "Watts", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base is Btu/s and, unlike Power, Btu/s is also the -1 default, with kW as the 2
            ' default.
            .BaseUnit = "Btu/s"
            .SetDefaultUnitType(("Btu/s"), -1)
            .SetDefaultUnitType(("kW"), 2)
        End With

        'Temperature Differential
        With UnitFamily(26)
            ' Temperature Differential, slot 26, has the same four names, codes and levels as
            ' Temperature in slot 7, and is unavailable for app number 18.
            .FamilyName = "Temperature Differential Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("deg. C", 2, unitstatusEnum.unitstatusActive, "Degrees Celsius", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. F", 1, unitstatusEnum.unitstatusActive, "Degrees F", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. K", 2, unitstatusEnum.unitstatusActive, "Degrees Kelvin", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("deg. R", 1, unitstatusEnum.unitstatusActive, "Degrees Rankine", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base here is deg. F rather than deg. R as in slot 7. A converter cannot treat
            ' the two temperature families as interchangeable, even though their unit names match.
            .BaseUnit = "deg. F"
            .SetDefaultUnitType(("deg. F"), -1)
            .SetDefaultUnitType(("deg. C"), 2)
        End With

        'Weight per Length
        With UnitFamily(27)
            ' Weight per Length, slot 27, is unavailable for app number 18. Its four units are all
            ' Common.
            .FamilyName = "Weight per Length Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("kg/cm", 2, unitstatusEnum.unitstatusActive, "Kilograms per centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kg/m", 2, unitstatusEnum.unitstatusActive, "Kilograms per meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/ft", 1, unitstatusEnum.unitstatusActive, "Pounds mass per foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm/in", 1, unitstatusEnum.unitstatusActive, "Pounds mass per inch", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' lbm/ft is both the base and the -1 default, with kg/m as the 2 default.
            .BaseUnit = "lbm/ft"
            .SetDefaultUnitType(("lbm/ft"), -1)
            .SetDefaultUnitType(("kg/m"), 2)
        End With

        'Mass
        With UnitFamily(28)
            ' Mass, slot 28, is unavailable for app number 18. g, m-ton and ton are Complete; kg
            ' and lbm are Common.
            .FamilyName = "Mass Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("g", 2, unitstatusEnum.unitstatusActive, "Grams", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kg", 2, unitstatusEnum.unitstatusActive, "Kilograms", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm", 1, unitstatusEnum.unitstatusActive, "Pounds mass", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m-ton", 2, unitstatusEnum.unitstatusActive, "Metric Tons (2204.623 lbm/m-ton)", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ton", 1, unitstatusEnum.unitstatusActive, "Tons", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' lbm is both the base and the -1 default, and kg is the 2 default, matching the
            ' lbm/kg pairing of mass flow.
            .BaseUnit = "lbm"
            .SetDefaultUnitType(("lbm"), -1)
            .SetDefaultUnitType(("kg"), 2)
        End With

        'Energy
        With UnitFamily(29)
            ' Energy, slot 29. The watt-hour units kW-hr, MW-hr and W-hr carry code 0, while the
            ' other metric energy units carry code 2.
            .FamilyName = "Energy Units"
            .AddUnitType("Btu", 1, unitstatusEnum.unitstatusActive, "British Thermal Units", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("cal", 2, unitstatusEnum.unitstatusActive, "Calories", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hp-hr", 1, unitstatusEnum.unitstatusActive, "Horsepower hours", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kcal", 2, unitstatusEnum.unitstatusActive, "Kilocalories", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kJ", 2, unitstatusEnum.unitstatusActive, "Kilojoules", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW-hr", 0, unitstatusEnum.unitstatusActive, "Kilowatt hours", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("MJ", 2, unitstatusEnum.unitstatusActive, "Megajoules", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("MW-hr", 0, unitstatusEnum.unitstatusActive, "Megawatt hours", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W-hr", 0, unitstatusEnum.unitstatusActive, "Watt hours", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' kW-hr is the base and both defaults. The unit with code 0 therefore serves both
            ' SetDefaultUnitType calls.
            .BaseUnit = "kW-hr"
            .SetDefaultUnitType(("kW-hr"), -1)
            .SetDefaultUnitType(("kW-hr"), 2)
        End With

        'Head Gradient
        With UnitFamily(30)
            ' Head Gradient, slot 30. Each unit is head lost per length of pipe, in per-one and
            ' per-100 forms for feet and metres.
            .FamilyName = "Head Gradient Units"
            .AddUnitType("ft/ft", 1, unitstatusEnum.unitstatusActive, "Feet of head lost per foot of pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft/100 ft", 1, unitstatusEnum.unitstatusActive, "Feet of head lost per 100 feet of pipe length", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m/km", 2, unitstatusEnum.unitstatusActive, "Meters of head lost per kilometer of pipe", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("m/m", 2, unitstatusEnum.unitstatusActive, "Meters of head lost per meter of pipe", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m/100 m", 2, unitstatusEnum.unitstatusActive, "Meters of head lost per 100 meters of pipe length", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is ft/ft while the -1 default is ft/100 ft, and the 2 default is m/100 m.
            .BaseUnit = "ft/ft"
            .SetDefaultUnitType(("ft/100 ft"), -1)
            .SetDefaultUnitType(("m/100 m"), 2)
        End With

        'Valve Cv
        With UnitFamily(31)
            ' Valve Cv, slot 31, holds a single code-0 unit that serves as its base and both
            ' defaults.
            .FamilyName = "Valve Cv Units"
            .AddUnitType("gpm/psid^0.5", 0, unitstatusEnum.unitstatusActive, "Valve liquid Cv in gallons per minute per square root of psid", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "gpm/psid^0.5"
            .SetDefaultUnitType(("gpm/psid^0.5"), -1)
            .SetDefaultUnitType(("gpm/psid^0.5"), 2)
        End With

        'Valve Kv
        With UnitFamily(40)
            ' Slot 40 is filled here, between 31 and 32, because each block names its slot by
            ' number. Where a block sits in this Sub has no effect; only the index inside
            ' UnitFamily(...) does. Like Cv, this family holds one code-0 unit used as base and
            ' both defaults.
            .FamilyName = "Valve Kv Units"
            .AddUnitType("m3/hr/bar^0.5", 0, unitstatusEnum.unitstatusActive, "Valve liquid Kv in cubic meters per hour per square root of bar", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "m3/hr/bar^0.5"
            .SetDefaultUnitType(("m3/hr/bar^0.5"), -1)
            .SetDefaultUnitType(("m3/hr/bar^0.5"), 2)
        End With

        'Inertia
        With UnitFamily(32)
            ' Inertia, slot 32, has three Common units.
            .FamilyName = "Inertia Units"
            .AddUnitType("kg-m2", 2, unitstatusEnum.unitstatusActive, "Kilograms meters squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm-ft2", 1, unitstatusEnum.unitstatusActive, "Pounds mass feet squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbm-in2", 1, unitstatusEnum.unitstatusActive, "Pounds mass inches squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "lbm-ft2"
            .SetDefaultUnitType(("lbm-ft2"), -1)
            .SetDefaultUnitType(("kg-m2"), 2)
            ' FamilyStatus is written after the units and sets Unavailable for every app number;
            ' slots 33, 36, 41 and 42 do the same. These five families are never active when this
            ' Sub returns, whatever VNum is.
            .FamilyStatus = unitstatusEnum.unitstatusUnavailable
        End With

        'Torque
        With UnitFamily(33)
            ' Torque, slot 33. kg-m and N-m carry code 2, and lbf-ft and lbf-in carry code 1.
            .FamilyName = "Torque Units"
            .AddUnitType("kg-m", 2, unitstatusEnum.unitstatusActive, "Kilogram meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("N-m", 2, unitstatusEnum.unitstatusActive, "Newton meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbf-ft", 1, unitstatusEnum.unitstatusActive, "Pounds force feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbf-in", 1, unitstatusEnum.unitstatusActive, "Pounds force inch", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "lbf-ft"
            .SetDefaultUnitType(("lbf-ft"), -1)
            .SetDefaultUnitType(("N-m"), 2)
            ' Torque is set Unavailable unconditionally, overwriting the Active value given by the
            ' first loop.
            .FamilyStatus = unitstatusEnum.unitstatusUnavailable
        End With

        'Specific Volume
        With UnitFamily(34)
            ' Specific Volume, slot 34, has nine units. Common ones are ft3/lbm, gal/lbm, liter/kg
            ' and m3/kg.
            .FamilyName = "Specific Volume Units"
            .AddUnitType("cm3/gram", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters per Gram", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm3/kg", 2, unitstatusEnum.unitstatusActive, "Cubic Centimeters per Kilogram", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("ft3/lbm", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Pound Mass", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("ft3/slug", 1, unitstatusEnum.unitstatusActive, "Cubic Feet per Slug", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("gal/lbm", 1, unitstatusEnum.unitstatusActive, "Gallons per Pound Mass", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("in3/lbm", 1, unitstatusEnum.unitstatusActive, "Cubic Inches per Pounds Mass", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("liter/gram", 2, unitstatusEnum.unitstatusActive, "Liters per Gram", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("liter/kg", 2, unitstatusEnum.unitstatusActive, "Liters per Kilogram", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("m3/kg", 2, unitstatusEnum.unitstatusActive, "Cubic Meters per Kilogram", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' ft3/lbm is both the base and the -1 default, and m3/kg is the 2 default.
            .BaseUnit = "ft3/lbm"
            .SetDefaultUnitType(("ft3/lbm"), -1)
            .SetDefaultUnitType(("m3/kg"), 2)
        End With

        'Time Long
        With UnitFamily(35)
            ' Time Long, slot 35, reuses Time's five names, but here days, hours and years are
            ' Common while minutes and seconds are Complete.
            .FamilyName = "Time Long Units"
            .AddUnitType("days", 0, unitstatusEnum.unitstatusActive, "Days", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hours", 0, unitstatusEnum.unitstatusActive, "Hours", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("minutes", 0, unitstatusEnum.unitstatusActive, "Minutes", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("seconds", 0, unitstatusEnum.unitstatusActive, "Seconds", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("years", 0, unitstatusEnum.unitstatusActive, "Years", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is hours but both defaults are years. Conversions from the stored base to
            ' the shown unit therefore differ from Time in slot 24.
            .BaseUnit = "hours"
            .SetDefaultUnitType(("years"), -1)
            .SetDefaultUnitType(("years"), 2)
        End With

        'Force
        With UnitFamily(36)
            ' Force, slot 36. oz is the only Complete unit, and kip, kgf and kN sit beside lbf and
            ' N.
            .FamilyName = "Force Units"
            .AddUnitType("lbf", 1, unitstatusEnum.unitstatusActive, "Pounds Force", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kip", 1, unitstatusEnum.unitstatusActive, "Kilopounds Force", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kgf", 2, unitstatusEnum.unitstatusActive, "Kilogram Force", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("oz", 1, unitstatusEnum.unitstatusActive, "Ounces", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("N", 2, unitstatusEnum.unitstatusActive, "Newtons", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kN", 2, unitstatusEnum.unitstatusActive, "Kilonewtons", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "lbf"
            .SetDefaultUnitType(("lbf"), -1)
            .SetDefaultUnitType(("N"), 2)
            ' Like Inertia and Torque, Force ends Unavailable for every app number.
            .FamilyStatus = unitstatusEnum.unitstatusUnavailable
        End With

        'Angle
        With UnitFamily(37)
            ' Angle, slot 37, is unavailable for app number 18. degrees and radians both carry
            ' code 0.
            .FamilyName = "Angle Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            .AddUnitType("degrees", 0, unitstatusEnum.unitstatusActive, "Degrees", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("radians", 0, unitstatusEnum.unitstatusActive, "Radians", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' degrees is the base and both defaults.
            .BaseUnit = "degrees"
            .SetDefaultUnitType(("degrees"), -1)
            .SetDefaultUnitType(("degrees"), 2)
        End With

        'SEC

        With UnitFamily(38)
            ' SEC, slot 38. Its base decimal is the only Complete-level unit and is described as
            ' dimensionless, while the other eight units are energy per mass per distance. The
            ' lowercase decimal matches its own AddUnitType call here, not the capital-D Decimal
            ' of slot 22.
            .FamilyName = "SEC Units"
            .AddUnitType("decimal", 0, unitstatusEnum.unitstatusActive, "Dimensionless", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("hp-hr/lbm-ft", 1, unitstatusEnum.unitstatusActive, "Horsepower-hour/poundmass-feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hp-hr/lbm-mile", 1, unitstatusEnum.unitstatusActive, "Horsepower-hour/poundmass-mile", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hp-hr/ton-ft", 1, unitstatusEnum.unitstatusActive, "Horsepower-hour/ton-feet", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("hp-hr/ton-mile", 1, unitstatusEnum.unitstatusActive, "Horsepower-hour/ton-mile", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW-hr/kg-km", 2, unitstatusEnum.unitstatusActive, "kilowatt-hour/kilogram-kilometer", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW-hr/kg-m", 2, unitstatusEnum.unitstatusActive, "kilowatt-hour/kilogram-meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW-hr/mton-km", 2, unitstatusEnum.unitstatusActive, "kilowatt-hour/metricton-kilometer", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW-hr/mton-m", 2, unitstatusEnum.unitstatusActive, "kilowatt-hour/metricton-meter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The -1 default is hp-hr/ton-mile and the 2 default is kW-hr/mton-km, both different
            ' from the base decimal.
            .BaseUnit = "decimal"
            .SetDefaultUnitType(("hp-hr/ton-mile"), -1)
            .SetDefaultUnitType(("kW-hr/mton-km"), 2)
        End With

        'Time Inverse
        With UnitFamily(39)
            ' Time Inverse, slot 39. Its four reciprocal-time units all carry code 0 and are
            ' Common.
            .FamilyName = "Time Inverse Units"
            .AddUnitType("1/days", 0, unitstatusEnum.unitstatusActive, "1/Days", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("1/hours", 0, unitstatusEnum.unitstatusActive, "1/Hours", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("1/minutes", 0, unitstatusEnum.unitstatusActive, "1/Minutes", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("1/seconds", 0, unitstatusEnum.unitstatusActive, "1/Seconds", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' 1/seconds is the base and both defaults, mirroring seconds in slot 24.
            .BaseUnit = "1/seconds"
            .SetDefaultUnitType(("1/seconds"), -1)
            .SetDefaultUnitType(("1/seconds"), 2)
        End With

        'Acceleration
        With UnitFamily(41)
            ' Acceleration, slot 41. Its units are length per time squared in cm, feet, inches and
            ' meters, for seconds and minutes.
            .FamilyName = "Acceleration Units"
            .AddUnitType("cm/sec2", 2, unitstatusEnum.unitstatusActive, "Centimeters per Second Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("cm/min2", 2, unitstatusEnum.unitstatusActive, "Centimeters per Minute Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("feet/sec2", 1, unitstatusEnum.unitstatusActive, "Feet per Second Squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("feet/min2", 1, unitstatusEnum.unitstatusActive, "Feet per Minute Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("inches/sec2", 1, unitstatusEnum.unitstatusActive, "Inches per Second Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("inches/min2", 1, unitstatusEnum.unitstatusActive, "Inches per Minute Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("meters/sec2", 2, unitstatusEnum.unitstatusActive, "Meters per Second Squared", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("meters/min2", 2, unitstatusEnum.unitstatusActive, "Meters per Minute Squared", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .BaseUnit = "feet/sec2"
            .SetDefaultUnitType(("feet/sec2"), -1)
            .SetDefaultUnitType(("meters/sec2"), 2)
            ' Acceleration ends Unavailable for every app number, overriding the loop's Active
            ' value.
            .FamilyStatus = unitstatusEnum.unitstatusUnavailable
        End With

        'Linear Spring Constant
        With UnitFamily(42)
            ' Linear Spring Constant, slot 42. Its units are force per length, with lbf/in, N/cm
            ' and N/mm as the Common ones.
            .FamilyName = "Linear Spring Constant Units"
            .AddUnitType("lbf/in", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Inch", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("lbf/ft", 1, unitstatusEnum.unitstatusActive, "Pounds Force per Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kgf/cm", 2, unitstatusEnum.unitstatusActive, "Kilogram Force per Centimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kgf/mm", 2, unitstatusEnum.unitstatusActive, "Kilogram Force per Millimeter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kgf/m", 2, unitstatusEnum.unitstatusActive, "Kilogram Force per Meter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("oz/in", 1, unitstatusEnum.unitstatusActive, "Ounces per Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("oz/ft", 1, unitstatusEnum.unitstatusActive, "Ounces per Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("N/cm", 2, unitstatusEnum.unitstatusActive, "Newtons per Centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("N/mm", 2, unitstatusEnum.unitstatusActive, "Newtons per Millimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("N/m", 2, unitstatusEnum.unitstatusActive, "Newtons per Meter", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            ' The base is lbf/ft while the -1 default is lbf/in, so base and default differ by
            ' length unit. The family then ends Unavailable for every app number.
            .BaseUnit = "lbf/ft"
            .SetDefaultUnitType(("lbf/in"), -1)
            .SetDefaultUnitType(("N/cm"), 2)
            .FamilyStatus = unitstatusEnum.unitstatusUnavailable
        End With

        'Power per Length
        With UnitFamily(43)
            ' Power per Length, slot 43, is unavailable for app number 18.
            .FamilyName = "Power per Length Units"

            If VNum = 18 Then
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            Else
                .FamilyStatus = unitstatusEnum.unitstatusActive
            End If

            ' kW/ft and W/ft carry code 1 although their power unit is metric, because the foot
            ' decides the code. kW/cm, kW/m, W/cm and W/m carry code 2.
            .AddUnitType("Btu/hr-ft", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/hr-in", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Hour per Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/s-ft", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Foot", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("Btu/s-in", 1, unitstatusEnum.unitstatusActive, "British Thermal Units per Second per Inch", 0, unitcommonlevelEnum.unitcommonlevelComplete)
            .AddUnitType("kW/cm", 2, unitstatusEnum.unitstatusActive, "Kilowatts per Centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW/ft", 1, unitstatusEnum.unitstatusActive, "Kilowatts per Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("kW/m", 2, unitstatusEnum.unitstatusActive, "Kilowatts per Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/cm", 2, unitstatusEnum.unitstatusActive, "Watts per Centimeter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/ft", 1, unitstatusEnum.unitstatusActive, "Watts per Foot", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .AddUnitType("W/m", 2, unitstatusEnum.unitstatusActive, "Watts per Meter", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            ' The base is Btu/s-ft while the defaults are W/ft and W/m, so neither default shares
            ' the base's power unit.
            .BaseUnit = "Btu/s-ft"
            .SetDefaultUnitType(("W/ft"), -1)
            .SetDefaultUnitType(("W/m"), 2)
        End With

        'Sound Power Level
        With UnitFamily(44)
            ' Sound Power Level, slot 44, is the highest slot the ReDim creates, equal to
            ' NUM_UNITS.
            .FamilyName = "Sound Power Level Units"

            Dim vstr As String = ""
            ' This test calls GetAppNumber again with its own empty string instead of reading
            ' VNum. It is also the only family that is Active for app number 6 alone and
            ' Unavailable for every other number, including 20.
            If GetAppNumber(vstr) = 6 Then
                .FamilyStatus = unitstatusEnum.unitstatusActive
            Else
                .FamilyStatus = unitstatusEnum.unitstatusUnavailable
            End If

            ' The family's single unit dB carries code 0 and is Common. It serves as the base and
            ' both defaults, so the family has no alternative unit to switch to.
            .AddUnitType("dB", 0, unitstatusEnum.unitstatusActive, "Decibels", 0, unitcommonlevelEnum.unitcommonlevelCommon)
            .BaseUnit = "dB"
            .SetDefaultUnitType(("dB"), -1)
            .SetDefaultUnitType(("dB"), 2)
        End With

    End Sub

End Module
