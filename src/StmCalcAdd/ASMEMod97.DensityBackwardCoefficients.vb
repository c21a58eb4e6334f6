' Fills three shared, index-aligned coefficient arrays (CapI_bw, CapJ_bw, SmallN_bw) and their
' entry count NumBackwardEqConstantValues. Which table is loaded depends on the region, property
' and subregion selectors. Because the arrays live at module level, any code in ASMEMod97 that
' reads them must call this routine first with the same selectors. The table stays in place until
' the next call that matches a case. Only region 3, with property 3 or 6 and subregion 4 or 5,
' loads anything; every other combination leaves the previous table untouched.
Option Strict Off
Option Explicit On

Partial Module ASMEMod97

    ''' <summary>
    ''' Loads one coefficient table into the module-level arrays and sets the count to match. Being
    ''' Private, it is reachable only from within ASMEMod97, including its other partial parts.
    ''' SubRegion defaults to 0, which matches no inner case, so a call that omits it changes
    ''' nothing even for region 3.
    ''' </summary>
    Private Sub SetDensityBackwardEquationConstantValues(ByVal CurrentRegion As Integer, ByVal Prop As Integer, Optional ByVal SubRegion As Integer = 0)
        ' When EXE_Mode is True, a runtime error here resumes at the next statement instead of
        ' reaching the caller, which can leave a table partly filled. When EXE_Mode is False,
        ' errors propagate normally.
        If EXE_Mode Then On Error Resume Next

        ' There is no Case Else at any level, so unmatched selectors fall through silently and
        ' leave the arrays and count exactly as a previous call left them.
        Select Case CurrentRegion
            Case 3

                ' Property codes 3 and 6 each pick their own pair of tables, even though both
                ' carry the same trailing label.
                Select Case Prop
                    Case 3  'density(p,ts)
                        ' Subregion 4 and 5 each select a differently sized table; any other
                        ' value, including the default 0, loads nothing for property 3.
                        Select Case SubRegion
                            Case 4
                                ' The count doubles as the upper bound for the ReDim below and as
                                ' the number of filled entries (1 to 32). Readers should loop from
                                ' 1 to this value, not over the whole array length.
                                NumBackwardEqConstantValues = 32
                                ' ReDim without Preserve discards the previous table, so no stale
                                ' entries survive from a longer earlier load. Bounds run 0 to N,
                                ' giving N+1 slots, and slot 0 keeps its default value because
                                ' filling starts at 1.
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' Entry k of CapI_bw, CapJ_bw and SmallN_bw forms one term, so all
                                ' three arrays must be edited together at the same index. Here the
                                ' CapI_bw values never decrease from index 1 to 32, running from
                                ' -12 up to 8.
                                CapI_bw(1) = -12 : CapI_bw(2) = -12 : CapI_bw(3) = -12 : CapI_bw(4) = -12
                                CapI_bw(5) = -10 : CapI_bw(6) = -10 : CapI_bw(7) = -10 : CapI_bw(8) = -8
                                CapI_bw(9) = -8 : CapI_bw(10) = -6 : CapI_bw(11) = -6 : CapI_bw(12) = -6
                                CapI_bw(13) = -4 : CapI_bw(14) = -4 : CapI_bw(15) = -3 : CapI_bw(16) = -2
                                CapI_bw(17) = -2 : CapI_bw(18) = -1 : CapI_bw(19) = -1 : CapI_bw(20) = -1
                                CapI_bw(21) = -1 : CapI_bw(22) = 0 : CapI_bw(23) = 0 : CapI_bw(24) = 1
                                CapI_bw(25) = 1 : CapI_bw(26) = 1 : CapI_bw(27) = 2 : CapI_bw(28) = 2
                                CapI_bw(29) = 3 : CapI_bw(30) = 4 : CapI_bw(31) = 5 : CapI_bw(32) = 8

                                ' All CapJ_bw values in this table are non-negative integers, from
                                ' 0 to 22. The largest, 22, sits at index 12 alongside CapI_bw(12)
                                ' = -6.
                                CapJ_bw(1) = 6 : CapJ_bw(2) = 8 : CapJ_bw(3) = 12 : CapJ_bw(4) = 18
                                CapJ_bw(5) = 4 : CapJ_bw(6) = 7 : CapJ_bw(7) = 10 : CapJ_bw(8) = 5
                                CapJ_bw(9) = 12 : CapJ_bw(10) = 3 : CapJ_bw(11) = 4 : CapJ_bw(12) = 22
                                CapJ_bw(13) = 2 : CapJ_bw(14) = 3 : CapJ_bw(15) = 7 : CapJ_bw(16) = 3
                                CapJ_bw(17) = 16 : CapJ_bw(18) = 0 : CapJ_bw(19) = 1 : CapJ_bw(20) = 2
                                CapJ_bw(21) = 3 : CapJ_bw(22) = 0 : CapJ_bw(23) = 1 : CapJ_bw(24) = 0
                                CapJ_bw(25) = 1 : CapJ_bw(26) = 2 : CapJ_bw(27) = 0 : CapJ_bw(28) = 2
                                CapJ_bw(29) = 0 : CapJ_bw(30) = 2 : CapJ_bw(31) = 2 : CapJ_bw(32) = 2

                                ' Worked pairing: index 12 combines CapI_bw = -6, CapJ_bw = 22 and
                                ' SmallN_bw = -3689141.2628233, the largest-magnitude coefficient
                                ' in this table. Magnitudes elsewhere range down to about 0.0005
                                ' at index 5.
                                SmallN_bw(1) = 0.00529944062966028 : SmallN_bw(2) = -0.170099690234461 : SmallN_bw(3) = 11.1323814312927
                                SmallN_bw(4) = -2178.98123145125 : SmallN_bw(5) = -0.000506061827980875 : SmallN_bw(6) = 0.556495239685324
                                SmallN_bw(7) = -9.43672726094016 : SmallN_bw(8) = -0.297856807561527 : SmallN_bw(9) = 93.9353943717186
                                SmallN_bw(10) = 0.0192944939465981 : SmallN_bw(11) = 0.421740664704763 : SmallN_bw(12) = -3689141.2628233
                                SmallN_bw(13) = -0.00737566847600639 : SmallN_bw(14) = -0.354753242424366 : SmallN_bw(15) = -1.99768169338727
                                SmallN_bw(16) = 1.15456297059049 : SmallN_bw(17) = 5683.6687581596 : SmallN_bw(18) = 0.00808169540124668
                                SmallN_bw(19) = 0.172416341519307 : SmallN_bw(20) = 1.04270175292927 : SmallN_bw(21) = -0.297691372792847
                                SmallN_bw(22) = 0.560394465163593 : SmallN_bw(23) = 0.275234661176914 : SmallN_bw(24) = -0.148347894866012
                                SmallN_bw(25) = -0.0651142513478515 : SmallN_bw(26) = -2.92468715386302 : SmallN_bw(27) = 0.0664876096952665
                                SmallN_bw(28) = 3.52335014263844 : SmallN_bw(29) = -0.0146340792313332 : SmallN_bw(30) = -2.24503486668184
                                SmallN_bw(31) = 1.10533464706142 : SmallN_bw(32) = -0.0408757344495612

                            Case 5
                                ' This table has 30 terms, two fewer than subregion 4. A consumer
                                ' that hard-coded 32 would therefore read two slots holding only
                                ' the default value.
                                NumBackwardEqConstantValues = 30
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw again never decreases, here from -12 to 2, with the
                                ' value -8 repeated across indices 3 through 8.
                                CapI_bw(1) = -12 : CapI_bw(2) = -12 : CapI_bw(3) = -8 : CapI_bw(4) = -8
                                CapI_bw(5) = -8 : CapI_bw(6) = -8 : CapI_bw(7) = -8 : CapI_bw(8) = -8
                                CapI_bw(9) = -6 : CapI_bw(10) = -6 : CapI_bw(11) = -6 : CapI_bw(12) = -6
                                CapI_bw(13) = -6 : CapI_bw(14) = -6 : CapI_bw(15) = -4 : CapI_bw(16) = -4
                                CapI_bw(17) = -4 : CapI_bw(18) = -3 : CapI_bw(19) = -3 : CapI_bw(20) = -2
                                CapI_bw(21) = -2 : CapI_bw(22) = -1 : CapI_bw(23) = -1 : CapI_bw(24) = -1
                                CapI_bw(25) = -1 : CapI_bw(26) = 0 : CapI_bw(27) = 1 : CapI_bw(28) = 1
                                CapI_bw(29) = 2 : CapI_bw(30) = 2

                                ' CapJ_bw here spans 0 to 10, and 10 appears at both index 14 and
                                ' index 17.
                                CapJ_bw(1) = 0 : CapJ_bw(2) = 1 : CapJ_bw(3) = 0 : CapJ_bw(4) = 1
                                CapJ_bw(5) = 3 : CapJ_bw(6) = 6 : CapJ_bw(7) = 7 : CapJ_bw(8) = 8
                                CapJ_bw(9) = 0 : CapJ_bw(10) = 1 : CapJ_bw(11) = 2 : CapJ_bw(12) = 5
                                CapJ_bw(13) = 6 : CapJ_bw(14) = 10 : CapJ_bw(15) = 3 : CapJ_bw(16) = 6
                                CapJ_bw(17) = 10 : CapJ_bw(18) = 0 : CapJ_bw(19) = 2 : CapJ_bw(20) = 1
                                CapJ_bw(21) = 2 : CapJ_bw(22) = 0 : CapJ_bw(23) = 1 : CapJ_bw(24) = 4
                                CapJ_bw(25) = 5 : CapJ_bw(26) = 0 : CapJ_bw(27) = 0 : CapJ_bw(28) = 1
                                CapJ_bw(29) = 2 : CapJ_bw(30) = 6

                                ' The first coefficients are very small, on the order of 1e-9 to
                                ' 1e-5, and are written as plain decimals. Dropping a zero while
                                ' editing changes the value by a factor of ten.
                                SmallN_bw(1) = -0.00000000225196934336318 : SmallN_bw(2) = 0.0000000140674363313486 : SmallN_bw(3) = 0.0000023378408528056
                                SmallN_bw(4) = -0.0000331833715229001 : SmallN_bw(5) = 0.00107956778514318 : SmallN_bw(6) = -0.271382067378863
                                SmallN_bw(7) = 1.07202262490333 : SmallN_bw(8) = -0.853821329075382 : SmallN_bw(9) = -0.0000215214194340526
                                SmallN_bw(10) = 0.00076965608822273 : SmallN_bw(11) = -0.00431136580433864 : SmallN_bw(12) = 0.453342167309331
                                SmallN_bw(13) = -0.507749535873652 : SmallN_bw(14) = -100.475154528389 : SmallN_bw(15) = -0.219201924648793
                                SmallN_bw(16) = -3.21087965668917 : SmallN_bw(17) = 607.567815637771 : SmallN_bw(18) = 0.000557686450685932
                                SmallN_bw(19) = 0.18749904002955 : SmallN_bw(20) = 0.00905368030448107 : SmallN_bw(21) = 0.285417173048685
                                SmallN_bw(22) = 0.0329924030996098 : SmallN_bw(23) = 0.239897419685483 : SmallN_bw(24) = 4.82754995951394
                                SmallN_bw(25) = -11.8035753702231 : SmallN_bw(26) = 0.169490044091791 : SmallN_bw(27) = -0.0179967222507787
                                SmallN_bw(28) = 0.0371810116332674 : SmallN_bw(29) = -0.0536288335065096 : SmallN_bw(30) = 1.6069710109252

                        End Select
                    ' Property 6 mirrors the subregion split of property 3 but loads different
                    ' sizes (28 and 31) and different values.
                    Case 6  'density(p,ts)
                        Select Case SubRegion
                            Case 4
                                ' 28 terms, so valid indices are 1 to 28 after the ReDim that
                                ' follows.
                                NumBackwardEqConstantValues = 28
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' CapI_bw never decreases from -12 to 6 in this table.
                                CapI_bw(1) = -12 : CapI_bw(2) = -12 : CapI_bw(3) = -12 : CapI_bw(4) = -10
                                CapI_bw(5) = -10 : CapI_bw(6) = -10 : CapI_bw(7) = -10 : CapI_bw(8) = -8
                                CapI_bw(9) = -8 : CapI_bw(10) = -8 : CapI_bw(11) = -8 : CapI_bw(12) = -6
                                CapI_bw(13) = -5 : CapI_bw(14) = -4 : CapI_bw(15) = -3 : CapI_bw(16) = -3
                                CapI_bw(17) = -2 : CapI_bw(18) = -2 : CapI_bw(19) = -1 : CapI_bw(20) = -1
                                CapI_bw(21) = 0 : CapI_bw(22) = 0 : CapI_bw(23) = 0 : CapI_bw(24) = 1
                                CapI_bw(25) = 2 : CapI_bw(26) = 4 : CapI_bw(27) = 5 : CapI_bw(28) = 6

                                ' CapJ_bw reaches 28 at index 12, the highest in any table in this
                                ' routine, paired with CapI_bw(12) = -6.
                                CapJ_bw(1) = 10 : CapJ_bw(2) = 12 : CapJ_bw(3) = 14 : CapJ_bw(4) = 4
                                CapJ_bw(5) = 8 : CapJ_bw(6) = 10 : CapJ_bw(7) = 20 : CapJ_bw(8) = 5
                                CapJ_bw(9) = 6 : CapJ_bw(10) = 14 : CapJ_bw(11) = 16 : CapJ_bw(12) = 28
                                CapJ_bw(13) = 1 : CapJ_bw(14) = 5 : CapJ_bw(15) = 2 : CapJ_bw(16) = 4
                                CapJ_bw(17) = 3 : CapJ_bw(18) = 8 : CapJ_bw(19) = 1 : CapJ_bw(20) = 2
                                CapJ_bw(21) = 0 : CapJ_bw(22) = 1 : CapJ_bw(23) = 3 : CapJ_bw(24) = 0
                                CapJ_bw(25) = 0 : CapJ_bw(26) = 2 : CapJ_bw(27) = 2 : CapJ_bw(28) = 0

                                ' Coefficients here vary widely in scale, from about 1.7e12 at
                                ' index 12 to about -0.000146 at index 28. Digits must be copied
                                ' exactly, because an error in a large term swamps the small ones.
                                SmallN_bw(1) = 79.5544074093975 : SmallN_bw(2) = -2382.6124298459 : SmallN_bw(3) = 17681.3100617787
                                SmallN_bw(4) = -0.00110524727080379 : SmallN_bw(5) = -15.3213833655326 : SmallN_bw(6) = 297.544599376982
                                SmallN_bw(7) = -35031520.6871242 : SmallN_bw(8) = 0.277513761062119 : SmallN_bw(9) = -0.523964271036888
                                SmallN_bw(10) = -148011.182995403 : SmallN_bw(11) = 1600148.99374266 : SmallN_bw(12) = 1708023226634.27
                                SmallN_bw(13) = 0.000246866996006494 : SmallN_bw(14) = 1.6532608479798 : SmallN_bw(15) = -0.118008384666987
                                SmallN_bw(16) = 2.537986423559 : SmallN_bw(17) = 0.965127704669424 : SmallN_bw(18) = -28.2172420532826
                                SmallN_bw(19) = 0.203224612353823 : SmallN_bw(20) = 1.10648186063513 : SmallN_bw(21) = 0.52612794845128
                                SmallN_bw(22) = 0.277000018736321 : SmallN_bw(23) = 1.08153340501132 : SmallN_bw(24) = -0.0744127885357893
                                SmallN_bw(25) = 0.0164094443541384 : SmallN_bw(26) = -0.0680468275301065 : SmallN_bw(27) = 0.025798857610164
                                SmallN_bw(28) = -0.000145749861944416

                            Case 5
                                ' 31 terms. This is the only table in the routine whose count is
                                ' odd and the second largest after the 32-term table.
                                NumBackwardEqConstantValues = 31
                                ReDim CapI_bw(NumBackwardEqConstantValues)
                                ReDim CapJ_bw(NumBackwardEqConstantValues)
                                ReDim SmallN_bw(NumBackwardEqConstantValues)
                                ' Six leading entries share CapI_bw = -12, and the table ends at 2
                                ' with index 31.
                                CapI_bw(1) = -12 : CapI_bw(2) = -12 : CapI_bw(3) = -12 : CapI_bw(4) = -12
                                CapI_bw(5) = -12 : CapI_bw(6) = -12 : CapI_bw(7) = -10 : CapI_bw(8) = -10
                                CapI_bw(9) = -10 : CapI_bw(10) = -10 : CapI_bw(11) = -8 : CapI_bw(12) = -5
                                CapI_bw(13) = -5 : CapI_bw(14) = -5 : CapI_bw(15) = -4 : CapI_bw(16) = -4
                                CapI_bw(17) = -4 : CapI_bw(18) = -4 : CapI_bw(19) = -3 : CapI_bw(20) = -2
                                CapI_bw(21) = -2 : CapI_bw(22) = -2 : CapI_bw(23) = -2 : CapI_bw(24) = -2
                                CapI_bw(25) = -2 : CapI_bw(26) = 0 : CapI_bw(27) = 0 : CapI_bw(28) = 0
                                CapI_bw(29) = 1 : CapI_bw(30) = 1 : CapI_bw(31) = 2

                                ' CapJ_bw mostly stays between 0 and 5. The exception is index 25,
                                ' which holds 12 and pairs with CapI_bw(25) = -2.
                                CapJ_bw(1) = 0 : CapJ_bw(2) = 1 : CapJ_bw(3) = 2 : CapJ_bw(4) = 3
                                CapJ_bw(5) = 5 : CapJ_bw(6) = 6 : CapJ_bw(7) = 0 : CapJ_bw(8) = 1
                                CapJ_bw(9) = 2 : CapJ_bw(10) = 4 : CapJ_bw(11) = 0 : CapJ_bw(12) = 1
                                CapJ_bw(13) = 2 : CapJ_bw(14) = 3 : CapJ_bw(15) = 0 : CapJ_bw(16) = 1
                                CapJ_bw(17) = 2 : CapJ_bw(18) = 3 : CapJ_bw(19) = 1 : CapJ_bw(20) = 0
                                CapJ_bw(21) = 1 : CapJ_bw(22) = 2 : CapJ_bw(23) = 3 : CapJ_bw(24) = 4
                                CapJ_bw(25) = 12 : CapJ_bw(26) = 0 : CapJ_bw(27) = 1 : CapJ_bw(28) = 2
                                CapJ_bw(29) = 0 : CapJ_bw(30) = 2 : CapJ_bw(31) = 2

                                ' Index 25 holds the only large coefficient here,
                                ' -1159952.60446827. Every other entry lies between roughly
                                ' 0.00005 and 20 in magnitude.
                                SmallN_bw(1) = 0.0000591599780322238 : SmallN_bw(2) = -0.00185465997137856 : SmallN_bw(3) = 0.0104190510480013
                                SmallN_bw(4) = 0.0059864730203859 : SmallN_bw(5) = -0.771391189901699 : SmallN_bw(6) = 1.72549765557036
                                SmallN_bw(7) = -0.000467076079846526 : SmallN_bw(8) = 0.0134533823384439 : SmallN_bw(9) = -0.0808094336805495
                                SmallN_bw(10) = 0.508139374365767 : SmallN_bw(11) = 0.00128584643361683 : SmallN_bw(12) = -1.63899353915435
                                SmallN_bw(13) = 5.86938199318063 : SmallN_bw(14) = -2.92466667918613 : SmallN_bw(15) = -0.00614076301499537
                                SmallN_bw(16) = 5.76199014049172 : SmallN_bw(17) = -12.1613320606788 : SmallN_bw(18) = 1.67637540957944
                                SmallN_bw(19) = -7.44135838773463 : SmallN_bw(20) = 0.0378168091437659 : SmallN_bw(21) = 4.01432203027688
                                SmallN_bw(22) = 16.0279837479185 : SmallN_bw(23) = 3.17848779347728 : SmallN_bw(24) = -3.58362310304853
                                SmallN_bw(25) = -1159952.60446827 : SmallN_bw(26) = 0.199256573577909 : SmallN_bw(27) = -0.122270624794624
                                SmallN_bw(28) = -19.1449143716586 : SmallN_bw(29) = -0.0150448002905284 : SmallN_bw(30) = 14.6407900162154
                                SmallN_bw(31) = -3.2747778718823
                        End Select
                End Select
        End Select
    End Sub

End Module
