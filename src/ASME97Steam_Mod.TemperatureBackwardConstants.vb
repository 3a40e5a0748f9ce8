' Fills module-level arrays with the constants of one backward temperature equation, chosen by
' nested Select Case blocks on region, property code and subregion.
' SetTemperatureBackwardEquationConstantValues sets NumBackwardEqConstantValues and refills
' CapI_bw (or CapIreal_bw for one table), CapJ_bw and SmallN_bw, where index k of each array
' belongs to the same term. The arrays are shared module state, so each call replaces the table
' loaded before it and only one table is held at a time. The values stay in those arrays for
' whatever module code runs after the call. A combination with no case leaves the count and all
' arrays as they were.
Partial Module ASME97Steam_Mod

    ''' <summary>
    ''' Sets the shared count and rebuilds the shared arrays for one combination, returning nothing.
    ''' The three ByRef parameters are only read, never assigned, so the caller's variables come
    ''' back unchanged. SubRegion defaults to 0, which matches no subregion case, so callers for
    ''' regions 2 and 3 must pass it, while region 1 never reads it. A combination with no matching
    ''' case changes nothing, so NumBackwardEqConstantValues and the arrays keep whatever the
    ''' previous call loaded.
    ''' </summary>
    Private Sub SetTemperatureBackwardEquationConstantValues(ByRef CurrentRegion As Integer, ByRef Property_Renamed As Integer, Optional ByRef SubRegion As Integer = 0)

        'Dimension the arrays to the number of constants.
        'For each value of currentregion, property, (and subregion if applicable), set the constant array values
        If EXE_Mode Then
            ' When EXE_Mode is true, a runtime error in any statement below is skipped and
            ' execution carries on with the next statement. The call then returns normally even if
            ' a table ends up only partly written. When EXE_Mode is false, no handler is set here
            ' and such an error passes to the caller.
            On Error Resume Next
        End If

        ' The outer switch picks the region, and only 1, 2 and 3 have cases, so any other value
        ' falls through with no effect. There are twelve tables in all: two for region 1, six for
        ' region 2 and four for region 3.
        Select Case CurrentRegion

            ' Region 1 holds one table per property code and has no subregion level, so any
            ' SubRegion passed with region 1 is ignored.
            Case 1

                ' Only property codes 3 and 6 have tables in region 1. Any other code leaves the
                ' count and the arrays untouched.
                Select Case Property_Renamed

                    ' This is the twenty-term table for property 3. CapI_bw holds six 0s, seven
                    ' 1s, two 2s, two 3s and one each of 4, 5 and 6, which adds up to
                    ' 6+7+2+2+1+1+1 = 20 and matches the count set below.
                    Case 3
                        ' The count must equal the highest index filled below. Every table in this
                        ' method keeps the count and its last filled index the same, here 20.
                        NumBackwardEqConstantValues = 20
                        ' ReDim without Preserve discards the previous table, and ReDim
                        ' CapI_bw(20) makes slots 0 to 20, which is 21 elements. Slots 1 to 20 are
                        ' filled below and slot 0 keeps its default of zero, so the arrays are
                        ' used as 1-based.
                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        ' CapI_bw(k), CapJ_bw(k) and SmallN_bw(k) together describe term k. Rows
                        ' run in ascending CapI_bw and, for equal CapI_bw, in strictly ascending
                        ' CapJ_bw, so no (CapI_bw, CapJ_bw) pair appears twice. Every table in
                        ' this method keeps that order, so an added or corrected row belongs at
                        ' the position its pair sorts to.
                        CapI_bw(1) = 0
                        CapI_bw(2) = 0
                        CapI_bw(3) = 0
                        CapI_bw(4) = 0
                        CapI_bw(5) = 0
                        CapI_bw(6) = 0
                        CapI_bw(7) = 1
                        CapI_bw(8) = 1
                        CapI_bw(9) = 1
                        CapI_bw(10) = 1
                        CapI_bw(11) = 1
                        CapI_bw(12) = 1
                        CapI_bw(13) = 1
                        CapI_bw(14) = 2
                        CapI_bw(15) = 2
                        CapI_bw(16) = 3
                        CapI_bw(17) = 3
                        CapI_bw(18) = 4
                        CapI_bw(19) = 5
                        CapI_bw(20) = 6

                        ' Within each CapI_bw group the CapJ_bw values climb. For example, the six
                        ' rows with CapI_bw 0 run 0, 1, 2, 6, 22, 32, and the top value 32 ends
                        ' every group.
                        CapJ_bw(1) = 0
                        CapJ_bw(2) = 1
                        CapJ_bw(3) = 2
                        CapJ_bw(4) = 6
                        CapJ_bw(5) = 22
                        CapJ_bw(6) = 32
                        CapJ_bw(7) = 0
                        CapJ_bw(8) = 1
                        CapJ_bw(9) = 2
                        CapJ_bw(10) = 3
                        CapJ_bw(11) = 4
                        CapJ_bw(12) = 10
                        CapJ_bw(13) = 32
                        CapJ_bw(14) = 10
                        CapJ_bw(15) = 32
                        CapJ_bw(16) = 10
                        CapJ_bw(17) = 32
                        CapJ_bw(18) = 32
                        CapJ_bw(19) = 32
                        CapJ_bw(20) = 32

                        ' SmallN_bw is written in a mix of plain decimal and E notation, and both
                        ' are ordinary numeric literals, so E-06 at index 6 means times ten to the
                        ' minus six. Sizes here run from about 404 at index 2 down to about
                        ' 1.5E-17 at index 20.
                        SmallN_bw(1) = -238.72489924521
                        SmallN_bw(2) = 404.21188637945
                        SmallN_bw(3) = 113.49746881718
                        SmallN_bw(4) = -5.8457616048039
                        SmallN_bw(5) = -0.0001528548241314
                        SmallN_bw(6) = -1.0866707695377E-06
                        SmallN_bw(7) = -13.391744872602
                        SmallN_bw(8) = 43.211039183559
                        SmallN_bw(9) = -54.010067170506
                        SmallN_bw(10) = 30.535892203916
                        SmallN_bw(11) = -6.5964749423638
                        SmallN_bw(12) = 0.0093965400878363
                        SmallN_bw(13) = 1.157364750534E-07
                        SmallN_bw(14) = -0.000025858641282073
                        SmallN_bw(15) = -4.0644363084799E-09
                        SmallN_bw(16) = 0.000000066456186191635
                        SmallN_bw(17) = 0.000000000080670734103027
                        SmallN_bw(18) = -0.00000000000093477771213947
                        SmallN_bw(19) = 0.0000000000000058265442020601
                        SmallN_bw(20) = -1.5020185953503E-17


                    ' This is the twenty-term table for property 6. Its count equals that of
                    ' property 3, but the rows differ: CapI_bw stops at 4, with six 0s, six 1s,
                    ' five 2s, two 3s and one 4.
                    Case 6

                        ' The arrays still hold the property 3 table if that was the last one
                        ' loaded. The ReDim lines below replace them with fresh arrays before the
                        ' new rows go in, so no old value can survive in an index this table
                        ' skips.
                        NumBackwardEqConstantValues = 20
                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        ' Rows follow the same sorted order, by CapI_bw and then CapJ_bw. The
                        ' highest CapI_bw, 4, appears only at index 20.
                        CapI_bw(1) = 0
                        CapI_bw(2) = 0
                        CapI_bw(3) = 0
                        CapI_bw(4) = 0
                        CapI_bw(5) = 0
                        CapI_bw(6) = 0
                        CapI_bw(7) = 1
                        CapI_bw(8) = 1
                        CapI_bw(9) = 1
                        CapI_bw(10) = 1
                        CapI_bw(11) = 1
                        CapI_bw(12) = 1
                        CapI_bw(13) = 2
                        CapI_bw(14) = 2
                        CapI_bw(15) = 2
                        CapI_bw(16) = 2
                        CapI_bw(17) = 2
                        CapI_bw(18) = 3
                        CapI_bw(19) = 3
                        CapI_bw(20) = 4

                        ' The CapJ_bw groups run 0,1,2,3,11,31, then 0,1,2,3,12,31, then
                        ' 0,1,2,9,31, then 10,32, and finally 32, each rising inside its group.
                        CapJ_bw(1) = 0
                        CapJ_bw(2) = 1
                        CapJ_bw(3) = 2
                        CapJ_bw(4) = 3
                        CapJ_bw(5) = 11
                        CapJ_bw(6) = 31
                        CapJ_bw(7) = 0
                        CapJ_bw(8) = 1
                        CapJ_bw(9) = 2
                        CapJ_bw(10) = 3
                        CapJ_bw(11) = 12
                        CapJ_bw(12) = 31
                        CapJ_bw(13) = 0
                        CapJ_bw(14) = 1
                        CapJ_bw(15) = 2
                        CapJ_bw(16) = 9
                        CapJ_bw(17) = 31
                        CapJ_bw(18) = 10
                        CapJ_bw(19) = 32
                        CapJ_bw(20) = 32

                        ' Some coefficients here are extremely small, down to about 3.1E-31 at
                        ' index 20, while index 1 is about 175. A mistyped exponent raises no
                        ' error here and simply stores a number many orders of magnitude off.
                        SmallN_bw(1) = 174.78268058307
                        SmallN_bw(2) = 34.806930892873
                        SmallN_bw(3) = 6.5292584978455
                        SmallN_bw(4) = 0.33039981775489
                        SmallN_bw(5) = -1.9281382923196E-07
                        SmallN_bw(6) = -2.4909197244573E-23
                        SmallN_bw(7) = -0.26107636489332
                        SmallN_bw(8) = 0.22592965981586
                        SmallN_bw(9) = -0.064256463395226
                        SmallN_bw(10) = 0.0078876289270526
                        SmallN_bw(11) = 3.5672110607366E-10
                        SmallN_bw(12) = 1.7332496994895E-24
                        SmallN_bw(13) = 0.00056608900654837
                        SmallN_bw(14) = -0.00032635483139717
                        SmallN_bw(15) = 0.000044778286690632
                        SmallN_bw(16) = -5.1322156908507E-10
                        SmallN_bw(17) = -4.2522657042207E-26
                        SmallN_bw(18) = 2.6400441360689E-13
                        SmallN_bw(19) = 7.8124600459723E-29
                        SmallN_bw(20) = -3.0732199903668E-31

                End Select


            ' Region 2 splits each property code into subregions 1, 2 and 3, and each subregion
            ' has its own table with its own length.
            Case 2
                ' Property codes 3 and 6 are the only ones handled for region 2. Any other code
                ' leaves the shared state unchanged.
                Select Case Property_Renamed

                    ' Property 3 in region 2 has 34, 38 or 23 terms depending on SubRegion. A
                    ' SubRegion outside 1 to 3, including the default 0, loads nothing.
                    Case 3
                        '==========================THESE VALUES ARE FOR REGION 2, SPECIFIC ENTAHLPY, SUBREGION 1
                        Select Case SubRegion
                            ' The subregion 1 table has 34 rows, with CapI_bw from 0 to 7 and
                            ' CapJ_bw from 0 to 44.
                            Case 1
                                ' 34 = 6+9+8+2+3+3+2+1, the number of rows with CapI_bw equal to
                                ' 0, 1, 2, 3, 4, 5, 6 and 7 in turn.
                                NumBackwardEqConstantValues = 34
                                ' All three arrays are resized to the same bound, which keeps term
                                ' k aligned across them. Because ReDim builds new arrays, rows
                                ' past index 34 from a longer earlier table, such as the 38-row or
                                ' 46-row ones, do not survive.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' Here CapI_bw climbs by whole steps from 0 to 7 with no value
                                ' skipped.
                                CapI_bw(1) = 0
                                CapI_bw(2) = 0
                                CapI_bw(3) = 0
                                CapI_bw(4) = 0
                                CapI_bw(5) = 0
                                CapI_bw(6) = 0
                                CapI_bw(7) = 1
                                CapI_bw(8) = 1
                                CapI_bw(9) = 1
                                CapI_bw(10) = 1
                                CapI_bw(11) = 1
                                CapI_bw(12) = 1
                                CapI_bw(13) = 1
                                CapI_bw(14) = 1
                                CapI_bw(15) = 1
                                CapI_bw(16) = 2
                                CapI_bw(17) = 2
                                CapI_bw(18) = 2
                                CapI_bw(19) = 2
                                CapI_bw(20) = 2
                                CapI_bw(21) = 2
                                CapI_bw(22) = 2
                                CapI_bw(23) = 2
                                CapI_bw(24) = 3
                                CapI_bw(25) = 3
                                CapI_bw(26) = 4
                                CapI_bw(27) = 4
                                CapI_bw(28) = 4
                                CapI_bw(29) = 5
                                CapI_bw(30) = 5
                                CapI_bw(31) = 5
                                CapI_bw(32) = 6
                                CapI_bw(33) = 6
                                CapI_bw(34) = 7

                                ' CapJ_bw reaches 44 in five rows, one each in the CapI_bw groups
                                ' 1, 2, 3, 4 and 6.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 2
                                CapJ_bw(4) = 3
                                CapJ_bw(5) = 7
                                CapJ_bw(6) = 20
                                CapJ_bw(7) = 0
                                CapJ_bw(8) = 1
                                CapJ_bw(9) = 2
                                CapJ_bw(10) = 3
                                CapJ_bw(11) = 7
                                CapJ_bw(12) = 9
                                CapJ_bw(13) = 11
                                CapJ_bw(14) = 18
                                CapJ_bw(15) = 44
                                CapJ_bw(16) = 0
                                CapJ_bw(17) = 2
                                CapJ_bw(18) = 7
                                CapJ_bw(19) = 36
                                CapJ_bw(20) = 38
                                CapJ_bw(21) = 40
                                CapJ_bw(22) = 42
                                CapJ_bw(23) = 44
                                CapJ_bw(24) = 24
                                CapJ_bw(25) = 44
                                CapJ_bw(26) = 12
                                CapJ_bw(27) = 32
                                CapJ_bw(28) = 44
                                CapJ_bw(29) = 32
                                CapJ_bw(30) = 36
                                CapJ_bw(31) = 42
                                CapJ_bw(32) = 34
                                CapJ_bw(33) = 44
                                CapJ_bw(34) = 28

                                ' The coefficients span a wide range with mixed signs, from about
                                ' 0.0062 in size at index 16 up to about 3.6E9 at index 22.
                                ' Indexes 19 to 23 all exceed 1E8 in size.
                                SmallN_bw(1) = 1089.8952318288
                                SmallN_bw(2) = 849.51654495535
                                SmallN_bw(3) = -107.81748091826
                                SmallN_bw(4) = 33.153654801263
                                SmallN_bw(5) = -7.4232016790248
                                SmallN_bw(6) = 11.765048724356
                                SmallN_bw(7) = 1.844574935579
                                SmallN_bw(8) = -4.1792700549624
                                SmallN_bw(9) = 6.2478196935812
                                SmallN_bw(10) = -17.344563108114
                                SmallN_bw(11) = -200.58176862096
                                SmallN_bw(12) = 271.96065473796
                                SmallN_bw(13) = -455.11318285818
                                SmallN_bw(14) = 3091.9688604755
                                SmallN_bw(15) = 252266.40357872
                                SmallN_bw(16) = -0.0061707422868339
                                SmallN_bw(17) = -0.31078046629583
                                SmallN_bw(18) = 11.670873077107
                                SmallN_bw(19) = 128127984.04046
                                SmallN_bw(20) = -985549096.23276
                                SmallN_bw(21) = 2822454697.3002
                                SmallN_bw(22) = -3594897141.0703
                                SmallN_bw(23) = 1722734991.3197
                                SmallN_bw(24) = -13551.334240775
                                SmallN_bw(25) = 12848734.66465
                                SmallN_bw(26) = 1.3865724283226
                                SmallN_bw(27) = 235988.32556514
                                SmallN_bw(28) = -13105236.545054
                                SmallN_bw(29) = 7399.9835474766
                                SmallN_bw(30) = -551966.9703006
                                SmallN_bw(31) = 3715408.5996233
                                SmallN_bw(32) = 19127.72923966
                                SmallN_bw(33) = -415351.64835634
                                SmallN_bw(34) = -62.459855192507

                            ' The subregion 2 table has 38 rows, the longest table under property
                            ' 3.
                            Case 2
                                ' 38 = 8+8+4+4+6+3+1+2+2 for CapI_bw values 0, 1, 2, 3, 4, 5, 6, 7
                                ' and 9. No row has CapI_bw 8.
                                NumBackwardEqConstantValues = 38
                                ' The arrays are resized to 38, so every index from 1 to 38 is
                                ' written below and slot 0 stays zero.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' Unlike subregion 1, CapI_bw skips 8, jumping from 7 at indexes
                                ' 35 and 36 to 9 at indexes 37 and 38.
                                CapI_bw(1) = 0
                                CapI_bw(2) = 0
                                CapI_bw(3) = 0
                                CapI_bw(4) = 0
                                CapI_bw(5) = 0
                                CapI_bw(6) = 0
                                CapI_bw(7) = 0
                                CapI_bw(8) = 0
                                CapI_bw(9) = 1
                                CapI_bw(10) = 1
                                CapI_bw(11) = 1
                                CapI_bw(12) = 1
                                CapI_bw(13) = 1
                                CapI_bw(14) = 1
                                CapI_bw(15) = 1
                                CapI_bw(16) = 1
                                CapI_bw(17) = 2
                                CapI_bw(18) = 2
                                CapI_bw(19) = 2
                                CapI_bw(20) = 2
                                CapI_bw(21) = 3
                                CapI_bw(22) = 3
                                CapI_bw(23) = 3
                                CapI_bw(24) = 3
                                CapI_bw(25) = 4
                                CapI_bw(26) = 4
                                CapI_bw(27) = 4
                                CapI_bw(28) = 4
                                CapI_bw(29) = 4
                                CapI_bw(30) = 4
                                CapI_bw(31) = 5
                                CapI_bw(32) = 5
                                CapI_bw(33) = 5
                                CapI_bw(34) = 6
                                CapI_bw(35) = 7
                                CapI_bw(36) = 7
                                CapI_bw(37) = 9
                                CapI_bw(38) = 9

                                ' Every CapJ_bw value here comes from the set 0, 1, 2, 6, 8, 12,
                                ' 18, 24, 28, 40, ascending inside each CapI_bw group.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 2
                                CapJ_bw(4) = 12
                                CapJ_bw(5) = 18
                                CapJ_bw(6) = 24
                                CapJ_bw(7) = 28
                                CapJ_bw(8) = 40
                                CapJ_bw(9) = 0
                                CapJ_bw(10) = 2
                                CapJ_bw(11) = 6
                                CapJ_bw(12) = 12
                                CapJ_bw(13) = 18
                                CapJ_bw(14) = 24
                                CapJ_bw(15) = 28
                                CapJ_bw(16) = 40
                                CapJ_bw(17) = 2
                                CapJ_bw(18) = 8
                                CapJ_bw(19) = 18
                                CapJ_bw(20) = 40
                                CapJ_bw(21) = 1
                                CapJ_bw(22) = 2
                                CapJ_bw(23) = 12
                                CapJ_bw(24) = 24
                                CapJ_bw(25) = 2
                                CapJ_bw(26) = 12
                                CapJ_bw(27) = 18
                                CapJ_bw(28) = 24
                                CapJ_bw(29) = 28
                                CapJ_bw(30) = 40
                                CapJ_bw(31) = 18
                                CapJ_bw(32) = 24
                                CapJ_bw(33) = 40
                                CapJ_bw(34) = 28
                                CapJ_bw(35) = 2
                                CapJ_bw(36) = 28
                                CapJ_bw(37) = 1
                                CapJ_bw(38) = 40

                                ' Coefficients fall from about 1490 at index 1 to about 1.8E-18 in
                                ' size at index 37. Most rows from index 20 on are below 0.01 in
                                ' size.
                                SmallN_bw(1) = 1489.5041079516
                                SmallN_bw(2) = 743.07798314034
                                SmallN_bw(3) = -97.708318797837
                                SmallN_bw(4) = 2.4742464705674
                                SmallN_bw(5) = -0.63281320016026
                                SmallN_bw(6) = 1.1385952129658
                                SmallN_bw(7) = -0.47811863648625
                                SmallN_bw(8) = 0.0085208123431544
                                SmallN_bw(9) = 0.93747147377932
                                SmallN_bw(10) = 3.3593118604916
                                SmallN_bw(11) = 3.3809355601454
                                SmallN_bw(12) = 0.16844539671904
                                SmallN_bw(13) = 0.73875745236695
                                SmallN_bw(14) = -0.47128737436186
                                SmallN_bw(15) = 0.15020273139707
                                SmallN_bw(16) = -0.002176411421975
                                SmallN_bw(17) = -0.021810755324761
                                SmallN_bw(18) = -0.10829784403677
                                SmallN_bw(19) = -0.046333324635812
                                SmallN_bw(20) = 0.000071280351959551
                                SmallN_bw(21) = 0.00011032831789999
                                SmallN_bw(22) = 0.00018955248387902
                                SmallN_bw(23) = 0.0030891541160537
                                SmallN_bw(24) = 0.0013555504554949
                                SmallN_bw(25) = 0.00000028640237477456
                                SmallN_bw(26) = -0.000010779857357512
                                SmallN_bw(27) = -0.000076462712454814
                                SmallN_bw(28) = 0.000014052392818316
                                SmallN_bw(29) = -0.000031083814331434
                                SmallN_bw(30) = -1.0302738212103E-06
                                SmallN_bw(31) = 0.0000002821728163504
                                SmallN_bw(32) = 0.0000012704902271945
                                SmallN_bw(33) = 0.000000073803353468292
                                SmallN_bw(34) = -0.000000011030139238909
                                SmallN_bw(35) = -0.000000000000081456365207833
                                SmallN_bw(36) = -0.000000000025180545682962
                                SmallN_bw(37) = -0.0000000000000000017565233969407
                                SmallN_bw(38) = 0.0000000000000086934156344163

                            ' The subregion 3 table has 23 rows and is the only region 2 property
                            ' 3 table whose CapI_bw goes negative, running from -7 up to 6.
                            Case 3
                                ' 23 = 2+2+2+2+2+2+2+1+8, counting rows for CapI_bw -7, -6, -5,
                                ' -2, -1, 0, 1, 2 and 6. The values -4, -3 and 3 to 5 do not
                                ' occur.
                                NumBackwardEqConstantValues = 23
                                ' The arrays are resized down to 23. Rows from a longer table
                                ' loaded earlier are gone afterwards, so reading past index 23 is
                                ' out of range.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' Eight rows with CapI_bw 6 close the table, and their CapJ_bw
                                ' rises 0, 1, 4, 10, 12, 16, 20, 22.
                                CapI_bw(1) = -7
                                CapI_bw(2) = -7
                                CapI_bw(3) = -6
                                CapI_bw(4) = -6
                                CapI_bw(5) = -5
                                CapI_bw(6) = -5
                                CapI_bw(7) = -2
                                CapI_bw(8) = -2
                                CapI_bw(9) = -1
                                CapI_bw(10) = -1
                                CapI_bw(11) = 0
                                CapI_bw(12) = 0
                                CapI_bw(13) = 1
                                CapI_bw(14) = 1
                                CapI_bw(15) = 2
                                CapI_bw(16) = 6
                                CapI_bw(17) = 6
                                CapI_bw(18) = 6
                                CapI_bw(19) = 6
                                CapI_bw(20) = 6
                                CapI_bw(21) = 6
                                CapI_bw(22) = 6
                                CapI_bw(23) = 6

                                ' Every CapJ_bw here is between 0 and 22, even in the rows where
                                ' CapI_bw is negative.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 4
                                CapJ_bw(3) = 0
                                CapJ_bw(4) = 2
                                CapJ_bw(5) = 0
                                CapJ_bw(6) = 2
                                CapJ_bw(7) = 0
                                CapJ_bw(8) = 1
                                CapJ_bw(9) = 0
                                CapJ_bw(10) = 2
                                CapJ_bw(11) = 0
                                CapJ_bw(12) = 1
                                CapJ_bw(13) = 4
                                CapJ_bw(14) = 8
                                CapJ_bw(15) = 4
                                CapJ_bw(16) = 0
                                CapJ_bw(17) = 1
                                CapJ_bw(18) = 4
                                CapJ_bw(19) = 10
                                CapJ_bw(20) = 12
                                CapJ_bw(21) = 16
                                CapJ_bw(22) = 20
                                CapJ_bw(23) = 22

                                ' The first six coefficients lie between about 1E10 and 7.3E12 in
                                ' size, while index 16 is about 1.5E-13, so this table spans more
                                ' than 25 orders of magnitude.
                                SmallN_bw(1) = -3236839855524.2
                                SmallN_bw(2) = 7326335090218.1
                                SmallN_bw(3) = 358250899454.47
                                SmallN_bw(4) = -583401318515.9
                                SmallN_bw(5) = -10783068217.47
                                SmallN_bw(6) = 20825544563.171
                                SmallN_bw(7) = 610747.83564516
                                SmallN_bw(8) = 859777.2253558
                                SmallN_bw(9) = -25745.72360417
                                SmallN_bw(10) = 31081.088422714
                                SmallN_bw(11) = 1208.2315865936
                                SmallN_bw(12) = 482.19755109255
                                SmallN_bw(13) = 3.7966001272486
                                SmallN_bw(14) = -10.842984880077
                                SmallN_bw(15) = -0.04536417267666
                                SmallN_bw(16) = 1.4559115658698E-13
                                SmallN_bw(17) = 0.000000000001126159740723
                                SmallN_bw(18) = -0.000000000017804982240686
                                SmallN_bw(19) = 1.2324579690832E-07
                                SmallN_bw(20) = -1.1606921130984E-06
                                SmallN_bw(21) = 0.000027846367088554
                                SmallN_bw(22) = -0.00059270038474176
                                SmallN_bw(23) = 0.0012918582991878

                        End Select


                    ' Property 6 in region 2 also has subregions 1, 2 and 3, with 46, 44 and 30
                    ' rows.
                    Case 6

                        ' Any SubRegion other than 1, 2 or 3, including the default 0, matches
                        ' nothing and leaves the shared state as it was.
                        Select Case SubRegion
                            ' Subregion 1 is the only table whose first exponent column holds
                            ' fractions, so it goes into CapIreal_bw instead of CapI_bw.
                            Case 1
                                ' With 46 rows, this is the longest table in this method.
                                NumBackwardEqConstantValues = 46
                                ' CapI_bw is not resized or written in this case, so it still
                                ' holds whichever table was loaded before, and its length need not
                                ' match the count of 46. For this combination the first column of
                                ' each term is in CapIreal_bw and must be read from there.
                                ReDim CapIreal_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' CapIreal_bw steps in quarters from -1.5 to 1.5 with no 0 row.
                                ' There are 6, 3, 6, 2, 4 and 4 rows for -1.5 up to -0.25, then 4,
                                ' 7, 4, 2, 2 and 2 rows for 0.25 up to 1.5, giving 25 + 21 = 46.
                                CapIreal_bw(1) = -1.5
                                CapIreal_bw(2) = -1.5
                                CapIreal_bw(3) = -1.5
                                CapIreal_bw(4) = -1.5
                                CapIreal_bw(5) = -1.5
                                CapIreal_bw(6) = -1.5
                                CapIreal_bw(7) = -1.25
                                CapIreal_bw(8) = -1.25
                                CapIreal_bw(9) = -1.25
                                CapIreal_bw(10) = -1
                                CapIreal_bw(11) = -1
                                CapIreal_bw(12) = -1
                                CapIreal_bw(13) = -1
                                CapIreal_bw(14) = -1
                                CapIreal_bw(15) = -1
                                CapIreal_bw(16) = -0.75
                                CapIreal_bw(17) = -0.75
                                CapIreal_bw(18) = -0.5
                                CapIreal_bw(19) = -0.5
                                CapIreal_bw(20) = -0.5
                                CapIreal_bw(21) = -0.5
                                CapIreal_bw(22) = -0.25
                                CapIreal_bw(23) = -0.25
                                CapIreal_bw(24) = -0.25
                                CapIreal_bw(25) = -0.25
                                CapIreal_bw(26) = 0.25
                                CapIreal_bw(27) = 0.25
                                CapIreal_bw(28) = 0.25
                                CapIreal_bw(29) = 0.25
                                CapIreal_bw(30) = 0.5
                                CapIreal_bw(31) = 0.5
                                CapIreal_bw(32) = 0.5
                                CapIreal_bw(33) = 0.5
                                CapIreal_bw(34) = 0.5
                                CapIreal_bw(35) = 0.5
                                CapIreal_bw(36) = 0.5
                                CapIreal_bw(37) = 0.75
                                CapIreal_bw(38) = 0.75
                                CapIreal_bw(39) = 0.75
                                CapIreal_bw(40) = 0.75
                                CapIreal_bw(41) = 1
                                CapIreal_bw(42) = 1
                                CapIreal_bw(43) = 1.25
                                CapIreal_bw(44) = 1.25
                                CapIreal_bw(45) = 1.5
                                CapIreal_bw(46) = 1.5


                                ' The negative CapIreal_bw rows, indexes 1 to 25, all take
                                ' negative CapJ_bw between -27 and -6. The positive rows, indexes
                                ' 26 to 46, all take CapJ_bw between 0 and 18.
                                CapJ_bw(1) = -24
                                CapJ_bw(2) = -23
                                CapJ_bw(3) = -19
                                CapJ_bw(4) = -13
                                CapJ_bw(5) = -11
                                CapJ_bw(6) = -10
                                CapJ_bw(7) = -19
                                CapJ_bw(8) = -15
                                CapJ_bw(9) = -6
                                CapJ_bw(10) = -26
                                CapJ_bw(11) = -21
                                CapJ_bw(12) = -17
                                CapJ_bw(13) = -16
                                CapJ_bw(14) = -9
                                CapJ_bw(15) = -8
                                CapJ_bw(16) = -15
                                CapJ_bw(17) = -14
                                CapJ_bw(18) = -26
                                CapJ_bw(19) = -13
                                CapJ_bw(20) = -9
                                CapJ_bw(21) = -7
                                CapJ_bw(22) = -27
                                CapJ_bw(23) = -25
                                CapJ_bw(24) = -11
                                CapJ_bw(25) = -6
                                CapJ_bw(26) = 1
                                CapJ_bw(27) = 4
                                CapJ_bw(28) = 8
                                CapJ_bw(29) = 11
                                CapJ_bw(30) = 0
                                CapJ_bw(31) = 1
                                CapJ_bw(32) = 5
                                CapJ_bw(33) = 6
                                CapJ_bw(34) = 10
                                CapJ_bw(35) = 14
                                CapJ_bw(36) = 16
                                CapJ_bw(37) = 0
                                CapJ_bw(38) = 4
                                CapJ_bw(39) = 9
                                CapJ_bw(40) = 17
                                CapJ_bw(41) = 7
                                CapJ_bw(42) = 18
                                CapJ_bw(43) = 3
                                CapJ_bw(44) = 15
                                CapJ_bw(45) = 5
                                CapJ_bw(46) = 18


                                ' Sizes range from about 515000 at index 2 down to about 2.1E-7 at
                                ' index 40, with the largest values concentrated in the rows with
                                ' negative CapIreal_bw.
                                SmallN_bw(1) = -392359.83861984
                                SmallN_bw(2) = 515265.7382727
                                SmallN_bw(3) = 40482.443161048
                                SmallN_bw(4) = -321.93790923902
                                SmallN_bw(5) = 96.961424218694
                                SmallN_bw(6) = -22.867846371773
                                SmallN_bw(7) = -449429.14124357
                                SmallN_bw(8) = -5011.8336020166
                                SmallN_bw(9) = 0.35684463560015
                                SmallN_bw(10) = 44235.33584819
                                SmallN_bw(11) = -13673.388811708
                                SmallN_bw(12) = 421632.60207864
                                SmallN_bw(13) = 22516.925837475
                                SmallN_bw(14) = 474.42144865646
                                SmallN_bw(15) = -149.31130797647
                                SmallN_bw(16) = -197811.26320452
                                SmallN_bw(17) = -23554.39947076
                                SmallN_bw(18) = -19070.616302076
                                SmallN_bw(19) = 55375.669883164
                                SmallN_bw(20) = 3829.3691437363
                                SmallN_bw(21) = -603.91860580567
                                SmallN_bw(22) = 1936.3102620331
                                SmallN_bw(23) = 4266.064369861
                                SmallN_bw(24) = -5978.0638872718
                                SmallN_bw(25) = -704.01463926862
                                SmallN_bw(26) = 338.36784107553
                                SmallN_bw(27) = 20.862786635187
                                SmallN_bw(28) = 0.033834172656196
                                SmallN_bw(29) = -0.000043124428414893
                                SmallN_bw(30) = 166.53791356412
                                SmallN_bw(31) = -139.86292055898
                                SmallN_bw(32) = -0.78849547999872
                                SmallN_bw(33) = 0.072132411753872
                                SmallN_bw(34) = -0.0059754839398283
                                SmallN_bw(35) = -0.000012141358953904
                                SmallN_bw(36) = 0.00000023227096733871
                                SmallN_bw(37) = -10.538463566194
                                SmallN_bw(38) = 2.0718925496502
                                SmallN_bw(39) = -0.072193155260427
                                SmallN_bw(40) = 0.0000002074988708112
                                SmallN_bw(41) = -0.018340657911379
                                SmallN_bw(42) = 0.00000029036272348696
                                SmallN_bw(43) = 0.21037527893619
                                SmallN_bw(44) = 0.00025681239729999
                                SmallN_bw(45) = -0.012799002933781
                                SmallN_bw(46) = -0.0000082198102652018

                            ' The subregion 2 table has 44 rows, with CapI_bw from -6 to 5 and no
                            ' value skipped.
                            Case 2
                                ' 44 = 2+2+3+4+4+5+7+6+3+3+2+3 for CapI_bw -6 through 5.
                                NumBackwardEqConstantValues = 44
                                ' These are the usual resizes of CapI_bw, CapJ_bw and SmallN_bw.
                                ' After this case CapIreal_bw still holds the 46-row table if that
                                ' was loaded before, since only the subregion 1 case touches it.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' CapI_bw rises one step at a time from -6 to 5. The biggest group
                                ' is CapI_bw 0, with seven rows at indexes 21 to 27.
                                CapI_bw(1) = -6
                                CapI_bw(2) = -6
                                CapI_bw(3) = -5
                                CapI_bw(4) = -5
                                CapI_bw(5) = -4
                                CapI_bw(6) = -4
                                CapI_bw(7) = -4
                                CapI_bw(8) = -3
                                CapI_bw(9) = -3
                                CapI_bw(10) = -3
                                CapI_bw(11) = -3
                                CapI_bw(12) = -2
                                CapI_bw(13) = -2
                                CapI_bw(14) = -2
                                CapI_bw(15) = -2
                                CapI_bw(16) = -1
                                CapI_bw(17) = -1
                                CapI_bw(18) = -1
                                CapI_bw(19) = -1
                                CapI_bw(20) = -1
                                CapI_bw(21) = 0
                                CapI_bw(22) = 0
                                CapI_bw(23) = 0
                                CapI_bw(24) = 0
                                CapI_bw(25) = 0
                                CapI_bw(26) = 0
                                CapI_bw(27) = 0
                                CapI_bw(28) = 1
                                CapI_bw(29) = 1
                                CapI_bw(30) = 1
                                CapI_bw(31) = 1
                                CapI_bw(32) = 1
                                CapI_bw(33) = 1
                                CapI_bw(34) = 2
                                CapI_bw(35) = 2
                                CapI_bw(36) = 2
                                CapI_bw(37) = 3
                                CapI_bw(38) = 3
                                CapI_bw(39) = 3
                                CapI_bw(40) = 4
                                CapI_bw(41) = 4
                                CapI_bw(42) = 5
                                CapI_bw(43) = 5
                                CapI_bw(44) = 5

                                ' CapJ_bw stays between 0 and 12. The groups for CapI_bw -6, -5
                                ' and -4 each end with 11, and the -3 group ends with 11 and 12.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 11
                                CapJ_bw(3) = 0
                                CapJ_bw(4) = 11
                                CapJ_bw(5) = 0
                                CapJ_bw(6) = 1
                                CapJ_bw(7) = 11
                                CapJ_bw(8) = 0
                                CapJ_bw(9) = 1
                                CapJ_bw(10) = 11
                                CapJ_bw(11) = 12
                                CapJ_bw(12) = 0
                                CapJ_bw(13) = 1
                                CapJ_bw(14) = 6
                                CapJ_bw(15) = 10
                                CapJ_bw(16) = 0
                                CapJ_bw(17) = 1
                                CapJ_bw(18) = 5
                                CapJ_bw(19) = 8
                                CapJ_bw(20) = 9
                                CapJ_bw(21) = 0
                                CapJ_bw(22) = 1
                                CapJ_bw(23) = 2
                                CapJ_bw(24) = 4
                                CapJ_bw(25) = 5
                                CapJ_bw(26) = 6
                                CapJ_bw(27) = 9
                                CapJ_bw(28) = 0
                                CapJ_bw(29) = 1
                                CapJ_bw(30) = 2
                                CapJ_bw(31) = 3
                                CapJ_bw(32) = 7
                                CapJ_bw(33) = 8
                                CapJ_bw(34) = 0
                                CapJ_bw(35) = 1
                                CapJ_bw(36) = 5
                                CapJ_bw(37) = 0
                                CapJ_bw(38) = 1
                                CapJ_bw(39) = 3
                                CapJ_bw(40) = 0
                                CapJ_bw(41) = 1
                                CapJ_bw(42) = 0
                                CapJ_bw(43) = 1
                                CapJ_bw(44) = 2

                                ' Index 1 is about 317000 and index 44 about 1.6E-9. In every
                                ' CapI_bw group, the first row, the one with CapJ_bw 0, carries
                                ' the coefficient largest in size.
                                SmallN_bw(1) = 316876.65083497
                                SmallN_bw(2) = 20.864175881858
                                SmallN_bw(3) = -398593.99803599
                                SmallN_bw(4) = -21.816058518877
                                SmallN_bw(5) = 223697.85194242
                                SmallN_bw(6) = -2784.1703445817
                                SmallN_bw(7) = 9.920743607148
                                SmallN_bw(8) = -75197.512299157
                                SmallN_bw(9) = 2970.8605951158
                                SmallN_bw(10) = -3.4406878548526
                                SmallN_bw(11) = 0.38815564249115
                                SmallN_bw(12) = 17511.29508575
                                SmallN_bw(13) = -1423.7112854449
                                SmallN_bw(14) = 1.0943803364167
                                SmallN_bw(15) = 0.89971619308495
                                SmallN_bw(16) = -3375.9740098958
                                SmallN_bw(17) = 471.62885818355
                                SmallN_bw(18) = -1.9188241993679
                                SmallN_bw(19) = 0.41078580492196
                                SmallN_bw(20) = -0.33465378172097
                                SmallN_bw(21) = 1387.0034777505
                                SmallN_bw(22) = -406.63326195838
                                SmallN_bw(23) = 41.72734715961
                                SmallN_bw(24) = 2.1932549434532
                                SmallN_bw(25) = -1.0320050009077
                                SmallN_bw(26) = 0.35882943516703
                                SmallN_bw(27) = 0.0052511453726066
                                SmallN_bw(28) = 12.838916450705
                                SmallN_bw(29) = -2.8642437219381
                                SmallN_bw(30) = 0.56912683664855
                                SmallN_bw(31) = -0.099962954584931
                                SmallN_bw(32) = -0.0032632037778459
                                SmallN_bw(33) = 0.00023320922576723
                                SmallN_bw(34) = -0.1533480985745
                                SmallN_bw(35) = 0.029072288239902
                                SmallN_bw(36) = 0.00037534702741167
                                SmallN_bw(37) = 0.0017296691702711
                                SmallN_bw(38) = -0.00038556050844504
                                SmallN_bw(39) = -0.000035017712292608
                                SmallN_bw(40) = -0.000014566393631492
                                SmallN_bw(41) = 0.0000056420857267269
                                SmallN_bw(42) = 0.000000041286150074605
                                SmallN_bw(43) = -0.000000020684671118824
                                SmallN_bw(44) = 0.0000000016409393674725

                            ' The subregion 3 table has 30 rows, with CapI_bw from -2 to 7 and
                            ' CapJ_bw no higher than 5.
                            Case 3
                                ' 30 = 2+1+4+4+3+3+3+3+2+5 for CapI_bw -2 through 7.
                                NumBackwardEqConstantValues = 30
                                ' Resizing to 30 removes any longer table loaded earlier, so
                                ' indexes above 30 are out of range afterwards.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' CapI_bw again climbs with no value skipped, from -2 at indexes 1
                                ' and 2 to 7 at indexes 26 to 30.
                                CapI_bw(1) = -2
                                CapI_bw(2) = -2
                                CapI_bw(3) = -1
                                CapI_bw(4) = 0
                                CapI_bw(5) = 0
                                CapI_bw(6) = 0
                                CapI_bw(7) = 0
                                CapI_bw(8) = 1
                                CapI_bw(9) = 1
                                CapI_bw(10) = 1
                                CapI_bw(11) = 1
                                CapI_bw(12) = 2
                                CapI_bw(13) = 2
                                CapI_bw(14) = 2
                                CapI_bw(15) = 3
                                CapI_bw(16) = 3
                                CapI_bw(17) = 3
                                CapI_bw(18) = 4
                                CapI_bw(19) = 4
                                CapI_bw(20) = 4
                                CapI_bw(21) = 5
                                CapI_bw(22) = 5
                                CapI_bw(23) = 5
                                CapI_bw(24) = 6
                                CapI_bw(25) = 6
                                CapI_bw(26) = 7
                                CapI_bw(27) = 7
                                CapI_bw(28) = 7
                                CapI_bw(29) = 7
                                CapI_bw(30) = 7

                                ' Every CapI_bw group begins with CapJ_bw 0, and all CapJ_bw
                                ' values lie between 0 and 5.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 0
                                CapJ_bw(4) = 0
                                CapJ_bw(5) = 1
                                CapJ_bw(6) = 2
                                CapJ_bw(7) = 3
                                CapJ_bw(8) = 0
                                CapJ_bw(9) = 1
                                CapJ_bw(10) = 3
                                CapJ_bw(11) = 4
                                CapJ_bw(12) = 0
                                CapJ_bw(13) = 1
                                CapJ_bw(14) = 2
                                CapJ_bw(15) = 0
                                CapJ_bw(16) = 1
                                CapJ_bw(17) = 5
                                CapJ_bw(18) = 0
                                CapJ_bw(19) = 1
                                CapJ_bw(20) = 4
                                CapJ_bw(21) = 0
                                CapJ_bw(22) = 1
                                CapJ_bw(23) = 2
                                CapJ_bw(24) = 0
                                CapJ_bw(25) = 1
                                CapJ_bw(26) = 0
                                CapJ_bw(27) = 1
                                CapJ_bw(28) = 3
                                CapJ_bw(29) = 4
                                CapJ_bw(30) = 5

                                ' Coefficients shrink roughly as CapI_bw grows, from about 2400 at
                                ' index 2 to about 6E-12 at index 26.
                                SmallN_bw(1) = 909.68501005365
                                SmallN_bw(2) = 2404.566708842
                                SmallN_bw(3) = -591.6232638713
                                SmallN_bw(4) = 541.45404128074
                                SmallN_bw(5) = -270.98308411192
                                SmallN_bw(6) = 979.76525097926
                                SmallN_bw(7) = -469.66772959435
                                SmallN_bw(8) = 14.399274604723
                                SmallN_bw(9) = -19.104204230429
                                SmallN_bw(10) = 5.3299167111971
                                SmallN_bw(11) = -21.252975375934
                                SmallN_bw(12) = -0.3114733441376
                                SmallN_bw(13) = 0.60334840894623
                                SmallN_bw(14) = -0.042764839702509
                                SmallN_bw(15) = 0.0058185597255259
                                SmallN_bw(16) = -0.014597008284753
                                SmallN_bw(17) = 0.0056631175631027
                                SmallN_bw(18) = -0.000076155864584577
                                SmallN_bw(19) = 0.00022440342919332
                                SmallN_bw(20) = -0.000012561095013413
                                SmallN_bw(21) = 0.00000063323132660934
                                SmallN_bw(22) = -0.0000020541989675375
                                SmallN_bw(23) = 0.000000036405370390082
                                SmallN_bw(24) = -0.0000000029759897789215
                                SmallN_bw(25) = 0.000000010136618529763
                                SmallN_bw(26) = 0.0000000000059925719692351
                                SmallN_bw(27) = -0.000000000020677870105164
                                SmallN_bw(28) = -0.000000000020874278181886
                                SmallN_bw(29) = 1.0162166825088999E-10
                                SmallN_bw(30) = -0.00000000016429828281347

                        End Select


                End Select

            ' Region 3 numbers its subregions 4 and 5 rather than starting at 1, so passing 1, 2
            ' or 3 with region 3 loads nothing.
            Case 3

                ' Property codes 3 and 6 are handled again. Other codes leave the shared state
                ' unchanged.
                Select Case Property_Renamed

                    ' Property 3 in region 3 has 31 rows for subregion 4 and 33 for subregion 5.
                    ' Any other SubRegion matches no case.
                    Case 3
                        Select Case SubRegion

                            ' The subregion 4 table has 31 rows, with CapI_bw from -12 to 12.
                            Case 4
                                ' 31 = 8+3+4+1+1+3+2+2+1+2+2+1+1 for CapI_bw -12, -10, -8, -5, -3,
                                ' -2, -1, 0, 1, 3, 4, 10 and 12.
                                NumBackwardEqConstantValues = 31
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' Eight rows share CapI_bw -12 at indexes 1 to 8, and their
                                ' CapJ_bw rises 0, 1, 2, 6, 14, 16, 20, 22.
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -12
                                CapI_bw(4) = -12
                                CapI_bw(5) = -12
                                CapI_bw(6) = -12
                                CapI_bw(7) = -12
                                CapI_bw(8) = -12
                                CapI_bw(9) = -10
                                CapI_bw(10) = -10
                                CapI_bw(11) = -10
                                CapI_bw(12) = -8
                                CapI_bw(13) = -8
                                CapI_bw(14) = -8
                                CapI_bw(15) = -8
                                CapI_bw(16) = -5
                                CapI_bw(17) = -3
                                CapI_bw(18) = -2
                                CapI_bw(19) = -2
                                CapI_bw(20) = -2
                                CapI_bw(21) = -1
                                CapI_bw(22) = -1
                                CapI_bw(23) = 0
                                CapI_bw(24) = 0
                                CapI_bw(25) = 1
                                CapI_bw(26) = 3
                                CapI_bw(27) = 3
                                CapI_bw(28) = 4
                                CapI_bw(29) = 4
                                CapI_bw(30) = 10
                                CapI_bw(31) = 12

                                ' CapJ_bw stays between 0 and 22 here, and after the CapI_bw -8
                                ' group no CapJ_bw exceeds 5.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 2
                                CapJ_bw(4) = 6
                                CapJ_bw(5) = 14
                                CapJ_bw(6) = 16
                                CapJ_bw(7) = 20
                                CapJ_bw(8) = 22
                                CapJ_bw(9) = 1
                                CapJ_bw(10) = 5
                                CapJ_bw(11) = 12
                                CapJ_bw(12) = 0
                                CapJ_bw(13) = 2
                                CapJ_bw(14) = 4
                                CapJ_bw(15) = 10
                                CapJ_bw(16) = 2
                                CapJ_bw(17) = 0
                                CapJ_bw(18) = 1
                                CapJ_bw(19) = 3
                                CapJ_bw(20) = 4
                                CapJ_bw(21) = 0
                                CapJ_bw(22) = 2
                                CapJ_bw(23) = 0
                                CapJ_bw(24) = 1
                                CapJ_bw(25) = 1
                                CapJ_bw(26) = 0
                                CapJ_bw(27) = 1
                                CapJ_bw(28) = 0
                                CapJ_bw(29) = 3
                                CapJ_bw(30) = 4
                                CapJ_bw(31) = 5

                                ' Indexes 1 to 8 span from about 1.3E-7 to about 2.7E6 in size,
                                ' the widest spread within a single CapI_bw group in this table.
                                SmallN_bw(1) = -0.000000133645667811215
                                SmallN_bw(2) = 0.00000455912656802978
                                SmallN_bw(3) = -0.0000146294640700979
                                SmallN_bw(4) = 0.0063934131297008
                                SmallN_bw(5) = 372.783927268847
                                SmallN_bw(6) = -7186.54377460447
                                SmallN_bw(7) = 573494.7521034
                                SmallN_bw(8) = -2675693.29111439
                                SmallN_bw(9) = -0.0000334066283302614
                                SmallN_bw(10) = -0.0245479214069597
                                SmallN_bw(11) = 47.8087847764996
                                SmallN_bw(12) = 0.00000764664131818904
                                SmallN_bw(13) = 0.00128350627676972
                                SmallN_bw(14) = 0.0171219081377331
                                SmallN_bw(15) = -8.51007304583213
                                SmallN_bw(16) = -0.0136513461629781
                                SmallN_bw(17) = -0.00000384460997596657
                                SmallN_bw(18) = 0.00337423807911655
                                SmallN_bw(19) = -0.551624873066791
                                SmallN_bw(20) = 0.72920227710747
                                SmallN_bw(21) = -0.00992522757376041
                                SmallN_bw(22) = -0.119308831407288
                                SmallN_bw(23) = 0.793929190615421
                                SmallN_bw(24) = 0.454270731799386
                                SmallN_bw(25) = 0.20999859125991
                                SmallN_bw(26) = -0.00642109823904738
                                SmallN_bw(27) = -0.023515586860454
                                SmallN_bw(28) = 0.00252233108341612
                                SmallN_bw(29) = -0.00764885133368119
                                SmallN_bw(30) = 0.0136176427574291
                                SmallN_bw(31) = -0.0133027883575669

                            ' The subregion 5 table has 33 rows, with CapI_bw from -12 to 8.
                            Case 5
                                ' 33 = 2+5+5+3+2+1+2+6+2+1+1+1+1+1 for CapI_bw -12, -10, -8, -6,
                                ' -4, -3, -2, -1, 0, 1, 3, 5, 6 and 8.
                                NumBackwardEqConstantValues = 33
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' The CapI_bw -1 group, at indexes 21 to 26, is the largest with
                                ' six rows. From index 29 on, each CapI_bw value appears only
                                ' once.
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -10
                                CapI_bw(4) = -10
                                CapI_bw(5) = -10
                                CapI_bw(6) = -10
                                CapI_bw(7) = -10
                                CapI_bw(8) = -8
                                CapI_bw(9) = -8
                                CapI_bw(10) = -8
                                CapI_bw(11) = -8
                                CapI_bw(12) = -8
                                CapI_bw(13) = -6
                                CapI_bw(14) = -6
                                CapI_bw(15) = -6
                                CapI_bw(16) = -4
                                CapI_bw(17) = -4
                                CapI_bw(18) = -3
                                CapI_bw(19) = -2
                                CapI_bw(20) = -2
                                CapI_bw(21) = -1
                                CapI_bw(22) = -1
                                CapI_bw(23) = -1
                                CapI_bw(24) = -1
                                CapI_bw(25) = -1
                                CapI_bw(26) = -1
                                CapI_bw(27) = 0
                                CapI_bw(28) = 0
                                CapI_bw(29) = 1
                                CapI_bw(30) = 3
                                CapI_bw(31) = 5
                                CapI_bw(32) = 6
                                CapI_bw(33) = 8

                                ' The last five rows, indexes 29 to 33, all use CapJ_bw 1, each
                                ' under a different CapI_bw.
                                CapJ_bw(1) = 0
                                CapJ_bw(2) = 1
                                CapJ_bw(3) = 0
                                CapJ_bw(4) = 1
                                CapJ_bw(5) = 5
                                CapJ_bw(6) = 10
                                CapJ_bw(7) = 12
                                CapJ_bw(8) = 0
                                CapJ_bw(9) = 1
                                CapJ_bw(10) = 2
                                CapJ_bw(11) = 4
                                CapJ_bw(12) = 10
                                CapJ_bw(13) = 0
                                CapJ_bw(14) = 1
                                CapJ_bw(15) = 2
                                CapJ_bw(16) = 0
                                CapJ_bw(17) = 1
                                CapJ_bw(18) = 5
                                CapJ_bw(19) = 0
                                CapJ_bw(20) = 4
                                CapJ_bw(21) = 2
                                CapJ_bw(22) = 4
                                CapJ_bw(23) = 6
                                CapJ_bw(24) = 10
                                CapJ_bw(25) = 14
                                CapJ_bw(26) = 16
                                CapJ_bw(27) = 0
                                CapJ_bw(28) = 2
                                CapJ_bw(29) = 1
                                CapJ_bw(30) = 1
                                CapJ_bw(31) = 1
                                CapJ_bw(32) = 1
                                CapJ_bw(33) = 1

                                ' Indexes 25 and 26 carry the largest coefficients, about 1.4E6
                                ' and 8.5E6 in size. Both sit in the CapI_bw -1 group, where they
                                ' have its highest CapJ_bw values, 14 and 16.
                                SmallN_bw(1) = 0.000032325457364492
                                SmallN_bw(2) = -0.000127575556587181
                                SmallN_bw(3) = -0.000475851877356068
                                SmallN_bw(4) = 0.00156183014181602
                                SmallN_bw(5) = 0.105724860113781
                                SmallN_bw(6) = -85.8514221132534
                                SmallN_bw(7) = 724.140095480911
                                SmallN_bw(8) = 0.00296475810273257
                                SmallN_bw(9) = -0.00592721983365988
                                SmallN_bw(10) = -0.0126305422818666
                                SmallN_bw(11) = -0.115716196364853
                                SmallN_bw(12) = 84.9000969739595
                                SmallN_bw(13) = -0.0108602260086615
                                SmallN_bw(14) = 0.0154304475328851
                                SmallN_bw(15) = 0.0750455441524466
                                SmallN_bw(16) = 0.0252520973612982
                                SmallN_bw(17) = -0.0602507901232996
                                SmallN_bw(18) = -3.07622221350501
                                SmallN_bw(19) = -0.0574011959864879
                                SmallN_bw(20) = 5.03471360939849
                                SmallN_bw(21) = -0.925081888584834
                                SmallN_bw(22) = 3.91733882917546
                                SmallN_bw(23) = -77.314600713019
                                SmallN_bw(24) = 9493.08762098587
                                SmallN_bw(25) = -1410437.19679409
                                SmallN_bw(26) = 8491662.30819026
                                SmallN_bw(27) = 0.861095729446704
                                SmallN_bw(28) = 0.32334644281172
                                SmallN_bw(29) = 0.873281936020439
                                SmallN_bw(30) = -0.436653048526683
                                SmallN_bw(31) = 0.286596714529479
                                SmallN_bw(32) = -0.131778331276228
                                SmallN_bw(33) = 0.00676682064330275
                        End Select


                    ' Property 6 in region 3 again has only subregions 4 and 5.
                    Case 6
                        Select Case SubRegion

                            ' The subregion 4 table has 33 rows, with CapI_bw from -12 to 10 and
                            ' CapJ_bw up to 36.
                            Case 4
                                ' 33 = 2+4+4+3+3+3+2+2+3+1+2+1+2+1 for CapI_bw -12, -10, -8, -6,
                                ' -5, -4, -2, -1, 0, 1, 2, 3, 8 and 10. The count matches property
                                ' 3 subregion 5, but the rows differ.
                                NumBackwardEqConstantValues = 33
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' Between -12 and 10, the CapI_bw values -11, -9, -7, -3, 4 to 7
                                ' and 9 do not occur.
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -10
                                CapI_bw(4) = -10
                                CapI_bw(5) = -10
                                CapI_bw(6) = -10
                                CapI_bw(7) = -8
                                CapI_bw(8) = -8
                                CapI_bw(9) = -8
                                CapI_bw(10) = -8
                                CapI_bw(11) = -6
                                CapI_bw(12) = -6
                                CapI_bw(13) = -6
                                CapI_bw(14) = -5
                                CapI_bw(15) = -5
                                CapI_bw(16) = -5
                                CapI_bw(17) = -4
                                CapI_bw(18) = -4
                                CapI_bw(19) = -4
                                CapI_bw(20) = -2
                                CapI_bw(21) = -2
                                CapI_bw(22) = -1
                                CapI_bw(23) = -1
                                CapI_bw(24) = 0
                                CapI_bw(25) = 0
                                CapI_bw(26) = 0
                                CapI_bw(27) = 1
                                CapI_bw(28) = 2
                                CapI_bw(29) = 2
                                CapI_bw(30) = 3
                                CapI_bw(31) = 8
                                CapI_bw(32) = 8
                                CapI_bw(33) = 10

                                ' The first row here has CapJ_bw 28. The highest CapJ_bw, 36, is
                                ' at index 19 in the CapI_bw -4 group.
                                CapJ_bw(1) = 28
                                CapJ_bw(2) = 32
                                CapJ_bw(3) = 4
                                CapJ_bw(4) = 10
                                CapJ_bw(5) = 12
                                CapJ_bw(6) = 14
                                CapJ_bw(7) = 5
                                CapJ_bw(8) = 7
                                CapJ_bw(9) = 8
                                CapJ_bw(10) = 28
                                CapJ_bw(11) = 2
                                CapJ_bw(12) = 6
                                CapJ_bw(13) = 32
                                CapJ_bw(14) = 0
                                CapJ_bw(15) = 14
                                CapJ_bw(16) = 32
                                CapJ_bw(17) = 6
                                CapJ_bw(18) = 10
                                CapJ_bw(19) = 36
                                CapJ_bw(20) = 1
                                CapJ_bw(21) = 4
                                CapJ_bw(22) = 1
                                CapJ_bw(23) = 6
                                CapJ_bw(24) = 0
                                CapJ_bw(25) = 1
                                CapJ_bw(26) = 4
                                CapJ_bw(27) = 0
                                CapJ_bw(28) = 0
                                CapJ_bw(29) = 3
                                CapJ_bw(30) = 2
                                CapJ_bw(31) = 0
                                CapJ_bw(32) = 1
                                CapJ_bw(33) = 2

                                ' The rows with high CapJ_bw carry the largest coefficients: index
                                ' 19 (CapJ_bw 36) is about 6.6E15, index 16 (CapJ_bw 32) about
                                ' 7.4E13 and index 13 (CapJ_bw 32) about 9.7E12 in size. Index 14
                                ' is the smallest, about 5.7E-5.
                                SmallN_bw(1) = 1500420082.63875
                                SmallN_bw(2) = -159397258480.424
                                SmallN_bw(3) = 0.000502181140217975
                                SmallN_bw(4) = -67.2057767855466
                                SmallN_bw(5) = 1450.58545404456
                                SmallN_bw(6) = -8238.8953488889
                                SmallN_bw(7) = -0.154852214233853
                                SmallN_bw(8) = 11.2305046746695
                                SmallN_bw(9) = -29.7000213482822
                                SmallN_bw(10) = 43856513263.5495
                                SmallN_bw(11) = 0.00137837838635464
                                SmallN_bw(12) = -2.97478527157462
                                SmallN_bw(13) = 9717779473494.13
                                SmallN_bw(14) = -0.0000571527767052398
                                SmallN_bw(15) = 28830.794977842
                                SmallN_bw(16) = -74442828926270.3
                                SmallN_bw(17) = 12.8017324848921
                                SmallN_bw(18) = -368.275545889071
                                ' The trailing .0 makes this a floating-point literal, whereas the
                                ' same digits without a decimal point would be typed by Visual
                                ' Basic as a Long.
                                SmallN_bw(19) = 6647689047791770.0
                                SmallN_bw(20) = 0.044935925195888
                                SmallN_bw(21) = -4.22897836099655
                                SmallN_bw(22) = -0.240614376434179
                                SmallN_bw(23) = -4.74341365254924
                                SmallN_bw(24) = 0.72409399912611
                                SmallN_bw(25) = 0.923874349695897
                                SmallN_bw(26) = 3.99043655281015
                                SmallN_bw(27) = 0.0384066651868009
                                SmallN_bw(28) = -0.00359344365571848
                                SmallN_bw(29) = -0.735196448821653
                                SmallN_bw(30) = 0.188367048396131
                                SmallN_bw(31) = 0.000141064266818704
                                SmallN_bw(32) = -0.00257418501496337
                                SmallN_bw(33) = 0.00123220024851555


                            ' The subregion 5 table has 28 rows, with CapI_bw from -12 to 14.
                            Case 5
                                ' 28 = 4+3+3+5+1+2+1+1+1+1+1+1+1+1+1+1 for CapI_bw -12, -8, -6,
                                ' -5, -4, -3, -2, 0, 2, 3, 4, 5, 6, 8, 12 and 14.
                                NumBackwardEqConstantValues = 28
                                ' Resizing to 28 drops any longer table loaded earlier, so after
                                ' this call indexes above 28 are out of range.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)

                                ' From index 19 onward each CapI_bw value appears once, reaching
                                ' 14 at index 28, the highest CapI_bw anywhere in this method.
                                CapI_bw(1) = -12
                                CapI_bw(2) = -12
                                CapI_bw(3) = -12
                                CapI_bw(4) = -12
                                CapI_bw(5) = -8
                                CapI_bw(6) = -8
                                CapI_bw(7) = -8
                                CapI_bw(8) = -6
                                CapI_bw(9) = -6
                                CapI_bw(10) = -6
                                CapI_bw(11) = -5
                                CapI_bw(12) = -5
                                CapI_bw(13) = -5
                                CapI_bw(14) = -5
                                CapI_bw(15) = -5
                                CapI_bw(16) = -4
                                CapI_bw(17) = -3
                                CapI_bw(18) = -3
                                CapI_bw(19) = -2
                                CapI_bw(20) = 0
                                CapI_bw(21) = 2
                                CapI_bw(22) = 3
                                CapI_bw(23) = 4
                                CapI_bw(24) = 5
                                CapI_bw(25) = 6
                                CapI_bw(26) = 8
                                CapI_bw(27) = 12
                                CapI_bw(28) = 14

                                ' Every CapJ_bw here stays below 8 except 12 at index 16 and 24 at
                                ' index 24.
                                CapJ_bw(1) = 1
                                CapJ_bw(2) = 3
                                CapJ_bw(3) = 4
                                CapJ_bw(4) = 7
                                CapJ_bw(5) = 0
                                CapJ_bw(6) = 1
                                CapJ_bw(7) = 3
                                CapJ_bw(8) = 0
                                CapJ_bw(9) = 2
                                CapJ_bw(10) = 4
                                CapJ_bw(11) = 0
                                CapJ_bw(12) = 1
                                CapJ_bw(13) = 2
                                CapJ_bw(14) = 4
                                CapJ_bw(15) = 6
                                CapJ_bw(16) = 12
                                CapJ_bw(17) = 1
                                CapJ_bw(18) = 6
                                CapJ_bw(19) = 2
                                CapJ_bw(20) = 0
                                CapJ_bw(21) = 1
                                CapJ_bw(22) = 1
                                CapJ_bw(23) = 0
                                CapJ_bw(24) = 24
                                CapJ_bw(25) = 0
                                CapJ_bw(26) = 3
                                CapJ_bw(27) = 1
                                CapJ_bw(28) = 2

                                ' The two rows with the high CapJ_bw also hold the largest
                                ' coefficients: index 16 is about 2.65E6 and index 24 about
                                ' -3.17E14. All other rows lie between about 1.9E-5 and 2250 in
                                ' size.
                                SmallN_bw(1) = 0.52711170160166
                                SmallN_bw(2) = -40.1317830052742
                                SmallN_bw(3) = 153.020073134484
                                SmallN_bw(4) = -2247.99398218827
                                SmallN_bw(5) = -0.193993484669048
                                SmallN_bw(6) = -1.40467557893768
                                SmallN_bw(7) = 42.6799878114024
                                SmallN_bw(8) = 0.752810643416743
                                SmallN_bw(9) = 22.6657238616417
                                SmallN_bw(10) = -622.873556909932
                                SmallN_bw(11) = -0.660823667935396
                                SmallN_bw(12) = 0.841267087271658
                                SmallN_bw(13) = -25.3717501764397
                                SmallN_bw(14) = 485.708963532948
                                SmallN_bw(15) = 880.531517490555
                                SmallN_bw(16) = 2650155.92794626
                                SmallN_bw(17) = -0.359287150025783
                                SmallN_bw(18) = -656.991567673753
                                SmallN_bw(19) = 2.41768149185367
                                SmallN_bw(20) = 0.856873461222588
                                SmallN_bw(21) = 0.655143675313458
                                SmallN_bw(22) = -0.213535213206406
                                SmallN_bw(23) = 0.00562974957606348
                                ' As at index 19 of subregion 4, the .0 makes this a
                                ' floating-point literal rather than a Long.
                                SmallN_bw(24) = -316955725450471.0
                                SmallN_bw(25) = -0.000699997000152457
                                SmallN_bw(26) = 0.0119845803210767
                                SmallN_bw(27) = 0.0000193848122022095
                                SmallN_bw(28) = -0.0000215095749182309
                        End Select
                End Select

        End Select
    End Sub

End Module
