' Picks one pairing of horse entries out of fifteen string inputs and returns it as "a-b", or
' "NON" when no pairing is chosen. The three 単的中 candidates are cleared first if they duplicate
' any of the twelve main inputs. A fixed sequence of pairs is then walked, and each pair whose two
' sides are both not "NON" is counted. Only the pair that brings the count to exactly five is
' kept, so the result depends on the order of the If blocks and on which inputs are "NON". The
' function reads and writes nothing outside its ByVal parameters and locals.
Option Strict Off
Option Explicit On

Imports ADODB
Imports JVData_Struct
Imports System.math

Partial Module TicketChice
	
	'5連複×4頭BOX用フォーメーション作成
    Public Function RENH5(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String
		
        ' Running count of qualifying pairs, checked against 5 right after each increment.
        Dim KAISU As Integer '買う回数
        ' Holds the count carried between blocks; each block sets KAISU from it and copies the new
        ' value back, so the two are equal after every block.
        Dim KAISUS As Integer
		' Stays "NON" unless at least five pairs qualify, which makes it the result when too few
		' inputs are present.
		Dim 買い目 As String = "NON" '馬連選択
		
		' A 単的中 value that matches any of the twelve main inputs becomes "NON", so the final group
		' never pairs a horse that is already in the main list. The match is plain string
		' equality, so "3" and "03" are treated as different entries.
		If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or 単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or 単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then
			単的中1 = "NON"
        End If
		If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or 単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or 単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then
			単的中2 = "NON"
        End If
		If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or 単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or 単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then
			単的中3 = "NON"
        End If
		
		
		' Both counters must start at zero so that the fifth qualifying pair, and no other, is the
		' one selected.
		KAISU = 0
		KAISUS = 0
		
		' The first group pairs 単勝1L1 with each of the eleven other main inputs, in parameter
		' order; a pair counts only when neither side is "NON".
		If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			' Later qualifying pairs push the count past 5 and leave 買い目 unchanged. Example: with
			' all twelve inputs present, the pairs are 1L1-2L1, 1L1-3L1, 1L1-4L1, 1L1-押さえ1, then
			' 1L1-押さえ2, so the result is 単勝1L1 & "-" & 単勝押さえ2.
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝2L1
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝3L1
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝4L1
			End If
		End If
		' When an input is "NON", its pairs are skipped and the fifth pick moves later. Example:
		' if only 単勝2L1 is "NON", the count reaches 5 at 1L1-押さえ3 instead of 1L1-押さえ2.
		If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝押さえ1
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝押さえ2
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝押さえ4
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝1L2
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝2L2
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝3L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝3L2
			End If
		End If
		If 単勝1L1 <> "NON" And 単勝4L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単勝4L2
			End If
		End If
		' Each input is paired only with inputs after it in this sequence, so no pair is counted
		' twice; 単勝2L1 has ten partners here.
		If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝3L1
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝4L1
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝押さえ1
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝押さえ2
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝押さえ4
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝1L2
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝2L2
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝3L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝3L2
			End If
		End If
		If 単勝2L1 <> "NON" And 単勝4L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単勝4L2
			End If
		End If
		' 単勝3L1 has nine later partners.
		If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝4L1
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝押さえ1
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝押さえ2
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝押さえ4
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝1L2
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝2L2
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝3L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝3L2
			End If
		End If
		If 単勝3L1 <> "NON" And 単勝4L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単勝4L2
			End If
		End If
		' 単勝4L1 has eight later partners, which ends the pairs led by the L1 inputs.
		If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝押さえ1
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝押さえ2
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝押さえ4
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝1L2
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝2L2
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝3L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝3L2
			End If
		End If
		If 単勝4L1 <> "NON" And 単勝4L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単勝4L2
			End If
		End If
		' Only 単勝押さえ1 and 単勝押さえ2 lead pairs in this group, and they are not in parameter order:
		' 単勝押さえ4 comes after 単勝2L2. Example: with all L1 inputs, 単勝押さえ4, 単勝3L2 and 単勝4L2 set to
		' "NON", the count goes 押さえ1-押さえ2, 押さえ1-押さえ3, 押さえ1-1L2, 押さえ1-2L2, skips 押さえ1-押さえ4, and
		' reaches 5 at 押さえ2-押さえ3.
		If 単勝押さえ1 <> "NON" And 単勝押さえ2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ1 & "-" & 単勝押さえ2
			End If
		End If
		If 単勝押さえ1 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ1 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝押さえ1 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ1 & "-" & 単勝1L2
			End If
		End If
		If 単勝押さえ1 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ1 & "-" & 単勝2L2
			End If
		End If
		If 単勝押さえ1 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ1 & "-" & 単勝押さえ4
			End If
		End If
		' 単勝押さえ2 has four partners here; 単勝押さえ3, 単勝押さえ4 and the L2 inputs appear only as second
		' members of a pair.
		If 単勝押さえ2 <> "NON" And 単勝押さえ3 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ2 & "-" & 単勝押さえ3
			End If
		End If
		If 単勝押さえ2 <> "NON" And 単勝1L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ2 & "-" & 単勝1L2
			End If
		End If
		If 単勝押さえ2 <> "NON" And 単勝2L2 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ2 & "-" & 単勝2L2
			End If
		End If
		If 単勝押さえ2 <> "NON" And 単勝押さえ4 <> "NON" Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝押さえ2 & "-" & 単勝押さえ4
			End If
		End If
		
		
		' The last group pairs each L1 input with each 単的中 value that survived the earlier
		' clearing. The inequality test also rejects a pair whose two sides are the same string.
		If 単勝1L1 <> "NON" And 単的中1 <> "NON" And 単勝1L1 <> 単的中1 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単的中1
			End If
		End If
		If 単勝1L1 <> "NON" And 単的中2 <> "NON" And 単勝1L1 <> 単的中2 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単的中2
			End If
		End If
		If 単勝1L1 <> "NON" And 単的中3 <> "NON" And 単勝1L1 <> 単的中3 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝1L1 & "-" & 単的中3
			End If
		End If
		If 単勝2L1 <> "NON" And 単的中1 <> "NON" And 単勝2L1 <> 単的中1 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単的中1
			End If
		End If
		If 単勝2L1 <> "NON" And 単的中2 <> "NON" And 単勝2L1 <> 単的中2 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単的中2
			End If
		End If
		If 単勝2L1 <> "NON" And 単的中3 <> "NON" And 単勝2L1 <> 単的中3 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝2L1 & "-" & 単的中3
			End If
		End If
		If 単勝3L1 <> "NON" And 単的中1 <> "NON" And 単勝3L1 <> 単的中1 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単的中1
			End If
		End If
		If 単勝3L1 <> "NON" And 単的中2 <> "NON" And 単勝3L1 <> 単的中2 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単的中2
			End If
		End If
		If 単勝3L1 <> "NON" And 単的中3 <> "NON" And 単勝3L1 <> 単的中3 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝3L1 & "-" & 単的中3
			End If
		End If
		' 単勝4L1 closes the sequence; a count that first reaches 5 here happens only when nearly
		' all earlier pairs were skipped.
		If 単勝4L1 <> "NON" And 単的中1 <> "NON" And 単勝4L1 <> 単的中1 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単的中1
			End If
		End If
		If 単勝4L1 <> "NON" And 単的中2 <> "NON" And 単勝4L1 <> 単的中2 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単的中2
			End If
		End If
		If 単勝4L1 <> "NON" And 単的中3 <> "NON" And 単勝4L1 <> 単的中3 Then
			KAISU = KAISUS + 1
			KAISUS = KAISU
			If KAISU = 5 Then
				買い目 = 単勝4L1 & "-" & 単的中3
			End If
		End If
		
		
		' Returns the stored pair, or "NON" if fewer than five pairs qualified. At most
		' 11+10+9+8+5+4+12 = 59 pairs can qualify, so the Integer counters cannot overflow.
		RENH5 = 買い目 '5連複の購入
		
	End Function
End Module
