' Turns on the extra units of measurement that each chosen industry uses, reports unknown units
' passed to a conversion routine, and finds a unit family's index from its name.
' AddIndustryUnitTypes walks the industry list and, for each recognised industry, looks up unit
' codes in the shared UnitFamily collection and passes each one found to EnableUnits.
' ShowUnitsConversionErrorMessage reads the shared BatchMode flag to decide where a report goes:
' to a single reused modal form, or to the batch error list. GetUnitFamilyIndexFromName scans
' UnitFamily by FamilyName. Option Compare Text makes the = string comparisons in this module
' ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units_Mod

''' <summary>
''' Enables units for every industry in the list, in list order, by pairing a family index with a
''' unit code and turning that unit on through EnableUnits. It only ever passes True, so it never
''' disables anything. An empty list does nothing, and a list of Nothing throws when For Each
''' starts. UnitType is a scratch value that each lookup overwrites.
''' </summary>
Friend Sub AddIndustryUnitTypes(ByVal LocalIndustryList As System.Collections.Generic.List(Of Integer))

        'Adds unit types to Units of measurement for a given type of Industry.
        'Will also need to remove at a different point in the program, if a different unit set is to be used.

        'FamilyID is the primary listing, while UnitTypeID the secondary listing within the Family group.
        'CustomID is used to hold the unique 1-2 character code, which will remain the same into all versions of the program.

        Dim UnitType As Integer

        ' Each Integer in the list is converted to UnitIndustryEnum as the loop runs, which Option
        ' Strict Off allows without a cast. The list may hold any Integer, not just defined
        ' members.
        For Each ListItem As UnitIndustryEnum In LocalIndustryList
            ' There is no Case Else, so a value that matches none of the six industries is skipped
            ' silently. Industries share units: days and years appear in four cases, for example.
            ' If the list names two such industries, EnableUnits is called again for a unit that
            ' is already on, and the result depends on EnableUnits.
            Select Case ListItem
                Case UnitIndustryEnum.UnitIndustryPetroleum

                    ' Every entry follows the same two-step pattern. GetCustomIndex finds the code
                    ' within the given family, and the unit is enabled only when the result is
                    ' above zero. A code that is missing or misspelt gives zero or less, and the
                    ' unit is skipped with no message. A unit that really sits at index 0 is never
                    ' enabled by this routine.
                    UnitType = UnitFamily(2).GetCustomIndex("barrels")
                    If UnitType > 0 Then EnableUnits(2, UnitType, True)
                    ' The family number passed to EnableUnits must be the same number used for the
                    ' lookup just above it. If they differ, a valid index from one family would be
                    ' applied to another.
                    UnitType = UnitFamily(4).GetCustomIndex("barrels/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("barrels/hr")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)

                    UnitType = UnitFamily(24).GetCustomIndex("days")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)
                    UnitType = UnitFamily(24).GetCustomIndex("years")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)

                ' Civil adds acre-ft and the per-day and per-hour flow codes to families 2 and 4,
                ' plus the same time units and tonnage as other industries. gal/day and m3/day are
                ' also enabled by Pipeline.
                Case UnitIndustryEnum.UnitIndustryCivil

                    UnitType = UnitFamily(2).GetCustomIndex("acre-ft")
                    If UnitType > 0 Then EnableUnits(2, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("acre-ft/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("acre-ft/hr")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("gal/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("m3/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("MGD")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)

                    ' Same days and years pair as Petroleum. Choosing both Civil and Petroleum
                    ' repeats these two calls.
                    UnitType = UnitFamily(24).GetCustomIndex("days")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)
                    UnitType = UnitFamily(24).GetCustomIndex("years")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)

                    ' m-ton and ton in family 28 are shared with Pipeline and Slurry.
                    UnitType = UnitFamily(28).GetCustomIndex("m-ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)
                    UnitType = UnitFamily(28).GetCustomIndex("ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)

                ' Pipeline has the longest list. It covers families 0, 3, 4, 5, 24, 28, 30 and 38,
                ' and it is one of only two industries that touch families 0, 30 and 38.
                Case UnitIndustryEnum.UnitIndustryPipeline

                    ' Length codes km and miles in family 0 are enabled only by Pipeline.
                    UnitType = UnitFamily(0).GetCustomIndex("km")
                    If UnitType > 0 Then EnableUnits(0, UnitType, True)
                    UnitType = UnitFamily(0).GetCustomIndex("miles")
                    If UnitType > 0 Then EnableUnits(0, UnitType, True)

                    UnitType = UnitFamily(3).GetCustomIndex("km/hr")
                    If UnitType > 0 Then EnableUnits(3, UnitType, True)
                    UnitType = UnitFamily(3).GetCustomIndex("km/sec")
                    If UnitType > 0 Then EnableUnits(3, UnitType, True)
                    UnitType = UnitFamily(3).GetCustomIndex("miles/hr")
                    If UnitType > 0 Then EnableUnits(3, UnitType, True)

                    UnitType = UnitFamily(4).GetCustomIndex("gal/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("m3/day")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)

                    ' Family 5 takes fourteen rate codes here, each written exactly as the family
                    ' stores it. The strings must match character for character apart from
                    ' anything GetCustomIndex itself tolerates. Otherwise the entry drops out
                    ' silently.
                    UnitType = UnitFamily(5).GetCustomIndex("MMNcfd")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMNcfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMNm3/d")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMNm3/h")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMscfd")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMscfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMsm3/d")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("MMsm3/h")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Ncfd")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Ncfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Nm3/d")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Nm3/h")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("scfd")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("sm3/d")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)

                    UnitType = UnitFamily(24).GetCustomIndex("days")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)
                    UnitType = UnitFamily(24).GetCustomIndex("years")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)

                    UnitType = UnitFamily(28).GetCustomIndex("m-ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)
                    UnitType = UnitFamily(28).GetCustomIndex("ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)

                    ' Families 30 and 38 are used only by Pipeline and Slurry, and both cases
                    ' enable the same codes in them.
                    UnitType = UnitFamily(30).GetCustomIndex("m/km")
                    If UnitType > 0 Then EnableUnits(30, UnitType, True)

                    UnitType = UnitFamily(38).GetCustomIndex("hp-hr/ton-mile")
                    If UnitType > 0 Then EnableUnits(38, UnitType, True)
                    UnitType = UnitFamily(38).GetCustomIndex("kW-hr/mton-m")
                    If UnitType > 0 Then EnableUnits(38, UnitType, True)

                ' Ducting and CompressedAir enable the same codes in families 4, 5, 6, 8, 11 and
                ' 12. Ducting also enables the two speed codes in family 3. Changes to the shared
                ' codes need to be made in both cases.
                Case UnitIndustryEnum.UnitIndustryDucting

                    UnitType = UnitFamily(3).GetCustomIndex("feet/min")
                    If UnitType > 0 Then EnableUnits(3, UnitType, True)
                    UnitType = UnitFamily(3).GetCustomIndex("meters/min")
                    If UnitType > 0 Then EnableUnits(3, UnitType, True)

                    UnitType = UnitFamily(4).GetCustomIndex("ft3/min")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("m3/min")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)

                    ' Ncfh is enabled by Pipeline as well. Choosing both industries repeats this
                    ' call.
                    UnitType = UnitFamily(5).GetCustomIndex("Ncfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Ncfm")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("scfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("scfm")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("sm3/h")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("sm3/m")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)

                    ' Family 6 takes every pressure code in two forms, plain and with the (g)
                    ' suffix. Families 11 and 12 below take only the plain forms, so the (g) codes
                    ' are looked up in family 6 alone.
                    UnitType = UnitFamily(6).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("cm H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. Hg std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm Hg std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)

                    ' S.G. air in family 8 is enabled only by Ducting and CompressedAir.
                    UnitType = UnitFamily(8).GetCustomIndex("S.G. air")
                    If UnitType > 0 Then EnableUnits(8, UnitType, True)

                    ' Families 11 and 12 receive the same five plain codes. Each family is
                    ' searched separately, because one code text can give a different index in
                    ' each family.
                    UnitType = UnitFamily(11).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)

                    UnitType = UnitFamily(12).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)

                ' Slurry uses family 5 for the ton-per-day and ton-per-hour codes, not for the gas
                ' codes Pipeline enables there. Its remaining entries repeat Pipeline's time,
                ' tonnage, family 30 and family 38 codes.
                Case UnitIndustryEnum.UnitIndustrySlurry

                    UnitType = UnitFamily(5).GetCustomIndex("m-ton/day")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("m-ton/hr")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("ton/day")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("ton/hr")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)

                    UnitType = UnitFamily(24).GetCustomIndex("days")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)
                    UnitType = UnitFamily(24).GetCustomIndex("years")
                    If UnitType > 0 Then EnableUnits(24, UnitType, True)

                    UnitType = UnitFamily(28).GetCustomIndex("m-ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)
                    UnitType = UnitFamily(28).GetCustomIndex("ton")
                    If UnitType > 0 Then EnableUnits(28, UnitType, True)

                    UnitType = UnitFamily(30).GetCustomIndex("m/km")
                    If UnitType > 0 Then EnableUnits(30, UnitType, True)

                    ' These two family 38 codes match Pipeline's exactly. Choosing both industries
                    ' calls EnableUnits twice for each.
                    UnitType = UnitFamily(38).GetCustomIndex("hp-hr/ton-mile")
                    If UnitType > 0 Then EnableUnits(38, UnitType, True)
                    UnitType = UnitFamily(38).GetCustomIndex("kW-hr/mton-m")
                    If UnitType > 0 Then EnableUnits(38, UnitType, True)

                ' CompressedAir is the Ducting list without the family 3 speed codes. It is the
                ' last case, and it ends the routine's enabling work for each list entry.
                Case UnitIndustryEnum.UnitIndustryCompressedAir

                    UnitType = UnitFamily(4).GetCustomIndex("ft3/min")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)
                    UnitType = UnitFamily(4).GetCustomIndex("m3/min")
                    If UnitType > 0 Then EnableUnits(4, UnitType, True)

                    UnitType = UnitFamily(5).GetCustomIndex("Ncfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("Ncfm")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("scfh")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("scfm")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("sm3/h")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)
                    UnitType = UnitFamily(5).GetCustomIndex("sm3/m")
                    If UnitType > 0 Then EnableUnits(5, UnitType, True)

                    ' Same ten family 6 codes, plain and (g), as Ducting. They must be kept in
                    ' step with that list.
                    UnitType = UnitFamily(6).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("cm H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("in. Hg std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm H2O std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)
                    UnitType = UnitFamily(6).GetCustomIndex("mm Hg std. (g)")
                    If UnitType > 0 Then EnableUnits(6, UnitType, True)

                    UnitType = UnitFamily(8).GetCustomIndex("S.G. air")
                    If UnitType > 0 Then EnableUnits(8, UnitType, True)

                    ' Same plain codes for families 11 and 12 as Ducting. Adding a code there but
                    ' not here makes the two industries differ.
                    UnitType = UnitFamily(11).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)
                    UnitType = UnitFamily(11).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(11, UnitType, True)

                    UnitType = UnitFamily(12).GetCustomIndex("cm H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("in. H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("in. Hg std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("mm H2O std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)
                    UnitType = UnitFamily(12).GetCustomIndex("mm Hg std.")
                    If UnitType > 0 Then EnableUnits(12, UnitType, True)

            End Select
        Next

    End Sub

''' <summary>
''' Reports that ConversionRoutineName was given units it does not recognise. The shared BatchMode
''' flag decides whether the report goes to the user or into the batch error list. It returns
''' nothing, so the caller goes on processing whichever path is taken.
''' </summary>
Private Sub ShowUnitsConversionErrorMessage(ByVal ConversionRoutineName As String, ByVal Units As String)
        'This sub formats and displays a report, if units are passed that are unknown.
        'This routine displays the message to the user, if we are not running in Batch Mode.
        'Otherwise, it places the message into the batch file.

        Dim ErrMsg As String

        ' In interactive mode, one form instance is kept in the module-level
        ' UnitsConversionMessageForm and reused for every later error.
        If Not BatchMode Then 'Normal mode
            ' The form is built on the first error only, and the constructor takes the routine
            ' name and units directly.
            If UnitsConversionMessageForm Is Nothing Then
                UnitsConversionMessageForm = New General_RadioButtons_Form(ConversionRoutineName, Units)
            Else
                ' On later errors, the existing form is loaded with the new routine name and
                ' units, not rebuilt. This keeps any choice the user made, such as
                ' RememberChecked, from earlier errors.
                UnitsConversionMessageForm.ResetFormForUnitsConversionError(ConversionRoutineName, Units)
            End If
            ' The dialog is modal and shown only while RememberChecked is False. After the user
            ' ticks it, later errors update the form but show nothing, for as long as the same
            ' form instance is in use.
            If UnitsConversionMessageForm.RememberChecked = False Then UnitsConversionMessageForm.ShowDialog()

        Else 'Batch Mode

            ' The batch text names the routine and lists the units as given. For example, routine
            ' "Flow" with units "xyz" gives a message ending in "Unknown units are: xyz".
            ErrMsg = "An incorrect set of units was passed to the " & ConversionRoutineName & " conversion routine. " &
                     "Subsequent processing may be in error. Unknown units are: " & Units

            ' The text is indented with "  - " and placed in the shared BatchErrorArrayString
            ' before being added. That shared field still holds the last message after this call.
            BatchErrorArrayString = "  - " & ErrMsg
            AddStringToBatchErrorArray(BatchErrorArrayString)

        End If

    End Sub
''' <summary>
''' Returns the index in UnitFamily of the first family whose FamilyName equals name, or -1 when
''' none matches. Option Compare Text makes the match ignore case, so "Length" and "length" find the
''' same family.
''' </summary>
Public Function GetUnitFamilyIndexFromName(ByVal name As String) As Integer

        Dim iFamily As Integer

        ' The loop runs from 0 up to and including NUM_UNITS, so it checks NUM_UNITS + 1 families
        ' in index order.
        For iFamily = 0 To NUM_UNITS
            ' Names are compared as text, not as bytes. If two families share a name, the lower
            ' index wins, because the loop returns on the first match.
            If UnitFamily(iFamily).FamilyName = name Then
                Return iFamily
            End If
        Next

        ' -1 means not found, because every valid family index is 0 or more. Callers must check
        ' for it before indexing UnitFamily.
        Return -1
    End Function

End Module
