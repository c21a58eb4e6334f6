Option Strict Off
Option Explicit On

Partial Module ASMEMod97

    ''' <summary>
    ''' Loads one coefficient table into the shared arrays CapI_bw, CapJ_bw and SmallN_bw (or
    ''' CapIreal_bw) and sets NumBackwardEqConstantValues to its length. CurrentRegion, Prop and
    ''' SubRegion together pick the table. Every successful load replaces whatever the previous call
    ''' loaded, so a caller must finish evaluating one table before asking for another. Any
    ''' combination not matched below changes nothing: the arrays and the count keep the previous
    ''' call's values.
    ''' </summary>
    Private Sub SetTemperatureBackwardEquationConstantValues(ByVal CurrentRegion As Integer, ByVal Prop As Integer, Optional ByVal SubRegion As Integer = 0)
        'initialize global variable(s)
        'include error handling
        If EXE_Mode Then
            ' The handler is installed only in EXE_Mode, and it then stays active for the rest of
            ' the sub. In any other mode there is no handler, so a runtime error here propagates
            ' to the caller.
            On Error Resume Next 'ignore on error
        End If

        ' Each region numbers its sub-regions differently. Region 1 ignores SubRegion, region 2
        ' accepts 1 to 3, and region 3 accepts 4 and 5. The default SubRegion of 0 therefore only
        ' loads anything for region 1.
        Select Case CurrentRegion
            ' Region 1 holds two 20-row tables, one for Prop 3 and one for Prop 6. Both have the
            ' same length, so NumBackwardEqConstantValues reads 20 after either load, and the
            ' count alone cannot tell a reader which of them is in the arrays.
            Case 1
                ' Prop is matched against 3, 4, 5 and 6 only. This inner Select has no Case Else,
                ' so any other Prop, such as 1 or 7, runs no statement, reaches End Select and
                ' leaves the sub with the shared state untouched.
                Select Case Prop
                    ' The rows are written in blocks: all twenty CapI_bw values first, then all
                    ' twenty CapJ_bw values, then all twenty SmallN_bw values. Row k is therefore
                    ' spread over three lines, one in each block, that share the index k.
                    Case 3 'temperature vs enthalpy and pressure
                        ' The count must equal the highest index filled below. ReDim X(20) gives
                        ' indices 0 to 20, so slot 0 is left at its default of zero and is not
                        ' part of the table. A reader must loop from 1 to
                        ' NumBackwardEqConstantValues.
                        NumBackwardEqConstantValues = 20
                        ' ReDim without Preserve discards the old contents, so all three arrays
                        ' are rebuilt together. Entry k of CapI_bw, CapJ_bw and SmallN_bw belong
                        ' together. Adding or removing a row means changing all three arrays and
                        ' the count in step.
                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ' All three arrays are sized from the one count, so their upper bounds
                        ' stay equal and a loop from 1 to NumBackwardEqConstantValues stays in
                        ' range for every array. Sizing one array from a literal instead would let
                        ' the bounds drift apart.
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)
                        ' Row 1 of this table combines CapI_bw 0, CapJ_bw 0 and SmallN_bw about
                        ' -238.72. Row 5 combines CapI_bw 0, CapJ_bw 22 and SmallN_bw about
                        ' -1.53E-04. Every row is read the same way, through the index the three
                        ' arrays share.
                        CapI_bw(1) = 0
                        CapI_bw(2) = 0
                        CapI_bw(3) = 0
                        CapI_bw(4) = 0
                        CapI_bw(5) = 0
                        CapI_bw(6) = 0
                        ' CapI_bw is grouped. Rows 1 to 6 hold 0, rows 7 to 13 hold 1, rows 14 and
                        ' 15 hold 2, rows 16 and 17 hold 3, and rows 18, 19 and 20 hold 4, 5 and
                        ' 6. In this table the value never decreases from one row to the next.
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
                        ' CapJ_bw rises inside each CapI_bw group, so the rows are sorted by the
                        ' pair (CapI_bw, CapJ_bw). For example, the CapI_bw 1 group runs 0, 1, 2,
                        ' 3, 4, 10, 32 over rows 7 to 13, and row 14 starts the next group at (2,
                        ' 10). To keep this order, a new row goes at its sorted place, and every
                        ' later index in all three blocks moves up by one.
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
                        ' CapJ_bw 32 is the largest exponent in this table. It appears in rows 6,
                        ' 13, 15, 17, 18, 19 and 20, which are the last rows of the groups for
                        ' CapI_bw 0 to 6.
                        CapJ_bw(13) = 32
                        CapJ_bw(14) = 10
                        CapJ_bw(15) = 32
                        CapJ_bw(16) = 10
                        CapJ_bw(17) = 32
                        CapJ_bw(18) = 32
                        CapJ_bw(19) = 32
                        CapJ_bw(20) = 32
                        ' SmallN_bw is filled in the same row order. Row 1 takes about -238.72 and
                        ' row 20 takes about -1.50E-17, a drop of roughly nineteen orders of
                        ' magnitude. The three smallest values are on rows 18 to 20, where CapI_bw
                        ' is 4, 5 and 6.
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
                        SmallN_bw(14) = -2.5858641282073E-05
                        SmallN_bw(15) = -4.0644363084799E-09
                        SmallN_bw(16) = 6.6456186191635E-08
                        SmallN_bw(17) = 8.0670734103027E-11
                        SmallN_bw(18) = -9.3477771213947E-13
                        SmallN_bw(19) = 5.8265442020601E-15
                        ' Row 20 is the last index the ReDim allows. A write to index 21 would
                        ' raise an index-out-of-range error. Outside EXE_Mode that error reaches
                        ' the caller. In EXE_Mode, On Error Resume Next skips the statement and
                        ' carries on, so the extra value would be lost without notice.
                        SmallN_bw(20) = -1.5020185953503E-17

                    ' Prop 4 and Prop 5 load nothing for region 1. The shared arrays and count
                    ' keep their previous values.
                    Case 4
                    ' The sub returns no value and sets no flag, so the call itself cannot tell
                    ' the caller whether a table was loaded. A load shows only in a changed count
                    ' and changed arrays; when nothing runs, they are simply the previous ones.
                    Case 5

                    ' No SubRegion check is made here. Whatever SubRegion is passed, this one
                    ' 20-entry table is loaded.
                    Case 6
                        ' Prop 6 in region 1 reuses the same three arrays as Prop 3. Loading it
                        ' overwrites the Prop 3 rows completely, because each ReDim below discards
                        ' the old contents before the new rows are written.
                        NumBackwardEqConstantValues = 20
                        ReDim CapI_bw(NumBackwardEqConstantValues)
                        ReDim CapJ_bw(NumBackwardEqConstantValues)
                        ReDim SmallN_bw(NumBackwardEqConstantValues)
                        ' CapI_bw groups here: rows 1 to 6 hold 0, rows 7 to 12 hold 1, rows 13 to
                        ' 17 hold 2, rows 18 and 19 hold 3, and row 20 holds 4. The highest
                        ' CapI_bw is 4, against 6 in the Prop 3 table of this region.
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
                        ' Each of the first three CapI_bw groups opens with CapJ_bw 0, 1, 2, and
                        ' every group closes on 31 or 32, so the rows stay sorted by (CapI_bw,
                        ' CapJ_bw). For example, rows 13 to 17 run (2, 0), (2, 1), (2, 2), (2, 9),
                        ' (2, 31).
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
                        ' Row 1 pairs (0, 0) with about 174.78, the largest magnitude in this
                        ' table. Rows 1 to 4 of the CapI_bw 0 group carry magnitudes between about
                        ' 0.33 and 174.78. Rows 5 and 6 of the same group, with CapJ_bw 11 and 31,
                        ' drop to about 1.9E-07 and 2.5E-23.
                        SmallN_bw(1) = 174.78268058307
                        SmallN_bw(2) = 34.806930892873
                        SmallN_bw(3) = 6.5292584978455
                        SmallN_bw(4) = 0.33039981775489
                        SmallN_bw(5) = -1.9281382923196E-07
                        ' The coefficients in this table range from about 1.7E+02 down to about
                        ' 3E-31, with the smallest ones on the terms with the largest CapJ_bw.
                        ' Keep every written digit, because the large exponents amplify any change
                        ' to these values.
                        SmallN_bw(6) = -2.4909197244573E-23
                        ' Rows 7 to 12 form the CapI_bw 1 group. Their magnitudes fall row by row,
                        ' from about 0.26 at CapJ_bw 0 to about 1.7E-24 at CapJ_bw 31, the same
                        ' shape as the CapI_bw 0 group above.
                        SmallN_bw(7) = -0.26107636489332
                        SmallN_bw(8) = 0.22592965981586
                        SmallN_bw(9) = -0.064256463395226
                        SmallN_bw(10) = 0.0078876289270526
                        SmallN_bw(11) = 3.5672110607366E-10
                        SmallN_bw(12) = 1.7332496994895E-24
                        ' Rows 13 to 17 belong to CapI_bw 2, and rows 18 to 20 belong to CapI_bw 3
                        ' and 4. Row 19, for example, pairs (3, 32) with about 7.8E-29.
                        SmallN_bw(13) = 0.00056608900654837
                        SmallN_bw(14) = -0.00032635483139717
                        SmallN_bw(15) = 4.4778286690632E-05
                        SmallN_bw(16) = -5.1322156908507E-10
                        SmallN_bw(17) = -4.2522657042207E-26
                        SmallN_bw(18) = 2.6400441360689E-13
                        SmallN_bw(19) = 7.8124600459723E-29
                        ' Row 20 closes the table at the index set by the count of 20. It pairs
                        ' (4, 32) with about -3.07E-31, the smallest magnitude written in this
                        ' sub.
                        SmallN_bw(20) = -3.0732199903668E-31

                End Select
            ' With SubRegion left at its default of 0, none of the cases below match and nothing
            ' is loaded.
            Case 2

                ' Region 2 matches the same Prop values as region 1, but Prop 3 and Prop 6 each
                ' branch again on SubRegion. As in region 1, a Prop other than 3 to 6 has no Case
                ' and loads nothing.
                Select Case Prop
                    Case 3 'temperature vs enthalpy and pressure
                        ' SubRegion picks one of three separate tables purely by the number
                        ' passed. Nothing here looks at any other input to confirm that choice, so
                        ' passing the right sub-region is up to the caller.
                        Select Case SubRegion
                            Case 1
                                ' Sub-region 1 has 34 entries, sub-region 2 has 38, and sub-region
                                ' 3 has 23. Each count sizes its own ReDim, and the fill lines
                                ' must stop at that same index.
                                NumBackwardEqConstantValues = 34
                                ' ReDim without Preserve allocates a fresh, zero-filled array. If
                                ' the previous load was a 20-row region 1 table, CapI_bw grows
                                ' from upper bound 20 to 34, and none of the old 20 rows survive
                                ' into the new array.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: rows 1 to 6 hold 0, rows 7 to 15 hold 1, rows 16
                                ' to 23 hold 2, rows 24 and 25 hold 3, rows 26 to 28 hold 4, rows
                                ' 29 to 31 hold 5, rows 32 and 33 hold 6, and row 34 holds 7. The
                                ' group sizes 6, 9, 8, 2, 3, 3, 2 and 1 add up to the count of 34.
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
                                ' CapJ_bw rises inside every CapI_bw group, which keeps the rows
                                ' sorted by (CapI_bw, CapJ_bw). The CapI_bw 2 group, rows 16 to
                                ' 23, runs 0, 2, 7, 36, 38, 40, 42, 44. The highest CapJ_bw in the
                                ' table, 44, closes five of the eight groups.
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
                                ' Row 1 pairs (0, 0) with about 1089.9. Row 15, the last of the
                                ' CapI_bw 1 group, pairs (1, 44) with about 252266.4. Unlike in
                                ' the region 1 tables, a row with a high CapJ_bw can carry a large
                                ' coefficient here.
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
                                ' These coefficients reach about 3.6E+09 and sit on terms with
                                ' CapJ_bw from 36 to 44. Their contribution depends on the full
                                ' precision of both the coefficient and the exponent.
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
                                ' Row 34 is the only row with CapI_bw 7 and pairs (7, 28) with
                                ' about -62.46. It is the last index the count of 34 allows.
                                SmallN_bw(34) = -62.459855192507

                            ' Sub-region 2 holds 38 rows, the longest table for Prop 3. Its ReDims
                            ' raise the upper bound to 38, so code reading the table has to go by
                            ' NumBackwardEqConstantValues rather than a fixed length.
                            Case 2
                                NumBackwardEqConstantValues = 38
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: rows 1 to 8 hold 0, rows 9 to 16 hold 1, rows 17
                                ' to 20 hold 2, rows 21 to 24 hold 3, rows 25 to 30 hold 4, and
                                ' rows 31 to 33 hold 5. Row 34 holds 6, rows 35 and 36 hold 7, and
                                ' rows 37 and 38 hold 9. No row has CapI_bw 8.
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
                                ' Every CapJ_bw value in this table comes from the set 0, 1, 2, 6,
                                ' 8, 12, 18, 24, 28, 40, and it rises inside each CapI_bw group.
                                ' For example, rows 25 to 30, the CapI_bw 4 group, run 2, 12, 18,
                                ' 24, 28, 40.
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
                                ' Row 1 pairs (0, 0) with about 1489.5, the largest coefficient in
                                ' this table. Row 38 pairs (9, 40) with about 8.7E-15. Row 37, at
                                ' (9, 1), carries about -1.76E-18, the smallest magnitude here.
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
                                SmallN_bw(20) = 7.1280351959551E-05
                                SmallN_bw(21) = 0.00011032831789999
                                SmallN_bw(22) = 0.00018955248387902
                                SmallN_bw(23) = 0.0030891541160537
                                SmallN_bw(24) = 0.0013555504554949
                                SmallN_bw(25) = 2.8640237477456E-07
                                SmallN_bw(26) = -1.0779857357512E-05
                                SmallN_bw(27) = -7.6462712454814E-05
                                SmallN_bw(28) = 1.4052392818316E-05
                                SmallN_bw(29) = -3.1083814331434E-05
                                SmallN_bw(30) = -1.0302738212103E-06
                                SmallN_bw(31) = 2.821728163504E-07
                                SmallN_bw(32) = 1.2704902271945E-06
                                SmallN_bw(33) = 7.3803353468292E-08
                                SmallN_bw(34) = -1.1030139238909E-08
                                SmallN_bw(35) = -8.1456365207833E-14
                                SmallN_bw(36) = -2.5180545682962E-11
                                SmallN_bw(37) = -1.7565233969407E-18
                                SmallN_bw(38) = 8.6934156344163E-15

                            ' Sub-region 3 holds 23 rows, the shortest Prop 3 table in region 2.
                            ' Loading it after sub-region 2 shrinks the upper bound of every array
                            ' from 38 to 23, so indices 24 to 38 no longer exist.
                            Case 3
                                NumBackwardEqConstantValues = 23
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' This table starts with negative CapI_bw values, down to -7. Code
                                ' that evaluates these arrays must accept negative exponents as
                                ' well as positive ones.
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
                                ' Rows 16 to 23 all hold CapI_bw 6, the largest value in this
                                ' table. CapI_bw goes from 2 in row 15 straight to 6, and no row
                                ' uses 3, 4 or 5.
                                CapI_bw(16) = 6
                                CapI_bw(17) = 6
                                CapI_bw(18) = 6
                                CapI_bw(19) = 6
                                CapI_bw(20) = 6
                                CapI_bw(21) = 6
                                CapI_bw(22) = 6
                                CapI_bw(23) = 6
                                ' CapJ_bw rises inside each CapI_bw group, so the rows are sorted
                                ' by (CapI_bw, CapJ_bw). The negative groups hold two rows each,
                                ' such as (-7, 0), (-7, 4) and (-6, 0), (-6, 2). The CapI_bw 6
                                ' group runs 0, 1, 4, 10, 12, 16, 20, 22.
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
                                ' The leading coefficients here are around 1E+12 while the
                                ' trailing ones are around 1E-13. The table spans roughly 25
                                ' orders of magnitude.
                                SmallN_bw(1) = -3236839855524.2
                                ' Row 2 pairs (-7, 4) with about 7.3E+12, the largest coefficient
                                ' in this table. The largest value in each group falls as CapI_bw
                                ' rises, from about 7.3E+12 at -7 to about 11 at CapI_bw 1.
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
                                ' In the CapI_bw 6 group, rows 16 to 23, the magnitudes rise with
                                ' CapJ_bw row by row. They go from about 1.5E-13 at CapJ_bw 0 to
                                ' about 1.3E-03 at CapJ_bw 22.
                                SmallN_bw(16) = 1.4559115658698E-13
                                SmallN_bw(17) = 1.126159740723E-12
                                SmallN_bw(18) = -1.7804982240686E-11
                                SmallN_bw(19) = 1.2324579690832E-07
                                SmallN_bw(20) = -1.1606921130984E-06
                                SmallN_bw(21) = 2.7846367088554E-05
                                SmallN_bw(22) = -0.00059270038474176
                                ' Row 23 is the last index for this table's count of 23 and pairs
                                ' (6, 22) with about 1.29E-03.
                                SmallN_bw(23) = 0.0012918582991878

                            ' A SubRegion outside 1 to 3 falls through here and leaves the shared
                            ' arrays as they were.
                            Case Else
                        End Select
                    ' Prop 4 and Prop 5 load nothing for region 2 either.
                    Case 4
                    Case 5
                    ' Prop 6 in region 2 also branches on SubRegion 1 to 3, but its tables hold
                    ' 46, 44 and 30 rows, against 34, 38 and 23 for Prop 3. A size taken from one
                    ' Prop cannot stand in for the other.
                    Case 6
                        ' For Prop 6 in region 2, sub-region 1 stores its first exponents in
                        ' CapIreal_bw, while sub-regions 2 and 3 use CapI_bw. Code that evaluates
                        ' this table must pick the array to match SubRegion.
                        Select Case SubRegion
                            ' Row k of this table is CapIreal_bw(k), CapJ_bw(k) and SmallN_bw(k).
                            ' Any CapI_bw values present at this point come from whichever table
                            ' was loaded before, and are not part of this one.
                            Case 1
                                ' The count is set to 46, but only CapIreal_bw, CapJ_bw and
                                ' SmallN_bw are resized. CapI_bw keeps its size from the last
                                ' load. For example, after a region 1 load its upper bound is 20,
                                ' so reading CapI_bw up to 46 with this count would run past its
                                ' end.
                                NumBackwardEqConstantValues = 46
                                ' This is the only ReDim of CapIreal_bw in this sub, so this
                                ' branch is the only one here that sizes or fills it.
                                ReDim CapIreal_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' These exponents run from -1.5 to 1.5 in steps of 0.25. That is
                                ' why they cannot be held the way the whole-number CapI_bw values
                                ' are.
                                CapIreal_bw(1) = -1.5
                                ' CapIreal_bw groups: -1.5 in rows 1 to 6, -1.25 in rows 7 to 9,
                                ' -1.0 in rows 10 to 15, -0.75 in rows 16 and 17, -0.5 in rows 18
                                ' to 21, and -0.25 in rows 22 to 25. Then come 0.25 in rows 26 to
                                ' 29, 0.5 in rows 30 to 36, 0.75 in rows 37 to 40, and two rows
                                ' each of 1.0, 1.25 and 1.5. No row holds 0.
                                CapIreal_bw(2) = -1.5
                                CapIreal_bw(3) = -1.5
                                CapIreal_bw(4) = -1.5
                                CapIreal_bw(5) = -1.5
                                CapIreal_bw(6) = -1.5
                                CapIreal_bw(7) = -1.25
                                CapIreal_bw(8) = -1.25
                                CapIreal_bw(9) = -1.25
                                CapIreal_bw(10) = -1.0
                                CapIreal_bw(11) = -1.0
                                CapIreal_bw(12) = -1.0
                                CapIreal_bw(13) = -1.0
                                CapIreal_bw(14) = -1.0
                                CapIreal_bw(15) = -1.0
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
                                CapIreal_bw(41) = 1.0
                                CapIreal_bw(42) = 1.0
                                CapIreal_bw(43) = 1.25
                                CapIreal_bw(44) = 1.25
                                CapIreal_bw(45) = 1.5
                                CapIreal_bw(46) = 1.5
                                ' Every CapJ_bw value up to entry 25 is negative, down to -27. The
                                ' positive values start at entry 26, together with the positive
                                ' CapIreal_bw values.
                                CapJ_bw(1) = -24
                                ' CapJ_bw rises inside each CapIreal_bw group, so the rows stay
                                ' sorted by the pair. The -1.0 group, rows 10 to 15, runs -26,
                                ' -21, -17, -16, -9, -8. The 0.5 group, rows 30 to 36, runs 0, 1,
                                ' 5, 6, 10, 14, 16.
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
                                ' Row 26 is the first row where neither exponent is negative,
                                ' pairing 0.25 with CapJ_bw 1. Rows 26 to 46 use CapJ_bw values
                                ' from 0 to 18.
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
                                ' Row 1 pairs (-1.5, -24) with about -392359.8. The largest
                                ' magnitudes, up to about 5.2E+05 in row 2, sit on rows with
                                ' negative exponents. From row 26 on, the magnitudes stay below
                                ' about 340.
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
                                SmallN_bw(29) = -4.3124428414893E-05
                                SmallN_bw(30) = 166.53791356412
                                SmallN_bw(31) = -139.86292055898
                                SmallN_bw(32) = -0.78849547999872
                                SmallN_bw(33) = 0.072132411753872
                                SmallN_bw(34) = -0.0059754839398283
                                SmallN_bw(35) = -1.2141358953904E-05
                                SmallN_bw(36) = 2.3227096733871E-07
                                SmallN_bw(37) = -10.538463566194
                                SmallN_bw(38) = 2.0718925496502
                                SmallN_bw(39) = -0.072193155260427
                                SmallN_bw(40) = 2.074988708112E-07
                                SmallN_bw(41) = -0.018340657911379
                                SmallN_bw(42) = 2.9036272348696E-07
                                SmallN_bw(43) = 0.21037527893619
                                SmallN_bw(44) = 0.00025681239729999
                                SmallN_bw(45) = -0.012799002933781
                                ' Row 46 pairs (1.5, 18) with about -8.2E-06 and is the last index
                                ' for the count of 46.
                                SmallN_bw(46) = -8.2198102652018E-06

                            ' Going back to CapI_bw does not clear CapIreal_bw. It still holds the
                            ' 46 entries from the last sub-region 1 load, if there was one.
                            Case 2
                                ' The table has 44 entries. CapI_bw runs from -6 to 5, grouped in
                                ' ascending order.
                                NumBackwardEqConstantValues = 44
                                ' This ReDim sets the upper bound of CapI_bw to 44 whatever its
                                ' previous size was, including a size left over from a load that
                                ' did not resize CapI_bw.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: two rows each of -6 and -5, three of -4, four
                                ' each of -3 and -2, five of -1, seven of 0, and six of 1. Then
                                ' come three rows each of 2 and 3, two of 4 and three of 5. These
                                ' group sizes add up to the count of 44.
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
                                ' Every CapI_bw group opens with CapJ_bw 0 and rises from there,
                                ' so the rows are sorted by (CapI_bw, CapJ_bw). The largest
                                ' CapJ_bw is 12, in row 11 at (-3, 12). The groups for CapI_bw 2
                                ' to 5 use no value above 5.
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
                                ' Row 1 pairs (-6, 0) with about 316876.7. Row 3 pairs (-5, 0)
                                ' with about -398594.0, the largest magnitude in this table. The
                                ' magnitudes shrink toward the positive CapI_bw rows, down to
                                ' about 1.6E-09 in row 44.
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
                                SmallN_bw(37) = 0.0017296691702411
                                SmallN_bw(38) = -0.00038556050844504
                                SmallN_bw(39) = -3.5017712292608E-05
                                SmallN_bw(40) = -1.4566393631492E-05
                                SmallN_bw(41) = 5.6420857267269E-06
                                SmallN_bw(42) = 4.1286150074605E-08
                                SmallN_bw(43) = -2.0684671118824E-08
                                ' Row 44 pairs (5, 2) with about 1.64E-09 and ends the table at
                                ' the count of 44.
                                SmallN_bw(44) = 1.6409393674725E-09

                            ' Sub-region 3 of Prop 6 holds 30 rows. Switching to it from
                            ' sub-region 2 shrinks the upper bound of all three arrays from 44 to
                            ' 30.
                            Case 3
                                ' The table has 30 entries. CapI_bw runs from -2 to 7, grouped in
                                ' ascending order.
                                NumBackwardEqConstantValues = 30
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: -2 in rows 1 and 2, -1 in row 3, 0 in rows 4 to
                                ' 7, and 1 in rows 8 to 11. Rows 12 to 23 hold three rows each of
                                ' 2, 3, 4 and 5. Then 6 fills rows 24 and 25, and 7 fills rows 26
                                ' to 30.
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
                                ' Every CapI_bw group opens with CapJ_bw 0 and rises. No CapJ_bw
                                ' here exceeds 5, the lowest top exponent of any table in this
                                ' sub. For example, rows 26 to 30 run (7, 0), (7, 1), (7, 3), (7,
                                ' 4), (7, 5).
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
                                ' Row 1 pairs (-2, 0) with about 909.7. Row 2 pairs (-2, 1) with
                                ' about 2404.6, the largest magnitude in this table. The CapI_bw 7
                                ' rows at the end carry magnitudes between about 6E-12 and
                                ' 1.6E-10.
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
                                SmallN_bw(18) = -7.6155864584577E-05
                                SmallN_bw(19) = 0.00022440342919332
                                SmallN_bw(20) = -1.2561095013413E-05
                                SmallN_bw(21) = 6.3323132660934E-07
                                SmallN_bw(22) = -2.0541989675375E-06
                                SmallN_bw(23) = 3.6405370390082E-08
                                SmallN_bw(24) = -2.9759897789215E-09
                                SmallN_bw(25) = 1.0136618529763E-08
                                SmallN_bw(26) = 5.9925719692351E-12
                                SmallN_bw(27) = -2.0677870105164E-11
                                SmallN_bw(28) = -2.0874278181886E-11
                                SmallN_bw(29) = 1.0162166825088999E-10
                                ' Row 30 pairs (7, 5) with about -1.64E-10 and closes the table at
                                ' the count of 30.
                                SmallN_bw(30) = -1.6429828281347E-10

                            ' A SubRegion outside 1 to 3 for Prop 6 loads nothing.
                            Case Else
                        End Select
                End Select
            ' Region 3 only recognises SubRegion 4 and 5. Passing 1, 2 or 3 here matches Case Else
            ' and loads nothing.
            Case 3
                ' Region 3 holds two tables each for Prop 3 and Prop 6, four in all. Every one of
                ' them fills CapI_bw and none of them touches CapIreal_bw.
                Select Case Prop
                    Case 3 'temperature vs enthalpy and pressure
                        ' For Prop 3, SubRegion 4 yields 31 rows and SubRegion 5 yields 33, so
                        ' after a Prop 3 call the count tells the two apart.
                        Select Case SubRegion
                            Case 4
                                ' The table has 31 entries. CapI_bw is symmetric in range, from
                                ' -12 to 12, with eight terms at -12.
                                NumBackwardEqConstantValues = 31
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: -12 in rows 1 to 8, -10 in rows 9 to 11, -8 in
                                ' rows 12 to 15, -5 in row 16, -3 in row 17, -2 in rows 18 to 20,
                                ' and -1 in rows 21 and 22. Then come 0 in rows 23 and 24, 1 in
                                ' row 25, 3 in rows 26 and 27, 4 in rows 28 and 29, 10 in row 30
                                ' and 12 in row 31.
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
                                ' CapJ_bw rises inside each CapI_bw group. The -12 group is the
                                ' largest, running 0, 1, 2, 6, 14, 16, 20, 22 over rows 1 to 8,
                                ' while every later group holds one to four rows.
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
                                ' The coefficients in this table run from about 1.3E-07 up to
                                ' about 2.7E+06 in magnitude.
                                SmallN_bw(1) = -1.33645667811215E-07
                                SmallN_bw(2) = 4.55912656802978E-06
                                SmallN_bw(3) = -1.46294640700979E-05
                                SmallN_bw(4) = 0.0063934131297008
                                ' Row 5 pairs (-12, 14) with about 372.8. The two largest
                                ' magnitudes, about 5.7E+05 and 2.7E+06, sit on rows 7 and 8.
                                ' These are the (-12, 20) and (-12, 22) rows at the end of the -12
                                ' group.
                                SmallN_bw(5) = 372.783927268847
                                SmallN_bw(6) = -7186.54377460447
                                SmallN_bw(7) = 573494.7521034
                                SmallN_bw(8) = -2675693.29111439
                                SmallN_bw(9) = -3.34066283302614E-05
                                SmallN_bw(10) = -0.0245479214069597
                                SmallN_bw(11) = 47.8087847764996
                                SmallN_bw(12) = 7.64664131818904E-06
                                SmallN_bw(13) = 0.00128350627676972
                                SmallN_bw(14) = 0.0171219081377331
                                SmallN_bw(15) = -8.51007304583213
                                SmallN_bw(16) = -0.0136513461629781
                                SmallN_bw(17) = -3.84460997596657E-06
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
                                ' Row 31 pairs (12, 5) with about -0.0133 and is the last index
                                ' for the count of 31.
                                SmallN_bw(31) = -0.0133027883575669

                            ' Moving from sub-region 4 to sub-region 5 raises the upper bound of
                            ' the arrays from 31 to 33. The ReDims below discard all of the 31
                            ' earlier rows.
                            Case 5
                                ' The table has 33 entries. CapI_bw runs from -12 to 8.
                                NumBackwardEqConstantValues = 33
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: -12 in rows 1 and 2, -10 in rows 3 to 7, -8 in
                                ' rows 8 to 12, -6 in rows 13 to 15, -4 in rows 16 and 17, -3 in
                                ' row 18, and -2 in rows 19 and 20. Then come -1 in rows 21 to 26,
                                ' 0 in rows 27 and 28, and one row each of 1, 3, 5, 6 and 8 in
                                ' rows 29 to 33.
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
                                ' CapJ_bw rises inside each CapI_bw group. The five one-row groups
                                ' at the end, rows 29 to 33, all use CapJ_bw 1. The -1 group, rows
                                ' 21 to 26, runs 2, 4, 6, 10, 14, 16 and holds the highest values
                                ' in this table.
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
                                ' Row 1 pairs (-12, 0) with about 3.2E-05. The largest magnitudes,
                                ' about 1.4E+06 and 8.5E+06, sit on rows 25 and 26, the (-1, 14)
                                ' and (-1, 16) rows.
                                SmallN_bw(1) = 3.2325457364492E-05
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
                                ' Row 33 pairs (8, 1) with about 0.0068 and ends the table at the
                                ' count of 33.
                                SmallN_bw(33) = 0.00676682064330275
                            ' A SubRegion other than 4 or 5 leaves the shared arrays unchanged.
                            Case Else
                        End Select
                    ' Prop 6 in region 3 uses the same sub-region numbers, 4 and 5, as Prop 3.
                    Case 6
                        ' For Prop 6, SubRegion 4 yields 33 rows and SubRegion 5 yields 28. Prop 3
                        ' sub-region 5 above also has 33 rows, so after a call the count alone
                        ' does not show which of those two tables was loaded.
                        Select Case SubRegion
                            Case 4
                                ' The table has 33 entries. Unlike the other tables, CapJ_bw does
                                ' not start at 0: the first two entries are 28 and 32.
                                NumBackwardEqConstantValues = 33
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: -12 in rows 1 and 2, -10 in rows 3 to 6, and -8
                                ' in rows 7 to 10. Rows 11 to 19 hold three rows each of -6, -5
                                ' and -4, and rows 20 to 23 hold two each of -2 and -1. Then come
                                ' 0 in rows 24 to 26, 1 in row 27, 2 in rows 28 and 29, 3 in row
                                ' 30, 8 in rows 31 and 32, and 10 in row 33.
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
                                ' CapJ_bw still rises inside each CapI_bw group. The highest
                                ' value, 36, is in row 19 at (-4, 36). Several groups end on 28 or
                                ' 32; for example, rows 11 to 13 run (-6, 2), (-6, 6), (-6, 32).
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
                                ' Row 1 pairs (-12, 28) with about 1.5E+09. Every coefficient here
                                ' above 1E+09 in magnitude sits on a row with CapJ_bw 28 or more:
                                ' rows 1, 2, 10, 13, 16 and 19. The last of these, at (-4, 36),
                                ' holds about 6.6E+15.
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
                                SmallN_bw(14) = -5.71527767052398E-05
                                SmallN_bw(15) = 28830.794977842
                                SmallN_bw(16) = -74442828926270.3
                                SmallN_bw(17) = 12.8017324848921
                                SmallN_bw(18) = -368.275545889071
                                ' The trailing .0 makes this literal a Double. Without it, a whole
                                ' number this large would be typed Long.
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
                                ' Row 33 pairs (10, 2) with about 0.00123 and is the last index
                                ' for the count of 33.
                                SmallN_bw(33) = 0.00123220024851555
                            ' This is the shortest table in region 3. Switching to it from
                            ' sub-region 4 of Prop 6 shrinks the upper bound of all three arrays
                            ' from 33 to 28.
                            Case 5
                                ' The table has 28 entries. CapI_bw runs from -12 to 14, the
                                ' widest range in this module.
                                NumBackwardEqConstantValues = 28
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw groups: -12 in rows 1 to 4, -8 in rows 5 to 7, -6 in
                                ' rows 8 to 10, -5 in rows 11 to 15, -4 in row 16, -3 in rows 17
                                ' and 18, and -2 in row 19. Rows 20 to 28 then hold single rows
                                ' for 0, 2, 3, 4, 5, 6, 8, 12 and 14.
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
                                ' CapJ_bw rises inside each CapI_bw group, so the (CapI_bw,
                                ' CapJ_bw) order holds here too. The -5 group, rows 11 to 15, runs
                                ' 0, 1, 2, 4, 6. The largest CapJ_bw, 24, stands alone in row 24
                                ' at (5, 24).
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
                                ' Row 1 pairs (-12, 1) with about 0.527. The two largest
                                ' magnitudes sit on the two rows with the largest CapJ_bw. Row 16,
                                ' at (-4, 12), holds about 2.65E+06, and row 24, at (5, 24), holds
                                ' about 3.2E+14.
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
                                ' Like the other large whole-number coefficients, this one keeps a
                                ' trailing .0 so that it stays a Double literal.
                                SmallN_bw(24) = -316955725450471.0
                                SmallN_bw(25) = -0.000699997000152457
                                SmallN_bw(26) = 0.0119845803210767
                                SmallN_bw(27) = 1.93848122022095E-05
                                ' Row 28 pairs (14, 2) with about -2.15E-05 and is the last index
                                ' for the count of 28.
                                SmallN_bw(28) = -2.15095749182309E-05
                            ' Any SubRegion other than 4 or 5 for Prop 6 falls here. That includes
                            ' the default of 0, so leaving SubRegion out of a region 3 call loads
                            ' nothing and keeps the previous table.
                            Case Else
                        End Select
                    ' In region 3, any Prop other than 3 or 6 loads nothing.
                    Case Else
                End Select
            ' Any region other than 1, 2 or 3 loads nothing, and the shared arrays and count keep
            ' their previous values.
            Case Else
        End Select
    End Sub

End Module
