' Fills shared coefficient tables for a numbered region and subregion, and evaluates one fixed
' 25-term power series that turns an enthalpy and entropy pair into a temperature.
' SetPressureBackwardEquationConstantValues writes its result only into module-level state: the
' exponent arrays CapI_bw and CapJ_bw, the coefficient array SmallN_bw, and the count
' NumBackwardEqConstantValues. Each call replaces the tables left by the previous call, so a
' caller must select the region right before reading the tables and must not interleave two
' regions. GetT23_HSBoundary keeps its coefficients in local arrays and touches none of that
' shared state. Both routines silently skip runtime errors whenever EXE_Mode is true.
Option Strict Off
Option Explicit On

Partial Module ASME97Steam_Mod

#Region "  Backward Property Function Declarations  "

#End Region

#Region "  Set Constant Values  "

    'Sets The Constant Values For The Backward Equations
    Private Sub SetPressureBackwardEquationConstantValues(ByRef CurrentRegion As Integer, Optional ByRef SubRegion As Integer = 0)

        ' When EXE_Mode is true, any runtime error moves execution to the next statement, so a
        ' failure leaves the tables partly filled without notice. When it is false, errors reach
        ' the caller.
        If (EXE_Mode = True) Then On Error Resume Next

        ' Only region codes 1, 2 and 3 are handled. Any other value falls through every case and
        ' changes nothing, so the count and arrays keep whatever an earlier call left in them.
        Select Case CurrentRegion

            Case 1 'Region 1
                ' The count equals the highest filled index of all three arrays. A reader looping
                ' from 1 to this value sees exactly the rows written below; for Region 1 that is
                ' 19.
                NumBackwardEqConstantValues = 19

                ' ReDim without Preserve throws away the previous table and makes a zeroed array
                ' with bounds 0 to the count. Index 0 stays 0 and is never filled, so the rows run
                ' from 1 to the count inclusive.
                ReDim CapI_bw(NumBackwardEqConstantValues)
                ReDim CapJ_bw(NumBackwardEqConstantValues)
                ReDim SmallN_bw(NumBackwardEqConstantValues)

                '       I      J         n    
                CapI_bw(1) = 0 : CapJ_bw(1) = 0 : SmallN_bw(1) = -0.691997014660582
                CapI_bw(2) = 0 : CapJ_bw(2) = 1 : SmallN_bw(2) = -18.361254878756
                CapI_bw(3) = 0 : CapJ_bw(3) = 2 : SmallN_bw(3) = -9.28332409297335
                CapI_bw(4) = 0 : CapJ_bw(4) = 4 : SmallN_bw(4) = 65.9639569909906
                CapI_bw(5) = 0 : CapJ_bw(5) = 5 : SmallN_bw(5) = -16.2060388912024
                CapI_bw(6) = 0 : CapJ_bw(6) = 6 : SmallN_bw(6) = 450.620017338667
                CapI_bw(7) = 0 : CapJ_bw(7) = 8 : SmallN_bw(7) = 854.68067822417
                CapI_bw(8) = 0 : CapJ_bw(8) = 14 : SmallN_bw(8) = 6075.23214001162
                CapI_bw(9) = 1 : CapJ_bw(9) = 0 : SmallN_bw(9) = 32.6487682621856
                CapI_bw(10) = 1 : CapJ_bw(10) = 1 : SmallN_bw(10) = -26.9408844582931
                CapI_bw(11) = 1 : CapJ_bw(11) = 4 : SmallN_bw(11) = -319.9478483343
                CapI_bw(12) = 1 : CapJ_bw(12) = 6 : SmallN_bw(12) = -928.35430704332
                CapI_bw(13) = 2 : CapJ_bw(13) = 0 : SmallN_bw(13) = 30.3634537455249
                CapI_bw(14) = 2 : CapJ_bw(14) = 1 : SmallN_bw(14) = -65.0540422444146
                CapI_bw(15) = 2 : CapJ_bw(15) = 10 : SmallN_bw(15) = -4309.9131651613
                CapI_bw(16) = 3 : CapJ_bw(16) = 4 : SmallN_bw(16) = -747.512324096068
                CapI_bw(17) = 4 : CapJ_bw(17) = 1 : SmallN_bw(17) = 730.000345529245
                CapI_bw(18) = 4 : CapJ_bw(18) = 4 : SmallN_bw(18) = 1142.84032569021
                CapI_bw(19) = 5 : CapJ_bw(19) = 0 : SmallN_bw(19) = -436.407041874559

            ' Region 2 is split by SubRegion codes 1, 2 and 3. With the default SubRegion of 0, or
            ' any other code, no inner case matches and the previous region's tables and count
            ' stay in place.
            Case 2
                Select Case SubRegion

                    Case 1 'Subregion 2a
                        ' Subregion 2a has 29 rows, so the arrays get bounds 0 to 29.
                        NumBackwardEqConstantValues = 29

                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        '       I      J         n    
                        CapI_bw(1) = 0 : CapJ_bw(1) = 1 : SmallN_bw(1) = -0.0182575361923032
                        CapI_bw(2) = 0 : CapJ_bw(2) = 3 : SmallN_bw(2) = -0.125229548799536
                        CapI_bw(3) = 0 : CapJ_bw(3) = 6 : SmallN_bw(3) = 0.592290437320145
                        CapI_bw(4) = 0 : CapJ_bw(4) = 16 : SmallN_bw(4) = 6.04769706185122
                        CapI_bw(5) = 0 : CapJ_bw(5) = 20 : SmallN_bw(5) = 238.624965444474
                        CapI_bw(6) = 0 : CapJ_bw(6) = 22 : SmallN_bw(6) = -298.639090222922
                        CapI_bw(7) = 1 : CapJ_bw(7) = 0 : SmallN_bw(7) = 0.051225081304075
                        CapI_bw(8) = 1 : CapJ_bw(8) = 1 : SmallN_bw(8) = -0.437266515606486
                        CapI_bw(9) = 1 : CapJ_bw(9) = 2 : SmallN_bw(9) = 0.413336902999504
                        CapI_bw(10) = 1 : CapJ_bw(10) = 3 : SmallN_bw(10) = -5.16468254574773
                        CapI_bw(11) = 1 : CapJ_bw(11) = 5 : SmallN_bw(11) = -5.57014838445711
                        CapI_bw(12) = 1 : CapJ_bw(12) = 6 : SmallN_bw(12) = 12.8555037824478
                        CapI_bw(13) = 1 : CapJ_bw(13) = 10 : SmallN_bw(13) = 11.414410895329
                        CapI_bw(14) = 1 : CapJ_bw(14) = 16 : SmallN_bw(14) = -119.504225652714
                        CapI_bw(15) = 1 : CapJ_bw(15) = 20 : SmallN_bw(15) = -2847.7798596156
                        CapI_bw(16) = 1 : CapJ_bw(16) = 22 : SmallN_bw(16) = 4317.57846408006
                        CapI_bw(17) = 2 : CapJ_bw(17) = 3 : SmallN_bw(17) = 1.1289404080265
                        CapI_bw(18) = 2 : CapJ_bw(18) = 16 : SmallN_bw(18) = 1974.09186206319
                        CapI_bw(19) = 2 : CapJ_bw(19) = 20 : SmallN_bw(19) = 1516.12444706087
                        CapI_bw(20) = 3 : CapJ_bw(20) = 0 : SmallN_bw(20) = 0.0141324451421235
                        CapI_bw(21) = 3 : CapJ_bw(21) = 2 : SmallN_bw(21) = 0.585501282219601
                        CapI_bw(22) = 3 : CapJ_bw(22) = 3 : SmallN_bw(22) = -2.97258075863012
                        CapI_bw(23) = 3 : CapJ_bw(23) = 6 : SmallN_bw(23) = 5.94567314847319
                        CapI_bw(24) = 3 : CapJ_bw(24) = 16 : SmallN_bw(24) = -6236.56565798905
                        CapI_bw(25) = 4 : CapJ_bw(25) = 16 : SmallN_bw(25) = 9659.86235133332
                        CapI_bw(26) = 5 : CapJ_bw(26) = 3 : SmallN_bw(26) = 6.81500934948134
                        CapI_bw(27) = 5 : CapJ_bw(27) = 16 : SmallN_bw(27) = -6332.07286824489
                        CapI_bw(28) = 6 : CapJ_bw(28) = 3 : SmallN_bw(28) = -5.5891922446576
                        CapI_bw(29) = 7 : CapJ_bw(29) = 1 : SmallN_bw(29) = 0.0400645798472063

                    Case 2 'Subregion 2b
                        ' Subregion 2b has 33 rows. Its coefficients span many orders of
                        ' magnitude, from about 0.08 up to about 1.2E+14 in the last row, so the
                        ' values are kept at full Double precision.
                        NumBackwardEqConstantValues = 33

                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        '       I      J         n    
                        CapI_bw(1) = 0 : CapJ_bw(1) = 0 : SmallN_bw(1) = 0.0801496989929495
                        CapI_bw(2) = 0 : CapJ_bw(2) = 1 : SmallN_bw(2) = -0.543862807146111
                        CapI_bw(3) = 0 : CapJ_bw(3) = 2 : SmallN_bw(3) = 0.337455597421283
                        CapI_bw(4) = 0 : CapJ_bw(4) = 4 : SmallN_bw(4) = 8.9055545115745
                        CapI_bw(5) = 0 : CapJ_bw(5) = 8 : SmallN_bw(5) = 313.840736431485
                        CapI_bw(6) = 1 : CapJ_bw(6) = 0 : SmallN_bw(6) = 0.797367065977789
                        CapI_bw(7) = 1 : CapJ_bw(7) = 1 : SmallN_bw(7) = -1.2161697355624
                        CapI_bw(8) = 1 : CapJ_bw(8) = 2 : SmallN_bw(8) = 8.72803386937477
                        CapI_bw(9) = 1 : CapJ_bw(9) = 3 : SmallN_bw(9) = -16.9769781757602
                        CapI_bw(10) = 1 : CapJ_bw(10) = 5 : SmallN_bw(10) = -186.552827328416
                        CapI_bw(11) = 1 : CapJ_bw(11) = 12 : SmallN_bw(11) = 95115.9274344237
                        CapI_bw(12) = 2 : CapJ_bw(12) = 1 : SmallN_bw(12) = -18.9168510120494
                        CapI_bw(13) = 2 : CapJ_bw(13) = 6 : SmallN_bw(13) = -4334.0703719484
                        ' An E+08 literal is a Double in scientific notation: 5.43212633012715E+08
                        ' is 543,212,633.012715.
                        CapI_bw(14) = 2 : CapJ_bw(14) = 18 : SmallN_bw(14) = 5.43212633012715E+08
                        CapI_bw(15) = 3 : CapJ_bw(15) = 0 : SmallN_bw(15) = 0.144793408386013
                        CapI_bw(16) = 3 : CapJ_bw(16) = 1 : SmallN_bw(16) = 128.024559637516
                        CapI_bw(17) = 3 : CapJ_bw(17) = 7 : SmallN_bw(17) = -67230.9534071268
                        CapI_bw(18) = 3 : CapJ_bw(18) = 12 : SmallN_bw(18) = 3.36972380095287E+07
                        CapI_bw(19) = 4 : CapJ_bw(19) = 1 : SmallN_bw(19) = -586.63419676272
                        CapI_bw(20) = 4 : CapJ_bw(20) = 16 : SmallN_bw(20) = -2.21403224769889E+10
                        CapI_bw(21) = 5 : CapJ_bw(21) = 1 : SmallN_bw(21) = 1716.06668708389
                        CapI_bw(22) = 5 : CapJ_bw(22) = 12 : SmallN_bw(22) = -5.70817595806302E+08
                        CapI_bw(23) = 6 : CapJ_bw(23) = 1 : SmallN_bw(23) = -3121.09693178482
                        CapI_bw(24) = 6 : CapJ_bw(24) = 8 : SmallN_bw(24) = -2.0784138463301E+06
                        CapI_bw(25) = 6 : CapJ_bw(25) = 18 : SmallN_bw(25) = 3.05605946157786E+12
                        CapI_bw(26) = 7 : CapJ_bw(26) = 1 : SmallN_bw(26) = 3221.57004314333
                        CapI_bw(27) = 7 : CapJ_bw(27) = 16 : SmallN_bw(27) = 3.26810259797295E+11
                        CapI_bw(28) = 8 : CapJ_bw(28) = 1 : SmallN_bw(28) = -1441.04158934487
                        CapI_bw(29) = 8 : CapJ_bw(29) = 3 : SmallN_bw(29) = 410.694867802691
                        CapI_bw(30) = 8 : CapJ_bw(30) = 14 : SmallN_bw(30) = 1.09077066873024E+11
                        CapI_bw(31) = 8 : CapJ_bw(31) = 18 : SmallN_bw(31) = -2.47964654258893E+13
                        CapI_bw(32) = 12 : CapJ_bw(32) = 10 : SmallN_bw(32) = 1.88801906865134E+09
                        CapI_bw(33) = 14 : CapJ_bw(33) = 16 : SmallN_bw(33) = -1.23651009018773E+14

                    Case 3 'Subregion 2c
                        ' Subregion 2c has 31 rows, two fewer than 2b, so code that assumes a
                        ' fixed length across subregions would read past the end. The count must
                        ' be taken from this variable.
                        NumBackwardEqConstantValues = 31

                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        '       I      J         n    
                        CapI_bw(1) = 0 : CapJ_bw(1) = 0 : SmallN_bw(1) = 0.112225607199012
                        CapI_bw(2) = 0 : CapJ_bw(2) = 1 : SmallN_bw(2) = -3.39005953606712
                        CapI_bw(3) = 0 : CapJ_bw(3) = 2 : SmallN_bw(3) = -32.0503911730094
                        CapI_bw(4) = 0 : CapJ_bw(4) = 3 : SmallN_bw(4) = -197.5973051049
                        CapI_bw(5) = 0 : CapJ_bw(5) = 4 : SmallN_bw(5) = -407.693861553446
                        CapI_bw(6) = 0 : CapJ_bw(6) = 8 : SmallN_bw(6) = 13294.3775222331
                        CapI_bw(7) = 1 : CapJ_bw(7) = 0 : SmallN_bw(7) = 1.70846839774007
                        CapI_bw(8) = 1 : CapJ_bw(8) = 2 : SmallN_bw(8) = 37.3694198142245
                        CapI_bw(9) = 1 : CapJ_bw(9) = 5 : SmallN_bw(9) = 3581.44365815434
                        CapI_bw(10) = 1 : CapJ_bw(10) = 8 : SmallN_bw(10) = 423014.446424664
                        CapI_bw(11) = 1 : CapJ_bw(11) = 14 : SmallN_bw(11) = -7.51071025760063E+08
                        CapI_bw(12) = 2 : CapJ_bw(12) = 2 : SmallN_bw(12) = 52.3446127607898
                        CapI_bw(13) = 2 : CapJ_bw(13) = 3 : SmallN_bw(13) = -228.351290812417
                        CapI_bw(14) = 2 : CapJ_bw(14) = 7 : SmallN_bw(14) = -960652.417056937
                        CapI_bw(15) = 2 : CapJ_bw(15) = 10 : SmallN_bw(15) = -8.07059292526074E+07
                        CapI_bw(16) = 2 : CapJ_bw(16) = 18 : SmallN_bw(16) = 1.62698017225669E+12
                        CapI_bw(17) = 3 : CapJ_bw(17) = 0 : SmallN_bw(17) = 0.772465073604171
                        CapI_bw(18) = 3 : CapJ_bw(18) = 5 : SmallN_bw(18) = 46392.9973837746
                        CapI_bw(19) = 3 : CapJ_bw(19) = 8 : SmallN_bw(19) = -1.37317885134128E+07
                        CapI_bw(20) = 3 : CapJ_bw(20) = 16 : SmallN_bw(20) = 1.70470392630512E+12
                        CapI_bw(21) = 3 : CapJ_bw(21) = 18 : SmallN_bw(21) = -2.51104628187308E+13
                        CapI_bw(22) = 4 : CapJ_bw(22) = 18 : SmallN_bw(22) = 3.1774883083552E+13
                        CapI_bw(23) = 5 : CapJ_bw(23) = 1 : SmallN_bw(23) = 53.8685623675312
                        CapI_bw(24) = 5 : CapJ_bw(24) = 4 : SmallN_bw(24) = -55308.9094625169
                        CapI_bw(25) = 5 : CapJ_bw(25) = 6 : SmallN_bw(25) = -1.02861522421405E+06
                        CapI_bw(26) = 5 : CapJ_bw(26) = 14 : SmallN_bw(26) = 2.04249418756234E+12
                        CapI_bw(27) = 6 : CapJ_bw(27) = 8 : SmallN_bw(27) = 2.73918446626977E+08
                        ' At 2.64E+15 this is the largest-magnitude coefficient in the 2c table.
                        ' It pairs with I = 6 and J = 18.
                        CapI_bw(28) = 6 : CapJ_bw(28) = 18 : SmallN_bw(28) = -2.63963146312685E+15
                        CapI_bw(29) = 10 : CapJ_bw(29) = 7 : SmallN_bw(29) = -1.07890854108088E+09
                        CapI_bw(30) = 12 : CapJ_bw(30) = 7 : SmallN_bw(30) = -2.96492620980124E+10
                        CapI_bw(31) = 16 : CapJ_bw(31) = 10 : SmallN_bw(31) = -1.11754907323424E+15

                End Select

            ' Region 3 uses SubRegion codes 4 and 5, not 1 and 2. Passing 1, 2 or 3 here matches
            ' nothing and leaves the previous tables untouched, so the region and subregion codes
            ' must be paired exactly as these cases expect.
            Case 3 'Region 3 property equations (good Option for backward equations)
                Select Case SubRegion

                    Case 4 'Subregion 3a (good Option for backward equations)
                        ' Subregion 3a has 33 rows, the same count as 2b, but different exponents
                        ' and coefficients.
                        NumBackwardEqConstantValues = 33

                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        '       I       J       n 
                        CapI_bw(1) = 0 : CapJ_bw(1) = 0 : SmallN_bw(1) = 7.70889828326934
                        CapI_bw(2) = 0 : CapJ_bw(2) = 1 : SmallN_bw(2) = -26.0835009128688
                        CapI_bw(3) = 0 : CapJ_bw(3) = 5 : SmallN_bw(3) = 267.416218930389
                        CapI_bw(4) = 1 : CapJ_bw(4) = 0 : SmallN_bw(4) = 17.2221089496844
                        CapI_bw(5) = 1 : CapJ_bw(5) = 3 : SmallN_bw(5) = -293.54233214597
                        CapI_bw(6) = 1 : CapJ_bw(6) = 4 : SmallN_bw(6) = 614.135601882478
                        CapI_bw(7) = 1 : CapJ_bw(7) = 8 : SmallN_bw(7) = -61056.2757725674
                        CapI_bw(8) = 1 : CapJ_bw(8) = 14 : SmallN_bw(8) = -6.51272251118219E+07
                        CapI_bw(9) = 2 : CapJ_bw(9) = 6 : SmallN_bw(9) = 73591.9313521937
                        CapI_bw(10) = 2 : CapJ_bw(10) = 16 : SmallN_bw(10) = -1.16646505914191E+10
                        CapI_bw(11) = 3 : CapJ_bw(11) = 0 : SmallN_bw(11) = 35.5267086434461
                        CapI_bw(12) = 3 : CapJ_bw(12) = 2 : SmallN_bw(12) = -596.144543825955
                        CapI_bw(13) = 3 : CapJ_bw(13) = 3 : SmallN_bw(13) = -475.842430145708
                        CapI_bw(14) = 4 : CapJ_bw(14) = 0 : SmallN_bw(14) = 69.6781965359503
                        CapI_bw(15) = 4 : CapJ_bw(15) = 1 : SmallN_bw(15) = 335.674250377312
                        CapI_bw(16) = 4 : CapJ_bw(16) = 4 : SmallN_bw(16) = 25052.6809130882
                        CapI_bw(17) = 4 : CapJ_bw(17) = 5 : SmallN_bw(17) = 146997.380630766
                        ' From this row on the coefficients grow large, up to 7.3E+43 in row 31.
                        ' Results built from them depend on the scaled inputs being small enough
                        ' that the high powers shrink these terms.
                        CapI_bw(18) = 5 : CapJ_bw(18) = 28 : SmallN_bw(18) = 5.38069315091534E+19
                        CapI_bw(19) = 6 : CapJ_bw(19) = 28 : SmallN_bw(19) = 1.43619827291346E+21
                        CapI_bw(20) = 7 : CapJ_bw(20) = 24 : SmallN_bw(20) = 3.64985866165994E+19
                        CapI_bw(21) = 8 : CapJ_bw(21) = 1 : SmallN_bw(21) = -2547.41561156775
                        CapI_bw(22) = 10 : CapJ_bw(22) = 32 : SmallN_bw(22) = 2.40120197096563E+27
                        CapI_bw(23) = 10 : CapJ_bw(23) = 36 : SmallN_bw(23) = -3.93847464679496E+29
                        CapI_bw(24) = 14 : CapJ_bw(24) = 22 : SmallN_bw(24) = 1.47073407024852E+24
                        CapI_bw(25) = 18 : CapJ_bw(25) = 28 : SmallN_bw(25) = -4.26391250432059E+31
                        CapI_bw(26) = 20 : CapJ_bw(26) = 36 : SmallN_bw(26) = 1.94509340621077E+38
                        CapI_bw(27) = 22 : CapJ_bw(27) = 16 : SmallN_bw(27) = 6.66212132114896E+23
                        CapI_bw(28) = 22 : CapJ_bw(28) = 28 : SmallN_bw(28) = 7.06777016552858E+33
                        CapI_bw(29) = 24 : CapJ_bw(29) = 36 : SmallN_bw(29) = 1.75563621975576E+41
                        CapI_bw(30) = 28 : CapJ_bw(30) = 16 : SmallN_bw(30) = 1.08408607429124E+28
                        CapI_bw(31) = 28 : CapJ_bw(31) = 36 : SmallN_bw(31) = 7.30872705175151E+43
                        CapI_bw(32) = 32 : CapJ_bw(32) = 10 : SmallN_bw(32) = 1.5914584739887E+24
                        CapI_bw(33) = 32 : CapJ_bw(33) = 28 : SmallN_bw(33) = 3.77121605943324E+40

                    Case 5 'Subregion 3b (good Option for backward equations)
                        ' Subregion 3b has 35 rows, the longest table in this routine.
                        NumBackwardEqConstantValues = 35

                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)

                        '       I      J       n
                        CapI_bw(1) = -12 : CapJ_bw(1) = 2 : SmallN_bw(1) = 1.25244360717979E-13
                        CapI_bw(2) = -12 : CapJ_bw(2) = 10 : SmallN_bw(2) = -0.0126599322553713
                        CapI_bw(3) = -12 : CapJ_bw(3) = 12 : SmallN_bw(3) = 5.06878030140626
                        CapI_bw(4) = -12 : CapJ_bw(4) = 14 : SmallN_bw(4) = 31.7847171154202
                        CapI_bw(5) = -12 : CapJ_bw(5) = 20 : SmallN_bw(5) = -391041.161399932
                        CapI_bw(6) = -10 : CapJ_bw(6) = 2 : SmallN_bw(6) = -9.75733406392044E-11
                        CapI_bw(7) = -10 : CapJ_bw(7) = 10 : SmallN_bw(7) = -18.6312419488279
                        CapI_bw(8) = -10 : CapJ_bw(8) = 14 : SmallN_bw(8) = 510.973543414101
                        CapI_bw(9) = -10 : CapJ_bw(9) = 18 : SmallN_bw(9) = 373847.005822362
                        CapI_bw(10) = -8 : CapJ_bw(10) = 2 : SmallN_bw(10) = 2.99804024666572E-08
                        CapI_bw(11) = -8 : CapJ_bw(11) = 8 : SmallN_bw(11) = 20.0544393820342
                        CapI_bw(12) = -6 : CapJ_bw(12) = 2 : SmallN_bw(12) = -4.98030487662829E-06
                        CapI_bw(13) = -6 : CapJ_bw(13) = 6 : SmallN_bw(13) = -10.230180636003
                        CapI_bw(14) = -6 : CapJ_bw(14) = 7 : SmallN_bw(14) = 55.2819126990325
                        CapI_bw(15) = -6 : CapJ_bw(15) = 8 : SmallN_bw(15) = -206.211367510878
                        CapI_bw(16) = -5 : CapJ_bw(16) = 10 : SmallN_bw(16) = -7940.12232324823
                        CapI_bw(17) = -4 : CapJ_bw(17) = 4 : SmallN_bw(17) = 7.82248472028153
                        CapI_bw(18) = -4 : CapJ_bw(18) = 5 : SmallN_bw(18) = -58.6544326902468
                        CapI_bw(19) = -4 : CapJ_bw(19) = 8 : SmallN_bw(19) = 3550.73647696481
                        CapI_bw(20) = -3 : CapJ_bw(20) = 1 : SmallN_bw(20) = -0.000115303107290162
                        CapI_bw(21) = -3 : CapJ_bw(21) = 3 : SmallN_bw(21) = -1.75092403171802
                        CapI_bw(22) = -3 : CapJ_bw(22) = 5 : SmallN_bw(22) = 257.98168774816
                        CapI_bw(23) = -3 : CapJ_bw(23) = 6 : SmallN_bw(23) = -727.048374179467
                        ' Row 24 is the first 3b row with J = 0. Rows 24 and 26 are the only 3b
                        ' rows whose term does not depend on the second variable.
                        CapI_bw(24) = -2 : CapJ_bw(24) = 0 : SmallN_bw(24) = 0.000121644822609198
                        CapI_bw(25) = -2 : CapJ_bw(25) = 1 : SmallN_bw(25) = 0.0393137871762692
                        CapI_bw(26) = -1 : CapJ_bw(26) = 0 : SmallN_bw(26) = 0.00704181005909296
                        CapI_bw(27) = 0 : CapJ_bw(27) = 3 : SmallN_bw(27) = -82.910820069811
                        CapI_bw(28) = 2 : CapJ_bw(28) = 0 : SmallN_bw(28) = -0.26517881813125
                        CapI_bw(29) = 2 : CapJ_bw(29) = 1 : SmallN_bw(29) = 13.7531682453991
                        CapI_bw(30) = 5 : CapJ_bw(30) = 0 : SmallN_bw(30) = -52.2394090753046
                        CapI_bw(31) = 6 : CapJ_bw(31) = 1 : SmallN_bw(31) = 2405.56298941048
                        CapI_bw(32) = 8 : CapJ_bw(32) = 1 : SmallN_bw(32) = -22736.1631268929
                        CapI_bw(33) = 10 : CapJ_bw(33) = 1 : SmallN_bw(33) = 89074.6343932567
                        CapI_bw(34) = 14 : CapJ_bw(34) = 3 : SmallN_bw(34) = -2.39234565822486E+07
                        ' The table ends at row 35, which matches the count set above, so no slot
                        ' between 1 and 35 is left at its ReDim default of zero.
                        CapI_bw(35) = 14 : CapJ_bw(35) = 7 : SmallN_bw(35) = 5.68795808129714E+09

                End Select

        End Select

    End Sub

#End Region

#Region "  Miscellaneous Property Functions  "

    Private Function GetT23_HSBoundary(ByRef Enthalpy As Double, ByRef Entropy As Double) As Double

        ' The temperature of region 3 at the HS boundary with region 2

        If (EXE_Mode = True) Then On Error Resume Next

        ' The arrays are declared with bounds 0 to 25 but filled and summed from 1 to 25 only.
        ' Index 0 keeps its default of zero and never enters the sum.
        Dim J(0 To 25) As Integer, I(0 To 25) As Integer, N(0 To 25) As Double, i1 As Integer, Temp_R3 As Double

        I(1) = -12
        I(2) = -10
        I(3) = -8
        I(4) = -4
        I(5) = -3
        I(6) = -2
        I(7) = -2
        I(8) = -2
        I(9) = -2
        I(10) = 0
        I(11) = 1
        I(12) = 1
        I(13) = 1
        I(14) = 3
        I(15) = 3
        I(16) = 5
        I(17) = 6
        I(18) = 6
        I(19) = 8
        I(20) = 8
        I(21) = 8
        I(22) = 12
        I(23) = 12
        I(24) = 14
        I(25) = 14

        J(1) = 10
        J(2) = 8
        J(3) = 3
        J(4) = 4
        J(5) = 3
        ' Negative J exponents appear as well, down to -12, so the same applies to the entropy
        ' term. An Entropy of exactly 4.5792 makes (Entropy / 5.3 - 0.864) zero.
        J(6) = -6
        J(7) = 2
        J(8) = 3
        J(9) = 4
        ' Row 10 has I = 0 and J = 0, so it adds N(10) = 1.48039650824546 to the sum whatever the
        ' inputs are.
        J(10) = 0
        J(11) = -3
        J(12) = -2
        J(13) = 10
        J(14) = -2
        J(15) = -1
        J(16) = -5
        J(17) = -6
        J(18) = -3
        J(19) = -8
        J(20) = -2
        J(21) = -1
        J(22) = -12
        J(23) = -1
        J(24) = -12
        J(25) = 1

        N(1) = 0.00062909626082981
        N(2) = -0.000823453502583165
        N(3) = 5.15446951519474E-08
        N(4) = -1.17565945784945
        N(5) = 3.48519684726192
        N(6) = -5.07837382408313E-12
        N(7) = -2.84637670005479
        N(8) = -2.36092263939673
        N(9) = 6.01492324973779
        N(10) = 1.48039650824546
        N(11) = 0.000360075182221907
        N(12) = -0.0126700045009952
        ' Large coefficients such as this one are paired with high positive exponents (here J =
        ' 10). For typical inputs the scaled entropy term is below 1, so raising it to the tenth
        ' power keeps the product small.
        N(13) = -1221843.32521413
        N(14) = 0.149276502463272
        N(15) = 0.698733471798484
        N(16) = -0.0252207040114321
        N(17) = 0.0147151930985213
        N(18) = -1.08618917681849
        N(19) = -0.000936875039816322
        N(20) = 81.9877897570217
        N(21) = -182.041861521835
        N(22) = 0.00000261907376402688
        N(23) = -29162.6417025961
        N(24) = 0.0000140660774926165
        N(25) = 7832370.62349385

        ' The running sum starts at zero. Each loop pass adds one row's term, and because addition
        ' is commutative the row order does not change the result.
        Temp_R3 = 0#
        For i1 = 1 To 25
            ' Negative bases are allowed because every exponent is a whole number. For example,
            ' Enthalpy 2400 gives 2400 / 3000 - 0.727 = 0.073, and Entropy 4.7 gives 4.7 / 5.3 -
            ' 0.864 ≈ 0.0228. Row 10 then contributes 1.4804 and row 1 contributes 0.000629 ×
            ' 0.073^-12 × 0.0228^10.
            Temp_R3 = Temp_R3 + N(i1) * ( _
            ((Enthalpy / 3000#) - 0.727) ^ I(i1)) * ( _
            ((Entropy / 5.3) - 0.864) ^ J(i1))
        Next i1

        ' Scales the dimensionless sum by 900. Row 10 alone would therefore contribute 900 ×
        ' 1.4804 ≈ 1332.4 to the returned temperature.
        Temp_R3 = 900# * Temp_R3

        ' The result is returned through the function name. If an error was skipped under
        ' EXE_Mode, the value is whatever Temp_R3 held at that point, which may be infinity or NaN
        ' if a term overflowed.
        GetT23_HSBoundary = Temp_R3

    End Function

#End Region

End Module
