' Chooses a single pairing from eleven candidate entries, where the text "NON" marks a candidate
' as absent. RENP3 walks 45 fixed candidate pairs in a set order and counts those whose two
' members are both present. The third present pair, joined as "first-second", is the result; the
' two pairs before it are only counted, and any after it are ignored. When fewer than three pairs
' qualify, the function returns "NON", so callers can test the result the same way they test its
' inputs. No state is kept between calls.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Partial Module TicketChice

	'Ｒ連勝複式の推奨馬券(View)を決定する関数
	Public Function [RENP3](ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単穴1 As String, ByVal 単穴2 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String) As String

		' The result starts as "NON" and is overwritten at most once, since the counter equals 3
		' at only one step.
		Dim Ret_VB As String
		' RepInt and Ret_Cnt always hold the same running count of qualifying pairs; each block
		' adds one to Ret_Cnt into RepInt and copies it back, so either variable could be tested.
		Dim RepInt, Ret_Cnt As Integer

		Ret_VB = "NON"
		RepInt = 0

		' Pair order decides the result: 単勝1L1 is paired with every later candidate, then 単勝2L1
		' with every later one, and so on down to 単穴2, with 単勝1L2 placed at the end of each row.
		' The 単勝押さえ entries are never paired with each other or with 単勝1L2, so they count only
		' alongside the candidates before them.
		Ret_Cnt = 0
		' Example: with only 単勝1L1, 単勝2L1 and 単穴1 present, this pair counts 1, 単勝1L1 with 単穴1
		' counts 2, and 単勝2L1 with 単穴1 counts 3, giving those two values joined by "-". With all
		' four 単勝nL1 present, the result is 単勝1L1 with 単勝4L1.
		If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝2L1
		End If
		If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝3L1
		End If
		If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝4L1
		End If
		If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単穴1
		End If
		If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単穴2
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝押さえ1
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝押さえ2
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝押さえ3
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝押さえ4
		End If
		If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝1L1 & "-" & 単勝1L2
		End If
		' Second row: 単勝2L1 against the candidates after it; its pairing with 単勝1L1 was already
		' counted in the first row.
		If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝3L1
		End If
		If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝4L1
		End If
		If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単穴1
		End If
		If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単穴2
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝押さえ1
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝押さえ2
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝押さえ3
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝押さえ4
		End If
		If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝2L1 & "-" & 単勝1L2
		End If
		' Third row: 単勝3L1 against the candidates after it, starting with 単勝4L1.
		If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝4L1
		End If
		If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単穴1
		End If
		If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単穴2
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝押さえ1
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝押さえ2
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝押さえ3
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝押さえ4
		End If
		If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝3L1 & "-" & 単勝1L2
		End If
		' Fourth row: 単勝4L1 against the 単穴, 単勝押さえ and 単勝1L2 candidates.
		If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単穴1
		End If
		If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単穴2
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単勝押さえ1
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単勝押さえ2
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単勝押さえ3
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単勝押さえ4
		End If
		If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単勝4L1 & "-" & 単勝1L2
		End If
		' From here neither member is a 単勝nL1 entry. Example: with only 単穴1, 単穴2 and 単勝押さえ1
		' present, 単穴1 with 単穴2 counts 1, 単穴1 with 単勝押さえ1 counts 2, and 単穴2 with 単勝押さえ1 counts 3,
		' so that last pair is returned.
		If 単穴1 <> "NON" And 単穴2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単穴2
		End If
		If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単勝押さえ1
		End If
		If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単勝押さえ2
		End If
		If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単勝押さえ3
		End If
		If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単勝押さえ4
		End If
		If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴1 & "-" & 単勝1L2
		End If
		' Last row: no 単勝押さえ value or 単勝1L2 is ever the left member of a pair.
		If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴2 & "-" & 単勝押さえ1
		End If
		If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴2 & "-" & 単勝押さえ2
		End If
		If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴2 & "-" & 単勝押さえ3
		End If
		If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴2 & "-" & 単勝押さえ4
		End If
		If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
			RepInt = Ret_Cnt + 1 : Ret_Cnt = RepInt
			If RepInt = 3 Then Ret_VB = 単穴2 & "-" & 単勝1L2
		End If

		' Returns "NON" when fewer than three pairs qualified, for example when at most two
		' candidates are present, or when the only present candidates are 単勝押さえ entries and 単勝1L2.
		Return Ret_VB

	End Function

End Module
