' Holds coefficient tables for polynomial backward equations and evaluates one of them to get a
' density from a pressure and a second property value. The Sub reloads the module-level count
' NumBackwardEqConstantValues and the parallel arrays CapI_bw, CapJ_bw and SmallN_bw for a chosen
' region and subregion. In those arrays each row k supplies a coefficient SmallN_bw(k) and two
' exponents, CapI_bw(k) and CapJ_bw(k). The density function picks a subregion through
' GetSubRegion97 and has SetDensityBackwardEquationConstantValues load the matching table into
' that same shared state. It then sums SmallN_bw(k) times two shifted, scaled inputs raised to
' those exponents, scales the total and returns its reciprocal. Because the tables share one set
' of arrays, a table must be loaded right before the sum that reads it, and a later load replaces
' it.
Option Strict Off
Option Explicit On

Partial Module ASMEMod97
	
	' ----------------------------------------------------------------------------------------------------------------------
	' region_bw.inc
	'  part of backss/oopss
	'
	' include file for backward equations, regions 1,2,3
	'
	' ----------------------------------------------------------------------------------------------------------------------
	' ----------------------------------------------------------------------------------------------------------------------
    ' setbe97.f
    ' subroutine: set_BE97
    '
    ' allows the calling program to set the coefficients (capi, capj, small_n) for the backward equations of regions 1,2,3
    '
    ' version: January 13, 2012
    ' ----------------------------------------------------------------------------------------------------------------------
    ' ----------------------------------------------------------------------------------------------------------------------
	Private Sub SetPressureBackwardEquationConstantValues(ByVal CurrentRegion As Integer, Optional ByVal SubRegion As Integer = 0)
		' In EXE_Mode any run-time error in this Sub is skipped and execution resumes at the next
		' statement, so a failure while loading does not stop the caller.
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Only region 1, region 2 with SubRegion 1 to 3, and region 3 with SubRegion 4 or 5 load a
		' table. Any other combination falls through and leaves the arrays and count exactly as
		' the previous load left them, including region 2 or 3 called with the default SubRegion
		' of 0.
		Select Case CurrentRegion
			Case 1
				' Region 1 ignores SubRegion; its table has 19 rows, with CapI_bw rising from 0 to
				' 5 and CapJ_bw reaching 14.
				NumBackwardEqConstantValues = 19
				' ReDim without Preserve discards the previous table and sizes each array 0 to N.
				' Index 0 stays 0 and unused because readers loop from 1 to
				' NumBackwardEqConstantValues, so the count and the three arrays must always be
				' set together.
				ReDim CapI_bw(NumBackwardEqConstantValues)
				ReDim CapJ_bw(NumBackwardEqConstantValues)
				ReDim SmallN_bw(NumBackwardEqConstantValues)
				' Row k of the three arrays is read as one term: coefficient SmallN_bw(k) with
				' exponents CapI_bw(k) and CapJ_bw(k), the way GetDasmeFromBackwardEquations reads
				' its tables. Rows are listed with CapI_bw never decreasing.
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
				CapI_bw(13) = 2
				CapI_bw(14) = 2
				CapI_bw(15) = 2
				CapI_bw(16) = 3
				CapI_bw(17) = 4
				CapI_bw(18) = 4
				CapI_bw(19) = 5
				' CapJ_bw follows the same row order as CapI_bw, so rows 1 to 8 (CapI_bw 0) carry
				' CapJ_bw 0, 1, 2, 4, 5, 6, 8 and 14. Reordering one array without the others
				' would pair coefficients with the wrong exponents.
				CapJ_bw(1) = 0
				CapJ_bw(2) = 1
				CapJ_bw(3) = 2
				CapJ_bw(4) = 4
				CapJ_bw(5) = 5
				CapJ_bw(6) = 6
				CapJ_bw(7) = 8
				CapJ_bw(8) = 14
				CapJ_bw(9) = 0
				CapJ_bw(10) = 1
				CapJ_bw(11) = 4
				CapJ_bw(12) = 6
				CapJ_bw(13) = 0
				CapJ_bw(14) = 1
				CapJ_bw(15) = 10
				CapJ_bw(16) = 4
				CapJ_bw(17) = 1
				CapJ_bw(18) = 4
				CapJ_bw(19) = 0
				' Row 9, for example, pairs CapI_bw 1 and CapJ_bw 0 with SmallN_bw(9) =
				' 32.6487682621856. That term is linear in the first scaled input and does not
				' depend on the second.
				SmallN_bw(1) = -0.691997014660582
				SmallN_bw(2) = -18.361254878756
				SmallN_bw(3) = -9.28332409297335
				SmallN_bw(4) = 65.9639569909906
				SmallN_bw(5) = -16.2060388912024
				SmallN_bw(6) = 450.620017338667
				SmallN_bw(7) = 854.68067822417
				SmallN_bw(8) = 6075.23214001162
				SmallN_bw(9) = 32.6487682621856
				SmallN_bw(10) = -26.9408844582931
				SmallN_bw(11) = -319.9478483343
				SmallN_bw(12) = -928.35430704332
				SmallN_bw(13) = 30.3634537455249
				SmallN_bw(14) = -65.0540422444146
				SmallN_bw(15) = -4309.9131651613
				SmallN_bw(16) = -747.512324096068
				SmallN_bw(17) = 730.000345529245
				SmallN_bw(18) = 1142.84032569021
				SmallN_bw(19) = -436.407041874559
			' Region 2 has three tables chosen by SubRegion 1, 2 or 3, holding 29, 33 and 31 rows.
			Case 2
				Select Case SubRegion
					Case 1
						' SubRegion 1 has 29 rows, with CapI_bw from 0 to 7 and CapJ_bw up to 22.
						NumBackwardEqConstantValues = 29
						ReDim CapI_bw(NumBackwardEqConstantValues)
						ReDim CapJ_bw(NumBackwardEqConstantValues)
						ReDim SmallN_bw(NumBackwardEqConstantValues)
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
						CapI_bw(16) = 1
						CapI_bw(17) = 2
						CapI_bw(18) = 2
						CapI_bw(19) = 2
						CapI_bw(20) = 3
						CapI_bw(21) = 3
						CapI_bw(22) = 3
						CapI_bw(23) = 3
						CapI_bw(24) = 3
						CapI_bw(25) = 4
						CapI_bw(26) = 5
						CapI_bw(27) = 5
						CapI_bw(28) = 6
						CapI_bw(29) = 7
						CapJ_bw(1) = 1
						CapJ_bw(2) = 3
						CapJ_bw(3) = 6
						CapJ_bw(4) = 16
						CapJ_bw(5) = 20
						CapJ_bw(6) = 22
						CapJ_bw(7) = 0
						CapJ_bw(8) = 1
						CapJ_bw(9) = 2
						CapJ_bw(10) = 3
						CapJ_bw(11) = 5
						CapJ_bw(12) = 6
						CapJ_bw(13) = 10
						CapJ_bw(14) = 16
						CapJ_bw(15) = 20
						CapJ_bw(16) = 22
						CapJ_bw(17) = 3
						CapJ_bw(18) = 16
						CapJ_bw(19) = 20
						CapJ_bw(20) = 0
						CapJ_bw(21) = 2
						CapJ_bw(22) = 3
						CapJ_bw(23) = 6
						CapJ_bw(24) = 16
						CapJ_bw(25) = 16
						CapJ_bw(26) = 3
						CapJ_bw(27) = 16
						CapJ_bw(28) = 3
						CapJ_bw(29) = 1
						SmallN_bw(1) = -0.0182575361923032
						SmallN_bw(2) = -0.125229548799536
						SmallN_bw(3) = 0.592290437320145
						SmallN_bw(4) = 6.04769706185122
						SmallN_bw(5) = 238.624965444474
						SmallN_bw(6) = -298.639090222922
						SmallN_bw(7) = 0.051225081304075
						SmallN_bw(8) = -0.437266515606486
						SmallN_bw(9) = 0.413336902999504
						SmallN_bw(10) = -5.16468254574773
						SmallN_bw(11) = -5.57014838445711
						SmallN_bw(12) = 12.8555037824478
						SmallN_bw(13) = 11.414410895329
						SmallN_bw(14) = -119.504225652714
						SmallN_bw(15) = -2847.7798596156
						SmallN_bw(16) = 4317.57846408006
						SmallN_bw(17) = 1.1289404080265
						SmallN_bw(18) = 1974.09186206319
						SmallN_bw(19) = 1516.12444706087
						SmallN_bw(20) = 0.0141324451421235
						SmallN_bw(21) = 0.585501282219601
						SmallN_bw(22) = -2.97258075863012
						SmallN_bw(23) = 5.94567314847319
						SmallN_bw(24) = -6236.56565798905
						SmallN_bw(25) = 9659.86235133332
						SmallN_bw(26) = 6.81500934948134
						SmallN_bw(27) = -6332.07286824489
						SmallN_bw(28) = -5.5891922446576
						SmallN_bw(29) = 0.0400645798472063
					' SubRegion 2 has 33 rows, with CapI_bw climbing to 14. Coefficient magnitudes
					' range from about 0.08 to about 1.2E+14.
					Case 2
						NumBackwardEqConstantValues = 33
						ReDim CapI_bw(NumBackwardEqConstantValues)
						ReDim CapJ_bw(NumBackwardEqConstantValues)
						ReDim SmallN_bw(NumBackwardEqConstantValues)
						CapI_bw(1) = 0
						CapI_bw(2) = 0
						CapI_bw(3) = 0
						CapI_bw(4) = 0
						CapI_bw(5) = 0
						CapI_bw(6) = 1
						CapI_bw(7) = 1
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
						CapI_bw(18) = 3
						CapI_bw(19) = 4
						CapI_bw(20) = 4
						CapI_bw(21) = 5
						CapI_bw(22) = 5
						CapI_bw(23) = 6
						CapI_bw(24) = 6
						CapI_bw(25) = 6
						CapI_bw(26) = 7
						CapI_bw(27) = 7
						CapI_bw(28) = 8
						CapI_bw(29) = 8
						CapI_bw(30) = 8
						CapI_bw(31) = 8
						CapI_bw(32) = 12
						CapI_bw(33) = 14
						CapJ_bw(1) = 0
						CapJ_bw(2) = 1
						CapJ_bw(3) = 2
						CapJ_bw(4) = 4
						CapJ_bw(5) = 8
						CapJ_bw(6) = 0
						CapJ_bw(7) = 1
						CapJ_bw(8) = 2
						CapJ_bw(9) = 3
						CapJ_bw(10) = 5
						CapJ_bw(11) = 12
						CapJ_bw(12) = 1
						CapJ_bw(13) = 6
						CapJ_bw(14) = 18
						CapJ_bw(15) = 0
						CapJ_bw(16) = 1
						CapJ_bw(17) = 7
						CapJ_bw(18) = 12
						CapJ_bw(19) = 1
						CapJ_bw(20) = 16
						CapJ_bw(21) = 1
						CapJ_bw(22) = 12
						CapJ_bw(23) = 1
						CapJ_bw(24) = 8
						CapJ_bw(25) = 18
						CapJ_bw(26) = 1
						CapJ_bw(27) = 16
						CapJ_bw(28) = 1
						CapJ_bw(29) = 3
						CapJ_bw(30) = 14
						CapJ_bw(31) = 18
						CapJ_bw(32) = 10
						CapJ_bw(33) = 16
						SmallN_bw(1) = 0.0801496989929495
						SmallN_bw(2) = -0.543862807146111
						SmallN_bw(3) = 0.337455597421283
						SmallN_bw(4) = 8.9055545115745
						SmallN_bw(5) = 313.840736431485
						SmallN_bw(6) = 0.797367065977789
						SmallN_bw(7) = -1.2161697355624
						SmallN_bw(8) = 8.72803386937477
						SmallN_bw(9) = -16.9769781757602
						SmallN_bw(10) = -186.552827328416
						SmallN_bw(11) = 95115.9274344237
						SmallN_bw(12) = -18.9168510120494
						SmallN_bw(13) = -4334.0703719484
						SmallN_bw(14) = 5.43212633012715E+08
						SmallN_bw(15) = 0.144793408386013
						SmallN_bw(16) = 128.024559637516
						SmallN_bw(17) = -67230.9534071268
						SmallN_bw(18) = 3.36972380095287E+07
						SmallN_bw(19) = -586.63419676272
						SmallN_bw(20) = -2.21403224769889E+10
						SmallN_bw(21) = 1716.06668708389
						SmallN_bw(22) = -5.70817595806302E+08
						SmallN_bw(23) = -3121.09693178482
						SmallN_bw(24) = -2.0784138463301E+06
						SmallN_bw(25) = 3.05605946157786E+12
						SmallN_bw(26) = 3221.57004314333
						SmallN_bw(27) = 3.26810259797295E+11
						SmallN_bw(28) = -1441.04158934487
						SmallN_bw(29) = 410.694867802691
						SmallN_bw(30) = 1.09077066873024E+11
						SmallN_bw(31) = -2.47964654258893E+13
						SmallN_bw(32) = 1.88801906865134E+09
						SmallN_bw(33) = -1.23651009018773E+14
					' SubRegion 3 has 31 rows, with CapI_bw up to 16 and CapJ_bw up to 18.
					Case 3
						NumBackwardEqConstantValues = 31
						ReDim CapI_bw(NumBackwardEqConstantValues)
						ReDim CapJ_bw(NumBackwardEqConstantValues)
						ReDim SmallN_bw(NumBackwardEqConstantValues)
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
						CapI_bw(12) = 2
						CapI_bw(13) = 2
						CapI_bw(14) = 2
						CapI_bw(15) = 2
						CapI_bw(16) = 2
						CapI_bw(17) = 3
						CapI_bw(18) = 3
						CapI_bw(19) = 3
						CapI_bw(20) = 3
						CapI_bw(21) = 3
						CapI_bw(22) = 4
						CapI_bw(23) = 5
						CapI_bw(24) = 5
						CapI_bw(25) = 5
						CapI_bw(26) = 5
						CapI_bw(27) = 6
						CapI_bw(28) = 6
						CapI_bw(29) = 10
						CapI_bw(30) = 12
						CapI_bw(31) = 16
						CapJ_bw(1) = 0
						CapJ_bw(2) = 1
						CapJ_bw(3) = 2
						CapJ_bw(4) = 3
						CapJ_bw(5) = 4
						CapJ_bw(6) = 8
						CapJ_bw(7) = 0
						CapJ_bw(8) = 2
						CapJ_bw(9) = 5
						CapJ_bw(10) = 8
						CapJ_bw(11) = 14
						CapJ_bw(12) = 2
						CapJ_bw(13) = 3
						CapJ_bw(14) = 7
						CapJ_bw(15) = 10
						CapJ_bw(16) = 18
						CapJ_bw(17) = 0
						CapJ_bw(18) = 5
						CapJ_bw(19) = 8
						CapJ_bw(20) = 16
						CapJ_bw(21) = 18
						CapJ_bw(22) = 18
						CapJ_bw(23) = 1
						CapJ_bw(24) = 4
						CapJ_bw(25) = 6
						CapJ_bw(26) = 14
						CapJ_bw(27) = 8
						CapJ_bw(28) = 18
						CapJ_bw(29) = 7
						CapJ_bw(30) = 7
						CapJ_bw(31) = 10
						SmallN_bw(1) = 0.112225607199012
						SmallN_bw(2) = -3.39005953606712
						SmallN_bw(3) = -32.0503911730094
						SmallN_bw(4) = -197.5973051049
						SmallN_bw(5) = -407.693861553446
						SmallN_bw(6) = 13294.3775222331
						SmallN_bw(7) = 1.70846839774007
						SmallN_bw(8) = 37.3694198142245
						SmallN_bw(9) = 3581.44365815434
						SmallN_bw(10) = 423014.446424664
						SmallN_bw(11) = -7.51071025760063E+08
						SmallN_bw(12) = 52.3446127607898
						SmallN_bw(13) = -228.351290812417
						SmallN_bw(14) = -960652.417056937
						SmallN_bw(15) = -8.07059292526074E+07
						SmallN_bw(16) = 1.62698017225669E+12
						SmallN_bw(17) = 0.772465073604171
						SmallN_bw(18) = 46392.9973837746
						SmallN_bw(19) = -1.37317885134128E+07
						SmallN_bw(20) = 1.70470392630512E+12
						SmallN_bw(21) = -2.51104628187308E+13
						SmallN_bw(22) = 3.1774883083552E+13
						SmallN_bw(23) = 53.8685623675312
						SmallN_bw(24) = -55308.9094625169
						SmallN_bw(25) = -1.02861522421405E+06
						SmallN_bw(26) = 2.04249418756234E+12
						SmallN_bw(27) = 2.73918446626977E+08
						SmallN_bw(28) = -2.63963146312685E+15
						SmallN_bw(29) = -1.07890854108088E+09
						SmallN_bw(30) = -2.96492620980124E+10
						SmallN_bw(31) = -1.11754907323424E+15
				End Select
			' Region 3 is keyed by SubRegion 4 and 5 rather than 1 and 2. These are the same two
			' numbers GetDasmeFromBackwardEquations branches on after calling GetSubRegion97.
			Case 3
				Select Case SubRegion
					' SubRegion 4 has 33 rows, with CapI_bw up to 32, CapJ_bw up to 36 and
					' coefficients reaching about 7.3E+43.
					Case 4
						NumBackwardEqConstantValues = 33
						ReDim CapI_bw(NumBackwardEqConstantValues)
						ReDim CapJ_bw(NumBackwardEqConstantValues)
						ReDim SmallN_bw(NumBackwardEqConstantValues)
						CapI_bw(1) = 0
						CapI_bw(2) = 0
						CapI_bw(3) = 0
						CapI_bw(4) = 1
						CapI_bw(5) = 1
						CapI_bw(6) = 1
						CapI_bw(7) = 1
						CapI_bw(8) = 1
						CapI_bw(9) = 2
						CapI_bw(10) = 2
						CapI_bw(11) = 3
						CapI_bw(12) = 3
						CapI_bw(13) = 3
						CapI_bw(14) = 4
						CapI_bw(15) = 4
						CapI_bw(16) = 4
						CapI_bw(17) = 4
						CapI_bw(18) = 5
						CapI_bw(19) = 6
						CapI_bw(20) = 7
						CapI_bw(21) = 8
						CapI_bw(22) = 10
						CapI_bw(23) = 10
						CapI_bw(24) = 14
						CapI_bw(25) = 18
						CapI_bw(26) = 20
						CapI_bw(27) = 22
						CapI_bw(28) = 22
						CapI_bw(29) = 24
						CapI_bw(30) = 28
						CapI_bw(31) = 28
						CapI_bw(32) = 32
						CapI_bw(33) = 32
						CapJ_bw(1) = 0
						CapJ_bw(2) = 1
						CapJ_bw(3) = 5
						CapJ_bw(4) = 0
						CapJ_bw(5) = 3
						CapJ_bw(6) = 4
						CapJ_bw(7) = 8
						CapJ_bw(8) = 14
						CapJ_bw(9) = 6
						CapJ_bw(10) = 16
						CapJ_bw(11) = 0
						CapJ_bw(12) = 2
						CapJ_bw(13) = 3
						CapJ_bw(14) = 0
						CapJ_bw(15) = 1
						CapJ_bw(16) = 4
						CapJ_bw(17) = 5
						CapJ_bw(18) = 28
						CapJ_bw(19) = 28
						CapJ_bw(20) = 24
						CapJ_bw(21) = 1
						CapJ_bw(22) = 32
						CapJ_bw(23) = 36
						CapJ_bw(24) = 22
						CapJ_bw(25) = 28
						CapJ_bw(26) = 36
						CapJ_bw(27) = 16
						CapJ_bw(28) = 28
						CapJ_bw(29) = 36
						CapJ_bw(30) = 16
						CapJ_bw(31) = 36
						CapJ_bw(32) = 10
						CapJ_bw(33) = 28
						SmallN_bw(1) = 7.70889828326934
						SmallN_bw(2) = -26.0835009128688
						SmallN_bw(3) = 267.416218930389
						SmallN_bw(4) = 17.2221089496844
						SmallN_bw(5) = -293.54233214597
						SmallN_bw(6) = 614.135601882478
						SmallN_bw(7) = -61056.2757725674
						SmallN_bw(8) = -6.51272251118219E+07
						SmallN_bw(9) = 73591.9313521937
						SmallN_bw(10) = -1.16646505914191E+10
						SmallN_bw(11) = 35.5267086434461
						SmallN_bw(12) = -596.144543825955
						SmallN_bw(13) = -475.842430145708
						SmallN_bw(14) = 69.6781965359503
						SmallN_bw(15) = 335.674250377312
						SmallN_bw(16) = 25052.6809130882
						SmallN_bw(17) = 146997.380630766
						SmallN_bw(18) = 5.38069315091534E+19
						SmallN_bw(19) = 1.43619827291346E+21
						SmallN_bw(20) = 3.64985866165994E+19
						SmallN_bw(21) = -2547.41561156775
						SmallN_bw(22) = 2.40120197096563E+27
						SmallN_bw(23) = -3.93847464679496E+29
						SmallN_bw(24) = 1.47073407024852E+24
						SmallN_bw(25) = -4.26391250432059E+31
						SmallN_bw(26) = 1.94509340621077E+38
						SmallN_bw(27) = 6.66212132114896E+23
						SmallN_bw(28) = 7.06777016552858E+33
						SmallN_bw(29) = 1.75563621975576E+41
						SmallN_bw(30) = 1.08408607429124E+28
						SmallN_bw(31) = 7.30872705175151E+43
						SmallN_bw(32) = 1.5914584739887E+24
						SmallN_bw(33) = 3.77121605943324E+40
					' SubRegion 5 has 35 rows and is the only table here with negative CapI_bw
					' values.
					Case 5
						NumBackwardEqConstantValues = 35
						ReDim CapI_bw(NumBackwardEqConstantValues)
						ReDim CapJ_bw(NumBackwardEqConstantValues)
						ReDim SmallN_bw(NumBackwardEqConstantValues)
						' CapI_bw runs from -12 up to 14. A negative exponent turns its factor
						' into a reciprocal power, so a first scaled input of exactly 0 makes
						' those terms infinite in Double arithmetic.
						CapI_bw(1) = -12
						CapI_bw(2) = -12
						CapI_bw(3) = -12
						CapI_bw(4) = -12
						CapI_bw(5) = -12
						CapI_bw(6) = -10
						CapI_bw(7) = -10
						CapI_bw(8) = -10
						CapI_bw(9) = -10
						CapI_bw(10) = -8
						CapI_bw(11) = -8
						CapI_bw(12) = -6
						CapI_bw(13) = -6
						CapI_bw(14) = -6
						CapI_bw(15) = -6
						CapI_bw(16) = -5
						CapI_bw(17) = -4
						CapI_bw(18) = -4
						CapI_bw(19) = -4
						CapI_bw(20) = -3
						CapI_bw(21) = -3
						CapI_bw(22) = -3
						CapI_bw(23) = -3
						CapI_bw(24) = -2
						CapI_bw(25) = -2
						CapI_bw(26) = -1
						CapI_bw(27) = 0
						CapI_bw(28) = 2
						CapI_bw(29) = 2
						CapI_bw(30) = 5
						CapI_bw(31) = 6
						CapI_bw(32) = 8
						CapI_bw(33) = 10
						CapI_bw(34) = 14
						CapI_bw(35) = 14
						CapJ_bw(1) = 2
						CapJ_bw(2) = 10
						CapJ_bw(3) = 12
						CapJ_bw(4) = 14
						CapJ_bw(5) = 20
						CapJ_bw(6) = 2
						CapJ_bw(7) = 10
						CapJ_bw(8) = 14
						CapJ_bw(9) = 18
						CapJ_bw(10) = 2
						CapJ_bw(11) = 8
						CapJ_bw(12) = 2
						CapJ_bw(13) = 6
						CapJ_bw(14) = 7
						CapJ_bw(15) = 8
						CapJ_bw(16) = 10
						CapJ_bw(17) = 4
						CapJ_bw(18) = 5
						CapJ_bw(19) = 8
						CapJ_bw(20) = 1
						CapJ_bw(21) = 3
						CapJ_bw(22) = 5
						CapJ_bw(23) = 6
						CapJ_bw(24) = 0
						CapJ_bw(25) = 1
						CapJ_bw(26) = 0
						CapJ_bw(27) = 3
						CapJ_bw(28) = 0
						CapJ_bw(29) = 1
						CapJ_bw(30) = 0
						CapJ_bw(31) = 1
						CapJ_bw(32) = 1
						CapJ_bw(33) = 1
						CapJ_bw(34) = 3
						CapJ_bw(35) = 7
						' Coefficients in this table span about 1.25E-13 to about 5.7E+09 in size.
						' The smallest sits in a CapI_bw -12 row.
						SmallN_bw(1) = 1.25244360717979E-13
						SmallN_bw(2) = -0.0126599322553713
						SmallN_bw(3) = 5.06878030140626
						SmallN_bw(4) = 31.7847171154202
						SmallN_bw(5) = -391041.161399932
						SmallN_bw(6) = -9.75733406392044E-11
						SmallN_bw(7) = -18.6312419488279
						SmallN_bw(8) = 510.973543414101
						SmallN_bw(9) = 373847.005822362
						SmallN_bw(10) = 2.99804024666572E-08
						SmallN_bw(11) = 20.0544393820342
						SmallN_bw(12) = -4.98030487662829E-06
						SmallN_bw(13) = -10.230180636003
						SmallN_bw(14) = 55.2819126990325
						SmallN_bw(15) = -206.211367510878
						SmallN_bw(16) = -7940.12232324823
						SmallN_bw(17) = 7.82248472028153
						SmallN_bw(18) = -58.6544326902468
						SmallN_bw(19) = 3550.73647696481
						SmallN_bw(20) = -0.000115303107290162
						SmallN_bw(21) = -1.75092403171802
						SmallN_bw(22) = 257.98168774816
						SmallN_bw(23) = -727.048374179467
						SmallN_bw(24) = 0.000121644822609198
						SmallN_bw(25) = 0.0393137871762692
						SmallN_bw(26) = 0.00704181005909296
						SmallN_bw(27) = -82.910820069811
						SmallN_bw(28) = -0.26517881813125
						SmallN_bw(29) = 13.7531682453991
						SmallN_bw(30) = -52.2394090753046
						SmallN_bw(31) = 2405.56298941048
						SmallN_bw(32) = -22736.1631268929
						SmallN_bw(33) = 89074.6343932567
						SmallN_bw(34) = -2.39234565822486E+07
						SmallN_bw(35) = 5.68795808129714E+09
				End Select
		End Select
	End Sub
	
	' ----------------------------------------------------------------------------------------------------------------------
	' bkss97.f
	' functions: dasme_be, tm_bw
	'
	' functions used for the backward equations for regions 1,2,3 to atain an initial (t,rho) value
	'
	' version: July 12, 2013
	' ----------------------------------------------------------------------------------------------------------------------
	Private Function GetDasmeFromBackwardEquations(ByVal Pressure As Double, ByVal Property2 As Integer, ByVal Property2Value As Double, ByVal Region As Integer) As Double
		'purpose: this function returns a density value for a specified pressure and a second property
		'input:
		'  pressure: value in mpa for which density is to be calculated
		'  property2 : specifies the thermodynamic property that is stored in variable property2value
		'output:
		'  function return value: dasme_be value (density) in kg/m3
		Dim I, SubRegion As Integer
		' Errors are skipped here as well in EXE_Mode. If the subregion lookup or the table load
		' fails, execution still reaches the sum with whatever the shared arrays hold at that
		' moment.
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Only Property2 codes 3 and 6, with Region 3 and a SubRegion of 4 or 5, compute anything.
		' Every other combination leaves the return value at its default of 0, and the reciprocal
		' of 0.0 after the Select gives positive infinity for a Double rather than an exception.
		Select Case Property2
			Case 3
				Select Case Region
					Case 3
						' The value from GetSubRegion97 chooses the branch below; only 4 and 5 are
						' handled, so any other result skips the sum entirely.
						SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
						' The sum reads NumBackwardEqConstantValues, CapI_bw, CapJ_bw and
						' SmallN_bw, so this call must leave them holding the table for this
						' Region, Property2 and SubRegion before the loop runs.
						Call SetDensityBackwardEquationConstantValues(Region, Property2, SubRegion)
						Select Case SubRegion
							Case 4
								' The return variable doubles as the running total, so it is reset
								' to 0 before terms are accumulated.
								GetDasmeFromBackwardEquations = 0.0#
								For I = 1 To NumBackwardEqConstantValues
									' Each term is SmallN_bw(I) times (Pressure / PStar3_BWVPHa +
									' 0.128) ^ CapI_bw(I) times (Property2Value / HStar3_BWVPHa -
									' 0.727) ^ CapJ_bw(I). For example, if Pressure /
									' PStar3_BWVPHa is 0.872 and Property2Value / HStar3_BWVPHa is
									' 1.727, both bases are 1 and the sum equals the sum of the
									' coefficients.
									GetDasmeFromBackwardEquations = GetDasmeFromBackwardEquations + SmallN_bw(I) * (Pressure / PStar3_BWVPHa + 0.128) ^ CapI_bw(I) * (Property2Value / HStar3_BWVPHa - 0.727) ^ CapJ_bw(I)
								Next I
								' Scaling by VStar3_BWVPHa gives the quantity whose reciprocal is
								' returned. With a scaled total of 0.002 the function returns 500.
								GetDasmeFromBackwardEquations = VStar3_BWVPHa * GetDasmeFromBackwardEquations
							Case 5
								GetDasmeFromBackwardEquations = 0.0#
								For I = 1 To NumBackwardEqConstantValues
									' Subregion 5 has its own reference values, PStar3_BWVPHb and
									' HStar3_BWVPHb, and shifts of 0.0661 and -0.72. The two
									' subregion branches are therefore not interchangeable, even
									' though the loop has the same shape.
									GetDasmeFromBackwardEquations = GetDasmeFromBackwardEquations + SmallN_bw(I) * (Pressure / PStar3_BWVPHb + 0.0661) ^ CapI_bw(I) * (Property2Value / HStar3_BWVPHb - 0.72) ^ CapJ_bw(I)
								Next I
								GetDasmeFromBackwardEquations = VStar3_BWVPHb * GetDasmeFromBackwardEquations
						End Select
				End Select
			' Property2 code 6 mirrors code 3, but scales the second input by the SStar3_BWVPS
			' constants and uses different shifts in each subregion.
			Case 6
				Select Case Region
					Case 3
						SubRegion = GetSubRegion97(Region, 1, Pressure, Property2, Property2Value)
						Call SetDensityBackwardEquationConstantValues(Region, Property2, SubRegion)
						Select Case SubRegion
							Case 4
								GetDasmeFromBackwardEquations = 0.0#
								For I = 1 To NumBackwardEqConstantValues
									' Subregion 4 shifts by 0.187 and -0.755 with PStar3_BWVPSa
									' and SStar3_BWVPSa. In a row whose exponents are both 0, both
									' factors are 1 and the term equals its SmallN_bw value.
									GetDasmeFromBackwardEquations = GetDasmeFromBackwardEquations + SmallN_bw(I) * (Pressure / PStar3_BWVPSa + 0.187) ^ CapI_bw(I) * (Property2Value / SStar3_BWVPSa - 0.755) ^ CapJ_bw(I)
								Next I
								GetDasmeFromBackwardEquations = VStar3_BWVPSa * GetDasmeFromBackwardEquations
							Case 5
								GetDasmeFromBackwardEquations = 0.0#
								For I = 1 To NumBackwardEqConstantValues
									' Subregion 5 under code 6 applies shifts of 0.298 and -0.816
									' with PStar3_BWVPSb and SStar3_BWVPSb.
									GetDasmeFromBackwardEquations = GetDasmeFromBackwardEquations + SmallN_bw(I) * (Pressure / PStar3_BWVPSb + 0.298) ^ CapI_bw(I) * (Property2Value / SStar3_BWVPSb - 0.816) ^ CapJ_bw(I)
								Next I
								' As in the other branches, the scaled total is inverted after the
								' Select, so a total of zero here also ends in infinity.
								GetDasmeFromBackwardEquations = VStar3_BWVPSb * GetDasmeFromBackwardEquations
						End Select
				End Select
		End Select
		' Convert them to the units of density
		GetDasmeFromBackwardEquations = 1.0# / GetDasmeFromBackwardEquations
	End Function
	
End Module
