Option Strict Off
Option Explicit On

Partial Module ASMEMod97

    ''' <summary>
    ''' Loads the coefficient tables for CurrentRegion into the module arrays, replacing the
    ''' previous region's tables. A call for the region already loaded returns at once, so callers
    ''' can call this before every calculation. SubRegion is not read here. A code outside 1 to 5
    ''' matches no case and leaves the arrays as they were, but it is still recorded as the loaded
    ''' region.
    ''' </summary>
    Private Sub SetRegionInterpValues(ByVal CurrentRegion As Integer, Optional ByVal SubRegion As Integer = 0)

        ' These are the region codes the Select Case accepts. Callers must pass these same values.
        Const Region2 = 2
        ' Declaration order does not matter, and the Select Case below lists the cases in yet
        ' another order. Each Const has no As clause, so it takes the Integer type of its literal,
        ' which matches the Integer CurrentRegion it is compared with.
        Const Region3 = 3
        Const Region1 = 1
        Const Region5 = 5
        Const Region4 = 4

        ' With EXE_Mode set, a failing statement is skipped and the rest still runs, including the
        ' marker update at the end. A partly filled table would then stay cached for later calls.
        ' Without EXE_Mode an error leaves the marker unchanged, so the next call loads the tables
        ' again.
        If (EXE_Mode) Then On Error Resume Next

        ' Only the last region is remembered. Alternating between two regions reloads every time:
        ' Region2, then Region1, then Region2 assigns 43, 34 and again 43 entries per array.
        If CurrentInterpValRegion = CurrentRegion Then Exit Sub
        ' The five case values are distinct, so at most one case runs and the order of the cases
        ' has no effect. There is no Case Else. For a code such as 0 or 6, control goes straight
        ' from here to the marker update after End Select.
        Select Case CurrentRegion
            ' This case fills only SmallN. CapI, CapJ and both ideal arrays keep whatever the last
            ' region that set them left there.
            Case Region4
                ' NumInterpValues is shared by every case. After this line it reads 10, while CapI
                ' and CapJ may still hold another region's length; after Region2 they keep 43
                ' entries each. Code that pairs CapI, CapJ and SmallN by index up to this count
                ' then combines entries from two regions.
                NumInterpValues = 10
                ' ReDim without Preserve discards the old contents and zeroes the array, so any
                ' slot from 1 to 10 left unassigned below would read as zero.
                ReDim SmallN(NumInterpValues)
                ' ReDim SmallN(10) creates indexes 0 to 10. No case ever assigns index 0, so it
                ' stays zero and every table here is laid out from index 1.
                SmallN(1) = 1167.0521452767
                SmallN(2) = -724213.16703206
                SmallN(3) = -17.073846940092
                SmallN(4) = 12020.82470247
                SmallN(5) = -3232555.0322333
                SmallN(6) = 14.91510861353
                SmallN(7) = -4823.2657361591
                SmallN(8) = 405113.40542057
                SmallN(9) = (-0.23855557567849)
                SmallN(10) = 650.17534844798
            ' This case fills both table sets: 6 ideal entries, then 5 entries each in CapI, CapJ
            ' and SmallN.
            Case Region5
                ' The count is set before the ReDim lines because they size the arrays from it.
                ' Swapped, they would use the previous region's count, for example 9 after
                ' Region2, and leave slots 7 to 9 at zero.
                NumInterpValuesIdeal = 6
                ReDim CapJIdeal(NumInterpValuesIdeal)
                ReDim SmallNIdeal(NumInterpValuesIdeal)
                ' These values are not sorted. Entry k of CapJIdeal goes with entry k of
                ' SmallNIdeal, so reordering one array without the other breaks the pairing; for
                ' example CapJIdeal(3) = -3 goes with SmallNIdeal(3).
                CapJIdeal(1) = 0
                CapJIdeal(2) = 1
                CapJIdeal(3) = -3
                CapJIdeal(4) = -2
                CapJIdeal(5) = -1
                CapJIdeal(6) = 2

                ' Some negative literals are wrapped in parentheses and some are not. The
                ' parentheses only group the literal and do not change its value.
                SmallNIdeal(1) = -13.179983674201
                SmallNIdeal(2) = 6.8540841634434
                SmallNIdeal(3) = (-0.024805148933466)
                SmallNIdeal(4) = 0.36901534980333
                SmallNIdeal(5) = -3.1161318213925
                SmallNIdeal(6) = -0.32961626538917
                ' Entry k of CapI, CapJ and SmallN belongs to the same term. Any edit must keep
                ' the three arrays aligned at the same index.
                NumInterpValues = 5
                ' Here NumInterpValues is 5, below the 34 to 43 entries the other full cases use.
                ' The ReDim shrinks the arrays and drops every earlier entry.
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                ' CapI runs 1, 1, 1, 2, 3 and never decreases. CapJ below is not sorted, and
                ' entries 3 and 5 share CapJ 3 with different CapI, so the three arrays must be
                ' read together by index.
                CapI(1) = 1
                CapI(2) = 1
                CapI(3) = 1
                CapI(4) = 2
                CapI(5) = 3

                CapJ(1) = 0
                CapJ(2) = 1
                CapJ(3) = 3
                CapJ(4) = 9
                CapJ(5) = 3

                ' All five values are below 0.005 in size. A misplaced digit in an exponent or a
                ' dropped leading zero changes a term by orders of magnitude, and no error is
                ' raised.
                SmallN(1) = (-0.00012563183589592)
                SmallN(2) = 0.0021774678714571
                SmallN(3) = (-0.004594282089991)
                SmallN(4) = (-0.0000039724828359569)
                SmallN(5) = 0.00000012919228289784
            ' This case fills 9 ideal entries, then 43 entries each in CapI, CapJ and SmallN.
            Case Region2
                ' After a Region5 load the ideal arrays hold 6 entries. This ReDim replaces them
                ' with 9 zeroed slots, which the lines below fill from 1 to 9.
                NumInterpValuesIdeal = 9
                ReDim CapJIdeal(NumInterpValuesIdeal)
                ReDim SmallNIdeal(NumInterpValuesIdeal)
                ' Entries 3 to 7 step from -5 to -1, and entries 8 and 9 add 2 and 3. This is the
                ' Region5 ideal pattern with more terms.
                CapJIdeal(1) = 0
                CapJIdeal(2) = 1
                CapJIdeal(3) = -5
                CapJIdeal(4) = -4
                CapJIdeal(5) = -3
                CapJIdeal(6) = -2
                CapJIdeal(7) = -1
                CapJIdeal(8) = 2
                CapJIdeal(9) = 3

                SmallNIdeal(1) = -9.6927686500217
                SmallNIdeal(2) = 10.086655968018
                SmallNIdeal(3) = (-0.005608791128302)
                SmallNIdeal(4) = 0.071452738081455
                SmallNIdeal(5) = (-0.40710498223928)
                SmallNIdeal(6) = 1.4240819171444
                SmallNIdeal(7) = (-4.383951131945)
                SmallNIdeal(8) = (-0.28408632460772)
                SmallNIdeal(9) = 0.021268463753307

                ' Adding or removing a term means changing CapI, CapJ, SmallN and this count
                ' together. Otherwise an entry reads as zero or the assignment falls outside the
                ' array.
                NumInterpValues = 43
                ' Setting 43 before the ReDim lines sizes all three arrays to indexes 0 to 43. An
                ' assignment to index 44 would raise an out-of-range error, and under EXE_Mode
                ' that error is skipped without notice.
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)

                ' CapI never decreases, running from 1 to 24, so terms that share a value sit
                ' together. Indexes 1 to 5 all have CapI 1, and indexes 41 to 43 all have CapI 24.
                ' Inserting a term means shifting every later index in CapI, CapJ and SmallN
                ' alike.
                CapI(1) = 1
                CapI(2) = 1
                CapI(3) = 1
                CapI(4) = 1
                CapI(5) = 1
                CapI(6) = 2
                CapI(7) = 2
                CapI(8) = 2
                CapI(9) = 2
                CapI(10) = 2
                CapI(11) = 3
                CapI(12) = 3
                CapI(13) = 3
                CapI(14) = 3
                CapI(15) = 3
                CapI(16) = 4
                CapI(17) = 4
                CapI(18) = 4
                CapI(19) = 5
                CapI(20) = 6
                CapI(21) = 6
                CapI(22) = 6
                CapI(23) = 7
                CapI(24) = 7
                CapI(25) = 7
                CapI(26) = 8
                CapI(27) = 8
                CapI(28) = 9
                CapI(29) = 10
                CapI(30) = 10
                CapI(31) = 10
                CapI(32) = 16
                CapI(33) = 16
                CapI(34) = 18
                CapI(35) = 20
                CapI(36) = 20
                CapI(37) = 20
                CapI(38) = 21
                CapI(39) = 22
                CapI(40) = 23
                CapI(41) = 24
                CapI(42) = 24
                CapI(43) = 24

                ' Within each CapI group the CapJ values ascend. Indexes 1 to 5, which have CapI
                ' 1, have CapJ 0, 1, 2, 3, 6, and the next group restarts at index 6 with CapJ 1.
                CapJ(1) = 0
                CapJ(2) = 1
                CapJ(3) = 2
                CapJ(4) = 3
                CapJ(5) = 6
                CapJ(6) = 1
                CapJ(7) = 2
                CapJ(8) = 4
                CapJ(9) = 7
                CapJ(10) = 36
                CapJ(11) = 0
                CapJ(12) = 1
                CapJ(13) = 3
                CapJ(14) = 6
                CapJ(15) = 35
                CapJ(16) = 1
                CapJ(17) = 2
                CapJ(18) = 3
                CapJ(19) = 7
                CapJ(20) = 3
                CapJ(21) = 16
                CapJ(22) = 35
                CapJ(23) = 0
                CapJ(24) = 11
                CapJ(25) = 25
                CapJ(26) = 8
                CapJ(27) = 36
                CapJ(28) = 13
                CapJ(29) = 4
                CapJ(30) = 10
                CapJ(31) = 14
                CapJ(32) = 29
                CapJ(33) = 50
                CapJ(34) = 57
                CapJ(35) = 20
                CapJ(36) = 35
                CapJ(37) = 48
                CapJ(38) = 21
                CapJ(39) = 53
                CapJ(40) = 39
                CapJ(41) = 26
                CapJ(42) = 40
                CapJ(43) = 58

                ' Magnitudes range from about 7.3E-29 at index 41 to about 23.9 at index 22. Each
                ' literal with a decimal point is a Double constant; for example
                ' 2.0481737692309E-08 is 0.000000020481737692309.
                SmallN(1) = (-0.0017731742473213)
                SmallN(2) = (-0.017834862292358)
                SmallN(3) = (-0.045996013696365)
                SmallN(4) = (-0.057581259083432)
                SmallN(5) = (-0.05032527872793)
                SmallN(6) = (-0.000033032641670203)
                SmallN(7) = (-0.00018948987516315)
                SmallN(8) = (-0.0039392777243355)
                SmallN(9) = (-0.043797295650573)
                SmallN(10) = (-0.000026674547914087)
                SmallN(11) = 2.0481737692309E-08
                SmallN(12) = 4.3870667284435E-07
                SmallN(13) = (-0.000032277677238570)
                SmallN(14) = (-0.0015033924542148)
                SmallN(15) = (-0.040668253562649)
                SmallN(16) = (-7.8847309559367E-10)
                SmallN(17) = 1.2790717852285E-08
                SmallN(18) = 4.8225372718507E-07
                SmallN(19) = 0.0000022922076337661
                SmallN(20) = (-1.6714766451061E-11)
                SmallN(21) = (-0.0021171472321355)
                SmallN(22) = (-23.895741934104)
                SmallN(23) = (-5.905956432427E-18)
                SmallN(24) = (-0.0000012621808899101)
                SmallN(25) = (-0.038946842435739)
                SmallN(26) = 1.1256211360459E-11
                SmallN(27) = (-8.2311340897998)
                SmallN(28) = 1.9809712802088E-08
                SmallN(29) = 1.0406965210174E-19
                SmallN(30) = (-1.0234747095929E-13)
                SmallN(31) = (-1.0018179379511E-09)
                SmallN(32) = (-8.0882908646985E-11)
                SmallN(33) = 0.10693031879409
                SmallN(34) = (-0.33662250574171)
                SmallN(35) = 8.9185845355421E-25
                SmallN(36) = 3.0629316876232E-13
                SmallN(37) = (-0.0000042002467698208)
                SmallN(38) = (-5.9056029685639E-26)
                SmallN(39) = 0.0000037826947613457
                SmallN(40) = (-1.2768608934681E-15)
                SmallN(41) = 7.3087610595061E-29
                SmallN(42) = 5.5414715350778E-17
                SmallN(43) = (-0.0000009436970724121)
            ' This case fills only CapI, CapJ and SmallN, with 34 entries each. The ideal arrays
            ' keep an earlier region's values.
            Case Region1
                ' Only the three term arrays are resized here. After loading Region2 and then
                ' Region1, CapJIdeal and SmallNIdeal still hold Region2's 9 entries, and
                ' NumInterpValuesIdeal is still 9.
                NumInterpValues = 34
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)
                ' CapI starts at 0 here, unlike Region2 where it starts at 1, and rises to 32.
                ' Indexes 1 to 8 form the CapI 0 group.
                CapI(1) = 0
                CapI(2) = 0
                CapI(3) = 0
                CapI(4) = 0
                CapI(5) = 0
                CapI(6) = 0
                CapI(7) = 0
                CapI(8) = 0
                CapI(9) = 1
                CapI(10) = 1
                CapI(11) = 1
                CapI(12) = 1
                CapI(13) = 1
                CapI(14) = 1
                CapI(15) = 2
                CapI(16) = 2
                CapI(17) = 2
                CapI(18) = 2
                CapI(19) = 2
                CapI(20) = 3
                CapI(21) = 3
                CapI(22) = 3
                CapI(23) = 4
                CapI(24) = 4
                CapI(25) = 4
                CapI(26) = 5
                CapI(27) = 8
                CapI(28) = 8
                CapI(29) = 21
                CapI(30) = 23
                CapI(31) = 29
                CapI(32) = 30
                CapI(33) = 31
                CapI(34) = 32

                ' Within the CapI 0 group, indexes 1 to 8 take CapJ -2 through 5 in steps of 1.
                ' Later groups are not evenly spaced; indexes 29 to 34 have CapJ -29, -31, -38,
                ' -39, -40 and -41.
                CapJ(1) = (-2)
                CapJ(2) = (-1)
                CapJ(3) = 0
                CapJ(4) = 1
                CapJ(5) = 2
                CapJ(6) = 3
                CapJ(7) = 4
                CapJ(8) = 5
                CapJ(9) = (-9)
                CapJ(10) = (-7)
                CapJ(11) = (-1)
                CapJ(12) = 0
                CapJ(13) = 1
                CapJ(14) = 3
                CapJ(15) = (-3)
                CapJ(16) = 0
                CapJ(17) = 1
                CapJ(18) = 3
                CapJ(19) = 17
                CapJ(20) = (-4)
                CapJ(21) = 0
                CapJ(22) = 6
                CapJ(23) = (-5)
                CapJ(24) = (-2)
                CapJ(25) = 10
                CapJ(26) = (-8)
                CapJ(27) = (-11)
                CapJ(28) = (-6)
                CapJ(29) = (-29)
                CapJ(30) = (-31)
                CapJ(31) = (-38)
                CapJ(32) = (-39)
                CapJ(33) = (-40)
                CapJ(34) = (-41)

                ' Magnitudes fall from about 3.76 at index 3 to about 9.4E-26 at index 34. The
                ' last entries are tiny, so their exponents must be copied exactly.
                SmallN(1) = 0.14632971213167
                SmallN(2) = (-0.84548187169114)
                SmallN(3) = (-3.756360367204)
                SmallN(4) = 3.3855169168385
                SmallN(5) = (-0.95791963387872)
                SmallN(6) = 0.15772038513228
                SmallN(7) = (-0.016616417199501)
                SmallN(8) = 0.00081214629983568
                SmallN(9) = 0.00028319080123804
                SmallN(10) = (-0.00060706301565874)
                SmallN(11) = (-0.018990068218419)
                SmallN(12) = (-0.032529748770505)
                SmallN(13) = (-0.021841717175414)
                SmallN(14) = (-0.000052838357969930)
                SmallN(15) = (-0.00047184321073267)
                SmallN(16) = (-0.00030001780793026)
                SmallN(17) = 0.000047661393906987
                SmallN(18) = (-0.0000044141845330846)
                SmallN(19) = (-7.2694996297594E-16)
                SmallN(20) = (-0.000031679644845054)
                SmallN(21) = (-0.0000028270797985312)
                SmallN(22) = (-8.5205128120103E-10)
                SmallN(23) = (-0.0000022425281908)
                SmallN(24) = (-0.00000065171222895601)
                SmallN(25) = (-1.4341729937924E-13)
                SmallN(26) = (-0.00000040516996860117)
                SmallN(27) = (-1.2734301741641E-09)
                SmallN(28) = (-1.7424871230634E-10)
                SmallN(29) = (-6.8762131295531E-19)
                SmallN(30) = 1.4478307828521E-20
                SmallN(31) = 2.6335781662795E-23
                SmallN(32) = (-1.1947622640071E-23)
                SmallN(33) = 1.8228094581404E-24
                SmallN(34) = (-9.3537087292458E-26)

            ' Like Region1, this case fills 40 entries in CapI, CapJ and SmallN and leaves the ideal
            ' arrays untouched.
            Case Region3
                ' Region3 has 40 entries against Region1's 34. The three ReDim lines read the
                ' count set here, so they grow the arrays and zero them before the lines below
                ' fill them.
                NumInterpValues = 40
                ReDim CapI(NumInterpValues)
                ReDim CapJ(NumInterpValues)
                ReDim SmallN(NumInterpValues)

                ' CapI rises from 0 to 11 and never decreases. Eight of the twelve CapI groups end
                ' with CapJ 26, for example indexes 18, 23, 27, 30 and 33.
                CapI(1) = 0
                CapI(2) = 0
                CapI(3) = 0
                CapI(4) = 0
                CapI(5) = 0
                CapI(6) = 0
                CapI(7) = 0
                CapI(8) = 0
                CapI(9) = 1
                CapI(10) = 1
                CapI(11) = 1
                CapI(12) = 1
                CapI(13) = 2
                CapI(14) = 2
                CapI(15) = 2
                CapI(16) = 2
                CapI(17) = 2
                CapI(18) = 2
                CapI(19) = 3
                CapI(20) = 3
                CapI(21) = 3
                CapI(22) = 3
                CapI(23) = 3
                CapI(24) = 4
                CapI(25) = 4
                CapI(26) = 4
                CapI(27) = 4
                CapI(28) = 5
                CapI(29) = 5
                CapI(30) = 5
                CapI(31) = 6
                CapI(32) = 6
                CapI(33) = 6
                CapI(34) = 7
                CapI(35) = 8
                CapI(36) = 9
                CapI(37) = 9
                CapI(38) = 10
                CapI(39) = 10
                CapI(40) = 11

                ' Pairs are not unique. Indexes 1 and 2 both have CapI 0 and CapJ 0, so the two
                ' entries must stay separate and cannot be merged or looked up by pair.
                CapJ(1) = 0
                CapJ(2) = 0
                CapJ(3) = 1
                CapJ(4) = 2
                CapJ(5) = 7
                CapJ(6) = 10
                CapJ(7) = 12
                CapJ(8) = 23
                CapJ(9) = 2
                CapJ(10) = 6
                CapJ(11) = 15
                CapJ(12) = 17
                CapJ(13) = 0
                CapJ(14) = 2
                CapJ(15) = 6
                CapJ(16) = 7
                CapJ(17) = 22
                CapJ(18) = 26
                CapJ(19) = 0
                CapJ(20) = 2
                CapJ(21) = 4
                CapJ(22) = 16
                CapJ(23) = 26
                CapJ(24) = 0
                CapJ(25) = 2
                CapJ(26) = 4
                CapJ(27) = 26
                CapJ(28) = 1
                CapJ(29) = 3
                CapJ(30) = 26
                CapJ(31) = 0
                CapJ(32) = 2
                CapJ(33) = 26
                CapJ(34) = 2
                CapJ(35) = 26
                CapJ(36) = 2
                CapJ(37) = 26
                CapJ(38) = 0
                CapJ(39) = 1
                CapJ(40) = 26

                ' Every value here sits in parentheses, positive ones too, and this does not
                ' change it. Entry k stays aligned with CapI(k) and CapJ(k); for example SmallN(2)
                ' goes with the second of the two entries that have CapI 0 and CapJ 0.
                SmallN(1) = (1.0658070028513)
                SmallN(2) = (-15.732845290239)
                SmallN(3) = (20.944396974307)
                SmallN(4) = (-7.6867707878716)
                SmallN(5) = (2.6185947787954)
                SmallN(6) = (-2.808078114862)
                SmallN(7) = (1.2053369696517)
                SmallN(8) = (-0.0084566812812502)
                SmallN(9) = (-1.2654315477714)
                SmallN(10) = (-1.1524407806681)
                SmallN(11) = (0.88521043984318)
                SmallN(12) = (-0.64207765181607)
                SmallN(13) = (0.38493460186671)
                SmallN(14) = (-0.85214708824206)
                SmallN(15) = (4.8972281541877)
                SmallN(16) = (-3.0502617256965)
                SmallN(17) = (0.039420536879154)
                SmallN(18) = (0.12558408424308)
                SmallN(19) = (-0.2799932969871)
                SmallN(20) = (1.389979956946)
                SmallN(21) = (-2.018991502357)
                SmallN(22) = (-0.0082147637173963)
                SmallN(23) = (-0.47596035734923)
                SmallN(24) = (0.0439840744735)
                SmallN(25) = (-0.44476435428739)
                SmallN(26) = (0.90572070719733)
                SmallN(27) = (0.70522450087967)
                SmallN(28) = (0.10770512626332)
                SmallN(29) = (-0.32913623258954)
                SmallN(30) = (-0.50871062041158)
                SmallN(31) = (-0.022175400873096)
                SmallN(32) = (0.094260751665092)
                SmallN(33) = (0.16436278447961)
                SmallN(34) = (-0.013503372241348)
                SmallN(35) = (-0.014834345352472)
                SmallN(36) = (0.00057922953628084)
                SmallN(37) = (0.0032308904703711)
                SmallN(38) = (0.000080964802996215)
                SmallN(39) = (-0.00016557679795037)
                SmallN(40) = (-0.000044923899061815)

        End Select
        ' This is set only after the case has run, so a region counts as loaded only once its
        ' whole table has been assigned.
        CurrentInterpValRegion = CurrentRegion
    End Sub

End Module
