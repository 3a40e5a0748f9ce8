' Builds a jagged table of elbow loss coefficients: each row pairs a list of K values with an
' equally long, ascending list of Re values, and rows are grouped into six sets.
' SetupMillerElbowKFactors declares one K array and one Re array per row and wraps each pair in a
' MillerElbowKFactorStruct with two numeric keys. It gathers the rows of each set into an array
' and hands the finished structure back through its ByRef parameter. The module keeps no copy, so
' each call builds fresh arrays, and the table exists only in what the caller receives.
Partial Module Junction_Mod

    ''' <summary>
    ''' Assigns KFactors a new six-element jagged array, so anything the caller passed in is neither
    ''' read nor reused. The outer index follows the first struct argument in ascending order, with
    ''' 0 for 0.5 through 5 for 1. The inner index follows the second argument in ascending order,
    ''' so KFactors(2)(3) is the row built with 0.7 and 45.
    ''' </summary>
    Friend Sub SetupMillerElbowKFactors(ByRef KFactors()() As GlobalDeclarations.MillerElbowKFactorStruct)
        'Loads MillerElbowKFactors, a special data set containing KFactors as well as Re-Minimums.
        'Data modified from Miller 1996 and NBS 267(TEA 83)... KFactors at low Re were modified 
        ' to Table A.3 in the following report: "Beitler, Steven T.,Hadden Mark J. 2005. Measurement of
        '  BTU-Meter Elbow Flow Disturbances. Final Report - June 1993 - April 2005. Southern Research Institute."

        Dim KF26_p5_15() As Single = {0.07, 0.06, 0.05, 0.03}
        ' Each KF26 array is index-aligned with the Re26 array of the same suffix. In every row
        ' here K falls as the paired Re rises; for example, KF26_p5_30 gives 0.28 at 10000 and
        ' 0.13 at 200000.
        Dim KF26_p5_25() As Single = {0.19, 0.15, 0.13, 0.09}
        Dim KF26_p5_30() As Single = {0.28, 0.22, 0.18, 0.13}
        ' Rows from here on hold five points, so row lengths across the table vary between 3, 4
        ' and 5. Code that reads a row must take its length from the array itself rather than
        ' assume a fixed count.
        Dim KF26_p5_45() As Single = {0.61, 0.48, 0.41, 0.37, 0.28}
        ' The 0.5 set is the only one with a 50 row, which gives it eight rows where each other
        ' set has seven.
        Dim KF26_p5_50() As Single = {0.74, 0.59, 0.49, 0.45, 0.34}
        Dim KF26_p5_60() As Single = {0.96, 0.7, 0.6, 0.55, 0.48}
        Dim KF26_p5_75() As Single = {1.11, 0.95, 0.87, 0.83, 0.76}
        Dim KF26_p5_90() As Single = {1.35, 1.22, 1.14, 1.11, 1.04}

        ' Re arrays are strictly ascending from 10000 to 200000. Each must stay the same length as
        ' its KF partner, because the struct pairs the two only by index.
        Dim Re26_p5_15() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p5_25() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p5_30() As Single = {10000, 25000, 50000, 200000}
        ' 75000 appears only in five-point rows; four-point rows go from 50000 straight to 200000.
        Dim Re26_p5_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p5_50() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p5_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p5_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p5_90() As Single = {10000, 25000, 50000, 75000, 200000}

        ' The 0.6 set uses 20 instead of 25 as its second row, as do the 0.9 and 1 sets; the 0.5,
        ' 0.7 and 0.8 sets use 25.
        Dim KF26_p6_15() As Single = {0.07, 0.06, 0.03}
        Dim KF26_p6_20() As Single = {0.09, 0.07, 0.04}
        Dim KF26_p6_30() As Single = {0.2, 0.16, 0.14, 0.09}
        Dim KF26_p6_45() As Single = {0.43, 0.35, 0.29, 0.26, 0.2}
        Dim KF26_p6_60() As Single = {0.73, 0.59, 0.49, 0.44, 0.33}
        Dim KF26_p6_75() As Single = {0.97, 0.75, 0.65, 0.61, 0.54}
        Dim KF26_p6_90() As Single = {1.13, 0.97, 0.89, 0.86, 0.78}

        ' Three-point rows drop both 50000 and 75000, so their last K value sits at 200000 with
        ' nothing between it and 25000.
        Dim Re26_p6_15() As Single = {10000, 25000, 200000}
        Dim Re26_p6_20() As Single = {10000, 25000, 200000}
        Dim Re26_p6_30() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p6_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p6_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p6_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p6_90() As Single = {10000, 25000, 50000, 75000, 200000}

        ' The 0.7 set has the same row keys and the same point counts per row as the 0.8 set
        ' below; only the K values differ.
        Dim KF26_p7_15() As Single = {0.06, 0.05, 0.03}
        Dim KF26_p7_25() As Single = {0.11, 0.09, 0.05}
        Dim KF26_p7_30() As Single = {0.16, 0.13, 0.11, 0.07}
        Dim KF26_p7_45() As Single = {0.34, 0.27, 0.23, 0.21, 0.15}
        Dim KF26_p7_60() As Single = {0.55, 0.44, 0.36, 0.33, 0.25}
        Dim KF26_p7_75() As Single = {0.77, 0.62, 0.52, 0.47, 0.35}
        Dim KF26_p7_90() As Single = {0.96, 0.7, 0.59, 0.55, 0.47}

        Dim Re26_p7_15() As Single = {10000, 25000, 200000}
        Dim Re26_p7_25() As Single = {10000, 25000, 200000}
        Dim Re26_p7_30() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p7_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p7_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p7_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p7_90() As Single = {10000, 25000, 50000, 75000, 200000}

        Dim KF26_p8_15() As Single = {0.06, 0.05, 0.03}
        Dim KF26_p8_25() As Single = {0.1, 0.08, 0.05}
        Dim KF26_p8_30() As Single = {0.14, 0.11, 0.09, 0.06}
        Dim KF26_p8_45() As Single = {0.28, 0.22, 0.19, 0.17, 0.13}
        Dim KF26_p8_60() As Single = {0.44, 0.35, 0.29, 0.27, 0.2}
        Dim KF26_p8_75() As Single = {0.6, 0.48, 0.4, 0.36, 0.27}
        Dim KF26_p8_90() As Single = {0.74, 0.59, 0.49, 0.44, 0.34}

        Dim Re26_p8_15() As Single = {10000, 25000, 200000}
        Dim Re26_p8_25() As Single = {10000, 25000, 200000}
        Dim Re26_p8_30() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p8_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p8_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p8_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p8_90() As Single = {10000, 25000, 50000, 75000, 200000}

        ' The 0.9 set shares its row keys with the 0.6 set, including 20 as its second row.
        Dim KF26_p9_15() As Single = {0.06, 0.05, 0.03}
        Dim KF26_p9_20() As Single = {0.07, 0.06, 0.03}
        Dim KF26_p9_30() As Single = {0.13, 0.1, 0.08, 0.06}
        Dim KF26_p9_45() As Single = {0.24, 0.19, 0.16, 0.15, 0.11}
        Dim KF26_p9_60() As Single = {0.38, 0.3, 0.25, 0.23, 0.17}
        Dim KF26_p9_75() As Single = {0.51, 0.41, 0.34, 0.31, 0.23}
        Dim KF26_p9_90() As Single = {0.61, 0.49, 0.41, 0.37, 0.28}

        Dim Re26_p9_15() As Single = {10000, 25000, 200000}
        Dim Re26_p9_20() As Single = {10000, 25000, 200000}
        Dim Re26_p9_30() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p9_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p9_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p9_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p9_90() As Single = {10000, 25000, 50000, 75000, 200000}

        ' The 1 set has four points already at 15 and 20 and five at 30, which is more than the
        ' other sets keep for those rows. Its K values also use finer steps such as 0.044 and
        ' 0.085.
        Dim KF26_p1_15() As Single = {0.06, 0.044, 0.036, 0.03}
        Dim KF26_p1_20() As Single = {0.08, 0.06, 0.05, 0.03}
        Dim KF26_p1_30() As Single = {0.13, 0.1, 0.085, 0.076, 0.06}
        Dim KF26_p1_45() As Single = {0.22, 0.18, 0.15, 0.13, 0.1}
        Dim KF26_p1_60() As Single = {0.33, 0.26, 0.22, 0.2, 0.15}
        Dim KF26_p1_75() As Single = {0.44, 0.35, 0.29, 0.26, 0.2}
        Dim KF26_p1_90() As Single = {0.55, 0.44, 0.37, 0.33, 0.25}

        Dim Re26_p1_15() As Single = {10000, 25000, 50000, 200000}
        Dim Re26_p1_20() As Single = {10000, 25000, 50000, 200000}
        ' Unlike the other sets, this set's 30 row includes 75000.
        Dim Re26_p1_30() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p1_45() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p1_60() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p1_75() As Single = {10000, 25000, 50000, 75000, 200000}
        Dim Re26_p1_90() As Single = {10000, 25000, 50000, 75000, 200000}

        ' An upper bound of 7 gives eight slots, matching the eight 0.5 rows. Every slot is
        ' assigned, so no element is left as a default struct.
        Dim elbow26_KFactors(7) As GlobalDeclarations.MillerElbowKFactorStruct
        ' Arguments go in the order group key, row key, K array, Re array. Swapping the last two
        ' would store Re values as K factors.
        elbow26_KFactors(0) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 15, KF26_p5_15, Re26_p5_15)
        elbow26_KFactors(1) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 25, KF26_p5_25, Re26_p5_25)
        elbow26_KFactors(2) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 30, KF26_p5_30, Re26_p5_30)
        elbow26_KFactors(3) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 45, KF26_p5_45, Re26_p5_45)
        elbow26_KFactors(4) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 50, KF26_p5_50, Re26_p5_50)
        elbow26_KFactors(5) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 60, KF26_p5_60, Re26_p5_60)
        elbow26_KFactors(6) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 75, KF26_p5_75, Re26_p5_75)
        elbow26_KFactors(7) = New GlobalDeclarations.MillerElbowKFactorStruct(0.5, 90, KF26_p5_90, Re26_p5_90)

        ' An upper bound of 6 gives the seven rows each remaining set has. Adding or removing a
        ' row means changing this bound and the indexed assignments together; otherwise an index
        ' error or an unfilled default slot results.
        Dim elbow26_KFactors2(6) As GlobalDeclarations.MillerElbowKFactorStruct
        elbow26_KFactors2(0) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 15, KF26_p6_15, Re26_p6_15)
        elbow26_KFactors2(1) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 20, KF26_p6_20, Re26_p6_20)
        elbow26_KFactors2(2) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 30, KF26_p6_30, Re26_p6_30)
        elbow26_KFactors2(3) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 45, KF26_p6_45, Re26_p6_45)
        elbow26_KFactors2(4) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 60, KF26_p6_60, Re26_p6_60)
        elbow26_KFactors2(5) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 75, KF26_p6_75, Re26_p6_75)
        elbow26_KFactors2(6) = New GlobalDeclarations.MillerElbowKFactorStruct(0.6, 90, KF26_p6_90, Re26_p6_90)

        ' Within each set, rows keep the second argument ascending. Index 3 is the 45 row in every
        ' set, but index 4 is 50 for 0.5 and 60 elsewhere, so matching rows across sets by
        ' position stops lining up past index 3.
        Dim elbow26_KFactors3(6) As GlobalDeclarations.MillerElbowKFactorStruct
        elbow26_KFactors3(0) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 15, KF26_p7_15, Re26_p7_15)
        elbow26_KFactors3(1) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 25, KF26_p7_25, Re26_p7_25)
        elbow26_KFactors3(2) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 30, KF26_p7_30, Re26_p7_30)
        elbow26_KFactors3(3) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 45, KF26_p7_45, Re26_p7_45)
        elbow26_KFactors3(4) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 60, KF26_p7_60, Re26_p7_60)
        elbow26_KFactors3(5) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 75, KF26_p7_75, Re26_p7_75)
        elbow26_KFactors3(6) = New GlobalDeclarations.MillerElbowKFactorStruct(0.7, 90, KF26_p7_90, Re26_p7_90)

        Dim elbow26_KFactors4(6) As GlobalDeclarations.MillerElbowKFactorStruct
        elbow26_KFactors4(0) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 15, KF26_p8_15, Re26_p8_15)
        elbow26_KFactors4(1) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 25, KF26_p8_25, Re26_p8_25)
        elbow26_KFactors4(2) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 30, KF26_p8_30, Re26_p8_30)
        elbow26_KFactors4(3) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 45, KF26_p8_45, Re26_p8_45)
        elbow26_KFactors4(4) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 60, KF26_p8_60, Re26_p8_60)
        elbow26_KFactors4(5) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 75, KF26_p8_75, Re26_p8_75)
        elbow26_KFactors4(6) = New GlobalDeclarations.MillerElbowKFactorStruct(0.8, 90, KF26_p8_90, Re26_p8_90)

        ' The 0.9 set follows the same seven-row layout, with 20 at index 1 as in the 0.6 set.
        Dim elbow26_KFactors5(6) As GlobalDeclarations.MillerElbowKFactorStruct
        elbow26_KFactors5(0) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 15, KF26_p9_15, Re26_p9_15)
        elbow26_KFactors5(1) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 20, KF26_p9_20, Re26_p9_20)
        elbow26_KFactors5(2) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 30, KF26_p9_30, Re26_p9_30)
        elbow26_KFactors5(3) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 45, KF26_p9_45, Re26_p9_45)
        elbow26_KFactors5(4) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 60, KF26_p9_60, Re26_p9_60)
        elbow26_KFactors5(5) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 75, KF26_p9_75, Re26_p9_75)
        elbow26_KFactors5(6) = New GlobalDeclarations.MillerElbowKFactorStruct(0.9, 90, KF26_p9_90, Re26_p9_90)

        ' As an example, KFactors(5)(2) will be this set's 30 row, which pairs 0.085 with 50000
        ' and 0.06 with 200000.
        Dim elbow26_KFactors6(6) As GlobalDeclarations.MillerElbowKFactorStruct
        elbow26_KFactors6(0) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 15, KF26_p1_15, Re26_p1_15)
        elbow26_KFactors6(1) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 20, KF26_p1_20, Re26_p1_20)
        elbow26_KFactors6(2) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 30, KF26_p1_30, Re26_p1_30)
        elbow26_KFactors6(3) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 45, KF26_p1_45, Re26_p1_45)
        elbow26_KFactors6(4) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 60, KF26_p1_60, Re26_p1_60)
        elbow26_KFactors6(5) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 75, KF26_p1_75, Re26_p1_75)
        elbow26_KFactors6(6) = New GlobalDeclarations.MillerElbowKFactorStruct(1, 90, KF26_p1_90, Re26_p1_90)

        ' The outer order is fixed by this initializer, not sorted: 0.5, 0.6, 0.7, 0.8, 0.9, 1. A
        ' new set must be inserted at its place here to keep the first argument ascending with the
        ' outer index.
        KFactors = New GlobalDeclarations.MillerElbowKFactorStruct()() {elbow26_KFactors, elbow26_KFactors2, elbow26_KFactors3, elbow26_KFactors4, elbow26_KFactors5, elbow26_KFactors6}
    End Sub
End Module
