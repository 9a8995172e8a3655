Option Strict Off
Option Explicit On
Imports System.Windows.Forms

''' <summary>
''' Groups the status-code handling and the exception builders. GetErrorText turns a numeric code
''' into message text. CheckReturnCode uses that text and, depending on the code, passes, fails
''' quietly or throws. The Create helpers only construct argument exceptions. Every member except
''' ShowMessage is Shared, so no instance is needed to use it. The class is not sealed, which lets
''' derived classes reach the Protected helpers.
''' </summary>
Friend Class ErrorHelper
	''' <summary>
	''' Shows a modal box with a single OK button and blocks until the user dismisses it. It is an
	''' instance member, so it is reachable only through an ErrorHelper instance or a derived class.
	''' </summary>
	Protected Sub ShowMessage(ByVal sMessage As String, ByVal sCaption As String, ByVal oIcon As MessageBoxIcon)
		' The DialogResult that Show returns is discarded. With OK as the only button there is no
		' choice to read back. No owner window is passed, so the overload without an owner is
		' used.
		MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, oIcon)
	End Sub
	''' <summary>
	''' Only builds the exception. The caller decides where to throw it, so the throw site appears
	''' in the caller's stack trace.
	''' </summary>
	Private Shared Function InvalidOpEx(ByVal sMessage As String) As System.InvalidOperationException
		' This helper is Private and only CheckReturnCode in this class calls it. Changing the
		' exception type here changes what every throwing code raises there.
		Return New System.InvalidOperationException(sMessage)
	End Function
	''' <summary>
	''' Returns True only for 0. On a throwing code the exception carries the code, the upper-cased
	''' file name, sMsg and the looked-up text. sFileName must not be Nothing, or ToUpper throws
	''' before the intended exception.
	''' </summary>
	Public Shared Function CheckReturnCode(ByVal iFileOp As Short, ByVal sFileName As String, ByVal sMsg As String) As Boolean
		' Zero is handled before GetErrorText is called, so a successful call does no resource
		' lookup. It also never touches the Case Else text that GetErrorText would give for 0.
		If iFileOp = 0 Then
			CheckReturnCode = True
			' Without this exit the result would still be True, because 0 matches no arm of the
			' Select below and the True already assigned would stand. But GetErrorText would then
			' run for nothing.
			Exit Function
		End If
		Dim fail_else As Boolean
		' The text ends up on the second line of the exception message, after Environment.NewLine
		' and one more looked-up string.
		Dim vCaption As String
		' The text is looked up for every nonzero code, even those that end up returning False and
		' never use it.
		vCaption = GetErrorText(iFileOp)
		' Trace of a throwing code: CheckReturnCode(3, "ledger", "read") looks up GetErrorText(3),
		' matches Case 3 and throws. Its message holds 3, LEDGER, read and the Case 3 text. For an
		' unlisted small code such as 9, the Case 9 text is looked up, no arm matches, and False
		' comes back. Because iFileOp is a Short, the Is > 88 arm covers 89 through 32767.
		Select Case iFileOp
			' Only the codes listed here, plus every code above 88, throw. Any other nonzero code
			' falls out of the Select and returns False, so callers must test the result. For
			' example, 88 returns False and 89 throws. Codes 1, 4, 6 and 81 also return False, and
			' so does any negative code.
			Case 2, 3, 5, 8, 10, 12, 14, 15, 18, 22, 24, 42, 46, 47, 54, 80, 82, 85, 86, 87, Is > 88
				fail_else = False
				' The InvalidOperationException replaces any return value. A caller that catches
				' it gets no True/False result for that call.
				Throw ErrorHelper.InvalidOpEx(ResourceStrings.Lookup(1287111906) & iFileOp.ToString & ResourceStrings.Lookup(1287111923) & sFileName.ToUpper & ResourceStrings.Lookup(1287111878) & sMsg & ResourceStrings.Lookup(1287111893) & Environment.NewLine & ResourceStrings.Lookup(1287111901) & vCaption)
		End Select
	End Function
	''' <summary>
	''' Maps a status code to its message text. Select matches by value, not by position, so the
	''' order of the cases has no effect. Every case value fits in a Short.
	''' </summary>
	Public Shared Function GetErrorText(ByVal iErrorNo As Short) As String
		' Every path through this Select assigns the result exactly once, because Case Else
		' catches any value without its own arm. No arithmetic is done on iErrorNo, so even -32768
		' or 32767 simply take the Case Else text.
		Select Case iErrorNo
			' Code 1 has text but is not in CheckReturnCode's throw list. That makes it one of the
			' nonzero codes that return False silently.
			Case 1
				GetErrorText = ResourceStrings.Lookup(1287111849)
			' Code 2 is in CheckReturnCode's throw list, so this text is what ends the exception
			' message raised for it.
			Case 2
				GetErrorText = ResourceStrings.Lookup(1287111818)
			Case 3
				GetErrorText = ResourceStrings.Lookup(1287111783)
			' Codes 4 and 6 are not in the throw list. Within this class their texts surface only
			' through a direct GetErrorText call, because CheckReturnCode returns False for them
			' and drops the text.
			Case 4
				GetErrorText = ResourceStrings.Lookup(1287111795)
			Case 5
				GetErrorText = ResourceStrings.Lookup(1287111763)
			Case 6
				GetErrorText = ResourceStrings.Lookup(1287111739)
			' From 7 to 21, only 8, 10, 12, 14, 15 and 18 throw. For 7, 9, 11, 13, 16, 17, 19, 20
			' and 21, CheckReturnCode returns False.
			Case 7
				GetErrorText = ResourceStrings.Lookup(1287112166)
			Case 8
				GetErrorText = ResourceStrings.Lookup(1287112128)
			Case 9
				GetErrorText = ResourceStrings.Lookup(1287112101)
			Case 10
				GetErrorText = ResourceStrings.Lookup(1287112065)
			Case 11
				GetErrorText = ResourceStrings.Lookup(1287112046)
			Case 12
				GetErrorText = ResourceStrings.Lookup(1287112006)
			Case 13
				GetErrorText = ResourceStrings.Lookup(1287112019)
			Case 14
				GetErrorText = ResourceStrings.Lookup(1287111977)
			Case 15
				GetErrorText = ResourceStrings.Lookup(1287111945)
			Case 16
				GetErrorText = ResourceStrings.Lookup(1287112424)
			Case 17
				GetErrorText = ResourceStrings.Lookup(1287112399)
			Case 18
				GetErrorText = ResourceStrings.Lookup(1287112354)
			Case 19
				GetErrorText = ResourceStrings.Lookup(1287112370)
			Case 20
				GetErrorText = ResourceStrings.Lookup(1287112328)
			Case 21
				GetErrorText = ResourceStrings.Lookup(1287112310)
			' 22 and 24 throw but 23 does not, so neighbouring codes can behave differently in
			' CheckReturnCode.
			Case 22
				GetErrorText = ResourceStrings.Lookup(1287112282)
			Case 23
				GetErrorText = ResourceStrings.Lookup(1287112207)
			Case 24
				GetErrorText = ResourceStrings.Lookup(1287112693)
			' Every code from 25 through 41 returns False in CheckReturnCode. 42 is the next one
			' in the throw list.
			Case 25
				GetErrorText = ResourceStrings.Lookup(1287112580)
			Case 26
				GetErrorText = ResourceStrings.Lookup(1287112550)
			Case 27
				GetErrorText = ResourceStrings.Lookup(1287112562)
			Case 28
				GetErrorText = ResourceStrings.Lookup(1287112521)
			Case 29
				GetErrorText = ResourceStrings.Lookup(1287112493)
			Case 30
				GetErrorText = ResourceStrings.Lookup(1287112450)
			Case 31
				GetErrorText = ResourceStrings.Lookup(1287112475)
			Case 32
				GetErrorText = ResourceStrings.Lookup(1287110911)
			' There is no Case 33, so 33 gets the Case Else text here. Because 33 is neither
			' listed nor above 88, CheckReturnCode returns False for it.
			Case 34
				GetErrorText = ResourceStrings.Lookup(1287110872)
			Case 35
				GetErrorText = ResourceStrings.Lookup(1287110786)
			Case 36
				GetErrorText = ResourceStrings.Lookup(1287110810)
			Case 37
				GetErrorText = ResourceStrings.Lookup(1287110770)
			Case 38
				GetErrorText = ResourceStrings.Lookup(1287110706)
			Case 39
				GetErrorText = ResourceStrings.Lookup(1287110683)
			Case 40
				GetErrorText = ResourceStrings.Lookup(1287111125)
			Case 41
				GetErrorText = ResourceStrings.Lookup(1287111061)
			' 42 is the only code between 25 and 45 that makes CheckReturnCode throw.
			Case 42
				GetErrorText = ResourceStrings.Lookup(1287111034)
			Case 43
				GetErrorText = ResourceStrings.Lookup(1287110950)
			Case 44
				GetErrorText = ResourceStrings.Lookup(1287110971)
			Case 45
				GetErrorText = ResourceStrings.Lookup(1287110935)
			' 46 and 47 throw. 48 through 53 return False.
			Case 46
				GetErrorText = ResourceStrings.Lookup(1287111400)
			Case 47
				GetErrorText = ResourceStrings.Lookup(1287111372)
			Case 48
				GetErrorText = ResourceStrings.Lookup(1287111345)
			Case 49
				GetErrorText = ResourceStrings.Lookup(1287111268)
			Case 50
				GetErrorText = ResourceStrings.Lookup(1287111281)
			Case 51
				GetErrorText = ResourceStrings.Lookup(1287111250)
			Case 52
				GetErrorText = ResourceStrings.Lookup(1287111211)
			Case 53
				GetErrorText = ResourceStrings.Lookup(1287111180)
			' 54 is the last thrown code below 80. 55 has no case here, so it gets the Case Else
			' text and returns False in CheckReturnCode.
			Case 54
				GetErrorText = ResourceStrings.Lookup(1287111652)
			' 56 through 59 are the last codes with their own text before 80. None of them is in
			' the throw list, so all four return False.
			Case 56
				GetErrorText = ResourceStrings.Lookup(1287111674)
			Case 57
				GetErrorText = ResourceStrings.Lookup(1287111637)
			Case 58
				GetErrorText = ResourceStrings.Lookup(1287111593)
			Case 59
				GetErrorText = ResourceStrings.Lookup(1287111572)
			' From this block, 80, 82, 85, 86 and 87 throw in CheckReturnCode. 81, 83, 84 and 88
			' only return False.
			Case 80
				GetErrorText = ResourceStrings.Lookup(1287111530)
			Case 81
				GetErrorText = ResourceStrings.Lookup(1287111506)
			Case 82
				GetErrorText = ResourceStrings.Lookup(1287111468)
			Case 83
				GetErrorText = ResourceStrings.Lookup(1287111480)
			Case 84
				GetErrorText = ResourceStrings.Lookup(1287111449)
			Case 85
				GetErrorText = ResourceStrings.Lookup(1287118016)
			Case 86
				GetErrorText = ResourceStrings.Lookup(1287117997)
			Case 87
				GetErrorText = ResourceStrings.Lookup(1287117965)
			' Code 88 has its own text, but CheckReturnCode does not throw for it because it is
			' neither listed nor above 88.
			Case 88
				GetErrorText = ResourceStrings.Lookup(1287117931)
			' There is no Case 89, so CheckReturnCode(89, ...) throws with the Case Else text as
			' the last line of its message. 90 is the first code above 88 that throws with its own
			' text.
			Case 90
				GetErrorText = ResourceStrings.Lookup(1287117900)
			Case 91
				GetErrorText = ResourceStrings.Lookup(1287117875)
			Case 92
				GetErrorText = ResourceStrings.Lookup(1287118305)
			Case 93
				GetErrorText = ResourceStrings.Lookup(1287118282)
			Case 94
				GetErrorText = ResourceStrings.Lookup(1287118268)
			Case 95
				GetErrorText = ResourceStrings.Lookup(1287118198)
			Case 96
				GetErrorText = ResourceStrings.Lookup(1287118160)
			Case 97
				GetErrorText = ResourceStrings.Lookup(1287118095)
			Case 98
				GetErrorText = ResourceStrings.Lookup(1287118571)
			Case 99
				GetErrorText = ResourceStrings.Lookup(1287118509)
			Case 100
				GetErrorText = ResourceStrings.Lookup(1287118449)
			Case 101
				GetErrorText = ResourceStrings.Lookup(1287118427)
			Case 102
				GetErrorText = ResourceStrings.Lookup(1287118352)
			Case 103
				GetErrorText = ResourceStrings.Lookup(1287118789)
			Case 104
				GetErrorText = ResourceStrings.Lookup(1287118752)
			Case 105
				GetErrorText = ResourceStrings.Lookup(1287118749)
			Case 106
				GetErrorText = ResourceStrings.Lookup(1287118639)
			Case 107
				GetErrorText = ResourceStrings.Lookup(1287117036)
			' With no Case 108, code 108 throws in CheckReturnCode carrying the shared fallback
			' text, unlike its neighbours 107 and 109.
			Case 109
				GetErrorText = ResourceStrings.Lookup(1287116989)
			Case 110
				GetErrorText = ResourceStrings.Lookup(1287116874)
			Case 111
				GetErrorText = ResourceStrings.Lookup(1287116831)
			Case 112
				GetErrorText = ResourceStrings.Lookup(1287117238)
			Case 113
				GetErrorText = ResourceStrings.Lookup(1287117152)
			Case 114
				GetErrorText = ResourceStrings.Lookup(1287117111)
			Case 115
				GetErrorText = ResourceStrings.Lookup(1287117549)
			Case 116
				GetErrorText = ResourceStrings.Lookup(1287117481)
			' Codes 117 to 129 have no case here. Being above 88, they throw with the fallback
			' text. The same holds for the other gaps up to 163, such as 131, 137 and 152 to 160.
			Case 130
				GetErrorText = ResourceStrings.Lookup(1287117436)
			Case 132
				GetErrorText = ResourceStrings.Lookup(1287117359)
			Case 133
				GetErrorText = ResourceStrings.Lookup(1287117330)
			Case 134
				GetErrorText = ResourceStrings.Lookup(1287117785)
			Case 135
				GetErrorText = ResourceStrings.Lookup(1287117671)
			Case 136
				GetErrorText = ResourceStrings.Lookup(1287117606)
			Case 138
				GetErrorText = ResourceStrings.Lookup(1287116028)
			Case 139
				GetErrorText = ResourceStrings.Lookup(1287115951)
			Case 140
				GetErrorText = ResourceStrings.Lookup(1287115891)
			Case 143
				GetErrorText = ResourceStrings.Lookup(1287115870)
			Case 147
				GetErrorText = ResourceStrings.Lookup(1287116273)
			Case 148
				GetErrorText = ResourceStrings.Lookup(1287116255)
			Case 151
				GetErrorText = ResourceStrings.Lookup(1287116216)
			Case 161
				GetErrorText = ResourceStrings.Lookup(1287116133)
			Case 162
				GetErrorText = ResourceStrings.Lookup(1287116067)
			Case 163
				GetErrorText = ResourceStrings.Lookup(1287116459)
			' All codes from 1001 up are above 88. When they reach CheckReturnCode they always
			' throw, and their text here appears in that exception.
			Case 1001
				GetErrorText = ResourceStrings.Lookup(1287116388)
			Case 1002
				GetErrorText = ResourceStrings.Lookup(1287116362)
			Case 1003
				GetErrorText = ResourceStrings.Lookup(1287116336)
			Case 1004
				GetErrorText = ResourceStrings.Lookup(1287116778)
			Case 1005
				GetErrorText = ResourceStrings.Lookup(1287116744)
			Case 1006
				GetErrorText = ResourceStrings.Lookup(1287116685)
			Case 1007
				GetErrorText = ResourceStrings.Lookup(1287116615)
			Case 1008
				GetErrorText = ResourceStrings.Lookup(1287116586)
			Case 1009
				GetErrorText = ResourceStrings.Lookup(1287116573)
			Case 1010
				GetErrorText = ResourceStrings.Lookup(1287114966)
			Case 1011
				GetErrorText = ResourceStrings.Lookup(1287114909)
			Case 1012
				GetErrorText = ResourceStrings.Lookup(1287114837)
			Case 1013
				GetErrorText = ResourceStrings.Lookup(1287114795)
			Case 1015
				GetErrorText = ResourceStrings.Lookup(1287114764)
			Case 1016
				GetErrorText = ResourceStrings.Lookup(1287115218)
			Case 1017
				GetErrorText = ResourceStrings.Lookup(1287115140)
			Case 1018
				GetErrorText = ResourceStrings.Lookup(1287115094)
			Case 1019
				GetErrorText = ResourceStrings.Lookup(1287115500)
			Case 1020
				GetErrorText = ResourceStrings.Lookup(1287115361)
			Case 1021
				GetErrorText = ResourceStrings.Lookup(1287115353)
			Case 1022
				GetErrorText = ResourceStrings.Lookup(1287115277)
			' Codes 164 to 1000, 1014 and 1023 to 1999 have no case. They share the fallback text
			' and still throw in CheckReturnCode.
			Case 2000
				GetErrorText = ResourceStrings.Lookup(1287115765)
			Case 2001
				GetErrorText = ResourceStrings.Lookup(1287115727)
			Case 2003
				GetErrorText = ResourceStrings.Lookup(1287115696)
			Case 2004
				GetErrorText = ResourceStrings.Lookup(1287115643)
			Case 2005
				GetErrorText = ResourceStrings.Lookup(1287115615)
			Case 2006
				GetErrorText = ResourceStrings.Lookup(1287115535)
			Case 2007
				GetErrorText = ResourceStrings.Lookup(1287105779)
			Case 2008
				GetErrorText = ResourceStrings.Lookup(1287105757)
			Case 2009
				GetErrorText = ResourceStrings.Lookup(1287105722)
			' This resource entry is shared with code 3011.
			Case 2010
				GetErrorText = ResourceStrings.Lookup(1287105642)
			Case 2011
				GetErrorText = ResourceStrings.Lookup(1287105549)
			Case 2012
				GetErrorText = ResourceStrings.Lookup(1287106042)
			Case 2300
				GetErrorText = ResourceStrings.Lookup(1287105977)
			Case 2301
				GetErrorText = ResourceStrings.Lookup(1287105903)
			Case 2302
				GetErrorText = ResourceStrings.Lookup(1287105867)
			Case 2303
				GetErrorText = ResourceStrings.Lookup(1287105836)
			Case 2304
				GetErrorText = ResourceStrings.Lookup(1287106296)
			Case 2305
				GetErrorText = ResourceStrings.Lookup(1287106212)
			Case 2306
				GetErrorText = ResourceStrings.Lookup(1287106164)
			Case 2307
				GetErrorText = ResourceStrings.Lookup(1287106140)
			Case 2308
				GetErrorText = ResourceStrings.Lookup(1287106104)
			Case 2309
				GetErrorText = ResourceStrings.Lookup(1287106528)
			Case 2312
				GetErrorText = ResourceStrings.Lookup(1287106498)
			Case 2313
				GetErrorText = ResourceStrings.Lookup(1287106490)
			Case 2314
				GetErrorText = ResourceStrings.Lookup(1287106431)
			Case 2316
				GetErrorText = ResourceStrings.Lookup(1287106393)
			Case 2324
				GetErrorText = ResourceStrings.Lookup(1287106323)
			Case 2325
				GetErrorText = ResourceStrings.Lookup(1287104710)
			Case 2326
				GetErrorText = ResourceStrings.Lookup(1287104681)
			Case 2329
				GetErrorText = ResourceStrings.Lookup(1287104629)
			Case 2330
				GetErrorText = ResourceStrings.Lookup(1287104603)
			Case 2331
				GetErrorText = ResourceStrings.Lookup(1287104996)
			Case 2332
				GetErrorText = ResourceStrings.Lookup(1287104959)
			Case 2333
				GetErrorText = ResourceStrings.Lookup(1287104888)
			Case 2334
				GetErrorText = ResourceStrings.Lookup(1287104771)
			Case 2335
				GetErrorText = ResourceStrings.Lookup(1287105237)
			Case 2336
				GetErrorText = ResourceStrings.Lookup(1287105126)
			Case 2337
				GetErrorText = ResourceStrings.Lookup(1287105087)
			Case 2338
				GetErrorText = ResourceStrings.Lookup(1287105490)
			Case 2339
				GetErrorText = ResourceStrings.Lookup(1287105392)
			Case 2340
				GetErrorText = ResourceStrings.Lookup(1287105280)
			Case 2341
				GetErrorText = ResourceStrings.Lookup(1287103710)
			Case 2342
				GetErrorText = ResourceStrings.Lookup(1287103585)
			Case 2343
				GetErrorText = ResourceStrings.Lookup(1287103550)
			' 2900 through 2922 all have their own text except 2914, which falls to Case Else.
			Case 2900
				GetErrorText = ResourceStrings.Lookup(1287103514)
			Case 2901
				GetErrorText = ResourceStrings.Lookup(1287103961)
			Case 2902
				GetErrorText = ResourceStrings.Lookup(1287103847)
			Case 2903
				GetErrorText = ResourceStrings.Lookup(1287103793)
			Case 2904
				GetErrorText = ResourceStrings.Lookup(1287104205)
			Case 2905
				GetErrorText = ResourceStrings.Lookup(1287104144)
			Case 2906
				GetErrorText = ResourceStrings.Lookup(1287104037)
			Case 2907
				GetErrorText = ResourceStrings.Lookup(1287104468)
			Case 2908
				GetErrorText = ResourceStrings.Lookup(1287104385)
			Case 2909
				GetErrorText = ResourceStrings.Lookup(1287102695)
			Case 2910
				GetErrorText = ResourceStrings.Lookup(1287102594)
			Case 2911
				GetErrorText = ResourceStrings.Lookup(1287102519)
			Case 2912
				GetErrorText = ResourceStrings.Lookup(1287102957)
			Case 2913
				GetErrorText = ResourceStrings.Lookup(1287102784)
			Case 2915
				GetErrorText = ResourceStrings.Lookup(1287102751)
			Case 2916
				GetErrorText = ResourceStrings.Lookup(1287103153)
			Case 2917
				GetErrorText = ResourceStrings.Lookup(1287103079)
			Case 2918
				GetErrorText = ResourceStrings.Lookup(1287103476)
			Case 2919
				GetErrorText = ResourceStrings.Lookup(1287103274)
			Case 2920
				GetErrorText = ResourceStrings.Lookup(1287109774)
			Case 2921
				GetErrorText = ResourceStrings.Lookup(1287109640)
			Case 2922
				GetErrorText = ResourceStrings.Lookup(1287110111)
			' 3000 through 3030 have their own text except 3007 and 3024. Those two, and 3031 to
			' 3102, fall to Case Else.
			Case 3000
				GetErrorText = ResourceStrings.Lookup(1287110008)
			Case 3001
				GetErrorText = ResourceStrings.Lookup(1287109892)
			Case 3002
				GetErrorText = ResourceStrings.Lookup(1287110393)
			Case 3003
				GetErrorText = ResourceStrings.Lookup(1287110335)
			Case 3004
				GetErrorText = ResourceStrings.Lookup(1287110212)
			Case 3005
				GetErrorText = ResourceStrings.Lookup(1287110147)
			Case 3006
				GetErrorText = ResourceStrings.Lookup(1287110607)
			Case 3008
				GetErrorText = ResourceStrings.Lookup(1287110533)
			Case 3009
				GetErrorText = ResourceStrings.Lookup(1287110513)
			Case 3010
				GetErrorText = ResourceStrings.Lookup(1287110491)
			' This uses the same resource entry as 2010, so both codes show identical text.
			' Changing that resource affects both.
			Case 3011
				GetErrorText = ResourceStrings.Lookup(1287105642)
			Case 3012
				GetErrorText = ResourceStrings.Lookup(1287110402)
			Case 3013
				GetErrorText = ResourceStrings.Lookup(1287108802)
			Case 3014
				GetErrorText = ResourceStrings.Lookup(1287108720)
			Case 3015
				GetErrorText = ResourceStrings.Lookup(1287108652)
			Case 3016
				GetErrorText = ResourceStrings.Lookup(1287109098)
			Case 3017
				GetErrorText = ResourceStrings.Lookup(1287109038)
			Case 3018
				GetErrorText = ResourceStrings.Lookup(1287109018)
			Case 3019
				GetErrorText = ResourceStrings.Lookup(1287108984)
			Case 3020
				GetErrorText = ResourceStrings.Lookup(1287108924)
			Case 3021
				GetErrorText = ResourceStrings.Lookup(1287109367)
			Case 3022
				GetErrorText = ResourceStrings.Lookup(1287109296)
			Case 3023
				GetErrorText = ResourceStrings.Lookup(1287109606)
			Case 3025
				GetErrorText = ResourceStrings.Lookup(1287109598)
			Case 3026
				GetErrorText = ResourceStrings.Lookup(1287109510)
			Case 3027
				GetErrorText = ResourceStrings.Lookup(1287109487)
			Case 3028
				GetErrorText = ResourceStrings.Lookup(1287109470)
			Case 3029
				GetErrorText = ResourceStrings.Lookup(1287109380)
			Case 3030
				GetErrorText = ResourceStrings.Lookup(1287109407)
			' This run has gaps at 3109, 3113, 3116 to 3118 and 3120 to 3124, which take the
			' fallback text.
			Case 3103
				GetErrorText = ResourceStrings.Lookup(1287107836)
			Case 3104
				GetErrorText = ResourceStrings.Lookup(1287107773)
			Case 3105
				GetErrorText = ResourceStrings.Lookup(1287107648)
			Case 3106
				GetErrorText = ResourceStrings.Lookup(1287107600)
			Case 3107
				GetErrorText = ResourceStrings.Lookup(1287108005)
			Case 3108
				GetErrorText = ResourceStrings.Lookup(1287107942)
			Case 3110
				GetErrorText = ResourceStrings.Lookup(1287107886)
			Case 3111
				GetErrorText = ResourceStrings.Lookup(1287107860)
			Case 3112
				GetErrorText = ResourceStrings.Lookup(1287108292)
			Case 3114
				GetErrorText = ResourceStrings.Lookup(1287108273)
			Case 3115
				GetErrorText = ResourceStrings.Lookup(1287108166)
			Case 3119
				GetErrorText = ResourceStrings.Lookup(1287108110)
			Case 3125
				GetErrorText = ResourceStrings.Lookup(1287108599)
			Case 3126
				GetErrorText = ResourceStrings.Lookup(1287108471)
			Case 3127
				GetErrorText = ResourceStrings.Lookup(1287108382)
			Case 3128
				GetErrorText = ResourceStrings.Lookup(1287106762)
			' Every code from 3129 through 7001 has no case here and takes the fallback text. In
			' CheckReturnCode each of them still throws, because all are above 88.
			Case 7002
				GetErrorText = ResourceStrings.Lookup(1287106691)
			Case 7003
				GetErrorText = ResourceStrings.Lookup(1287106656)
			Case 7004
				GetErrorText = ResourceStrings.Lookup(1287106599)
			Case 7005
				GetErrorText = ResourceStrings.Lookup(1287107044)
			Case 7006
				GetErrorText = ResourceStrings.Lookup(1287107039)
			Case 7007
				GetErrorText = ResourceStrings.Lookup(1287106960)
			Case 7008
				GetErrorText = ResourceStrings.Lookup(1287106910)
			Case 7009
				GetErrorText = ResourceStrings.Lookup(1287106835)
			Case 7010
				GetErrorText = ResourceStrings.Lookup(1287107282)
			Case 7011
				GetErrorText = ResourceStrings.Lookup(1287107223)
			Case 7012
				GetErrorText = ResourceStrings.Lookup(1287107164)
			Case 7013
				GetErrorText = ResourceStrings.Lookup(1287107081)
			Case 7014
				GetErrorText = ResourceStrings.Lookup(1287107560)
			Case 7016
				GetErrorText = ResourceStrings.Lookup(1287107497)
			' This is the only negative code with its own text. CheckReturnCode never throws for
			' it and returns False.
			Case -6
				GetErrorText = ResourceStrings.Lookup(1287107395)
			Case 7017
				GetErrorText = ResourceStrings.Lookup(1287107376)
			Case 7018
				GetErrorText = ResourceStrings.Lookup(1287097547)
			Case 7019
				GetErrorText = ResourceStrings.Lookup(1287097498)
			Case 7020
				GetErrorText = ResourceStrings.Lookup(1287097401)
			Case 7021
				GetErrorText = ResourceStrings.Lookup(1287097671)
			Case 7022
				GetErrorText = ResourceStrings.Lookup(1287098097)
			Case 7023
				GetErrorText = ResourceStrings.Lookup(1287097981)
			Case 7026
				GetErrorText = ResourceStrings.Lookup(1287098225)
			Case 7028
				GetErrorText = ResourceStrings.Lookup(1287098116)
			Case 7029
				GetErrorText = ResourceStrings.Lookup(1287096565)
			Case 7030
				GetErrorText = ResourceStrings.Lookup(1287096501)
			Case 7031
				GetErrorText = ResourceStrings.Lookup(1287096423)
			Case 7032
				GetErrorText = ResourceStrings.Lookup(1287096359)
			Case 7033
				GetErrorText = ResourceStrings.Lookup(1287096807)
			' These four codes share one message, so editing that resource changes all four.
			Case 7035, 7036, 7037, 7038
				GetErrorText = ResourceStrings.Lookup(1287096739)
			Case 7039
				GetErrorText = ResourceStrings.Lookup(1287096714)
			Case 7040
				GetErrorText = ResourceStrings.Lookup(1287096653)
			Case 7041
				GetErrorText = ResourceStrings.Lookup(1287096588)
			Case 7042
				GetErrorText = ResourceStrings.Lookup(1287097085)
			Case 7046
				GetErrorText = ResourceStrings.Lookup(1287097009)
			Case 7048
				GetErrorText = ResourceStrings.Lookup(1287096945)
			Case 7049
				GetErrorText = ResourceStrings.Lookup(1287096885)
			Case 7050
				GetErrorText = ResourceStrings.Lookup(1287097333)
			Case 7051
				GetErrorText = ResourceStrings.Lookup(1287097306)
			Case 7052
				GetErrorText = ResourceStrings.Lookup(1287097232)
			Case 7053
				GetErrorText = ResourceStrings.Lookup(1287097174)
			Case 7054
				GetErrorText = ResourceStrings.Lookup(1287097100)
			Case 7061
				GetErrorText = ResourceStrings.Lookup(1287095546)
			Case 7062
				GetErrorText = ResourceStrings.Lookup(1287095402)
			Case 7063
				GetErrorText = ResourceStrings.Lookup(1287095319)
			Case 7064
				GetErrorText = ResourceStrings.Lookup(1287095745)
			Case 7065
				GetErrorText = ResourceStrings.Lookup(1287095739)
			Case 8001
				GetErrorText = ResourceStrings.Lookup(1287095624)
			Case 8002
				GetErrorText = ResourceStrings.Lookup(1287095573)
			Case 8003
				GetErrorText = ResourceStrings.Lookup(1287096006)
			Case 8005
				GetErrorText = ResourceStrings.Lookup(1287095998)
			Case 8006
				GetErrorText = ResourceStrings.Lookup(1287095967)
			Case 8007
				GetErrorText = ResourceStrings.Lookup(1287095872)
			Case 8008
				GetErrorText = ResourceStrings.Lookup(1287095870)
			Case 8009
				GetErrorText = ResourceStrings.Lookup(1287096290)
			Case 8010
				GetErrorText = ResourceStrings.Lookup(1287096286)
			Case 8012
				GetErrorText = ResourceStrings.Lookup(1287096213)
			Case 8013
				GetErrorText = ResourceStrings.Lookup(1287096141)
			Case 8016
				GetErrorText = ResourceStrings.Lookup(1287096107)
			Case 8017
				GetErrorText = ResourceStrings.Lookup(1287096073)
			Case 8018
				GetErrorText = ResourceStrings.Lookup(1287094522)
			Case 8019
				GetErrorText = ResourceStrings.Lookup(1287094436)
			Case 8020
				GetErrorText = ResourceStrings.Lookup(1287094420)
			Case 8022
				GetErrorText = ResourceStrings.Lookup(1287094391)
			Case 8023
				GetErrorText = ResourceStrings.Lookup(1287094356)
			Case 8024
				GetErrorText = ResourceStrings.Lookup(1287094279)
			Case 8027
				GetErrorText = ResourceStrings.Lookup(1287094296)
			Case 8030
				GetErrorText = ResourceStrings.Lookup(1287094742)
			Case 8032
				GetErrorText = ResourceStrings.Lookup(1287094713)
			Case 8035
				GetErrorText = ResourceStrings.Lookup(1287094680)
			Case 8039
				GetErrorText = ResourceStrings.Lookup(1287094602)
			Case 8040
				GetErrorText = ResourceStrings.Lookup(1287094587)
			' There is no Case 8501, and 8041 through 8499 have none either, so those codes throw
			' with the fallback text.
			Case 8500
				GetErrorText = ResourceStrings.Lookup(1287095011)
			Case 8502
				GetErrorText = ResourceStrings.Lookup(1287094959)
			Case 8503
				GetErrorText = ResourceStrings.Lookup(1287094883)
			Case 8504
				GetErrorText = ResourceStrings.Lookup(1287094869)
			Case 8505
				GetErrorText = ResourceStrings.Lookup(1287094805)
			Case 8506
				GetErrorText = ResourceStrings.Lookup(1287095228)
			Case 8507
				GetErrorText = ResourceStrings.Lookup(1287095155)
			Case 8508
				GetErrorText = ResourceStrings.Lookup(1287095086)
			Case 8509
				GetErrorText = ResourceStrings.Lookup(1287101676)
			Case 8510
				GetErrorText = ResourceStrings.Lookup(1287101623)
			Case 8511
				GetErrorText = ResourceStrings.Lookup(1287101539)
			Case 8512
				GetErrorText = ResourceStrings.Lookup(1287101477)
			Case 8513
				GetErrorText = ResourceStrings.Lookup(1287101925)
			Case 8514
				GetErrorText = ResourceStrings.Lookup(1287101916)
			Case 8515
				GetErrorText = ResourceStrings.Lookup(1287101844)
			Case 8516
				GetErrorText = ResourceStrings.Lookup(1287101763)
			Case 8517
				GetErrorText = ResourceStrings.Lookup(1287101744)
			Case 8518
				GetErrorText = ResourceStrings.Lookup(1287102146)
			Case 8590
				GetErrorText = ResourceStrings.Lookup(1287102081)
			Case 8591
				GetErrorText = ResourceStrings.Lookup(1287101986)
			Case 8592
				GetErrorText = ResourceStrings.Lookup(1287101972)
			Case 8593
				GetErrorText = ResourceStrings.Lookup(1287102412)
			' 8594 is the highest code with its own text. Everything above it, up to the Short
			' limit of 32767, takes Case Else.
			Case 8594
				GetErrorText = ResourceStrings.Lookup(1287102365)
			' Every value without its own case gets this shared fallback text. That includes 0,
			' the gaps 33, 55, 60 to 79, 89 and 108, and anything above 8594.
			Case Else
				' This arm also catches 0, but CheckReturnCode exits before calling GetErrorText
				' for 0, so this text never appears for a success there. For 9000 it is both the
				' returned text and, since 9000 is above 88, the last line of the exception
				' CheckReturnCode throws. For 55 it is looked up and then discarded.
				GetErrorText = ResourceStrings.Lookup(1287102331)
		End Select
	End Function
	''' <summary>
	''' ArgumentOutOfRangeException takes the parameter name first. Here sMessage becomes ParamName,
	''' and the composed text containing iValue becomes Message. The exception is returned for the
	''' caller to throw.
	''' </summary>
	Protected Shared Function CreateOutOfRange(ByVal sMessage As String, ByVal iValue As Integer) As System.ArgumentOutOfRangeException
		' Being Shared and Protected, it can be called from a derived class through the class name
		' without an instance. Example: CreateOutOfRange("count", 7) yields ParamName "count" and
		' a Message of two looked-up strings around "7". The framework's Message property then
		' appends the parameter name, so "count" still shows when the exception is printed.
		Return New System.ArgumentOutOfRangeException(sMessage, ResourceStrings.Lookup(1287102292) & iValue.ToString & ResourceStrings.Lookup(1287102264))
	End Function
	''' <summary>
	''' Same argument order as CreateOutOfRange. The message shows both iValue and the limit
	''' iMinMax, so the caller must pass whichever bound was broken.
	''' </summary>
	Protected Shared Function CreateRangeOutOfRange(ByVal sMessage As String, ByVal iValue As Integer, ByVal iMinMax As Integer) As System.ArgumentOutOfRangeException
		' Nothing compares iValue with iMinMax here. The helper only formats both numbers into the
		' message. For example, passing 12 and 10 puts 12 and then 10 between the looked-up
		' strings, whichever of them is larger.
		Return New System.ArgumentOutOfRangeException(sMessage, ResourceStrings.Lookup(1287102230) & iValue.ToString & ResourceStrings.Lookup(1287100657) & iMinMax.ToString)
	End Function
	''' <summary>
	''' ArgumentException takes the message first. So, as in the two helpers above, sMessage becomes
	''' ParamName, and the composed string with sMessage and iValue is the Message.
	''' </summary>
	Protected Shared Function CreateArgumentException(ByVal sMessage As String, ByVal iValue As Integer) As System.ArgumentException
		' Example: CreateArgumentException("mode", 5) gives a message of "mode", a looked-up
		' string, "5" and another looked-up string, with ParamName "mode".
		' ArgumentException.Message appends the parameter name, so "mode" appears twice in the
		' printed message.
		Return New System.ArgumentException(sMessage & ResourceStrings.Lookup(1287100613) & iValue.ToString & ResourceStrings.Lookup(1287100634), sMessage)
	End Function
End Class
