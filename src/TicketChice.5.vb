' Builds one "a-b" pair string from twelve selection slots and three extra candidate values,
' treating the literal "NON" as an empty slot. RENH1 first blanks each candidate that already
' equals one of the twelve slots. It then walks a fixed list of slot pairs and keeps only the
' first pair whose two sides are both filled. The order of the If blocks is therefore the priority
' order, and moving a block changes which pair is returned. When no pair qualifies the function
' returns "NON".
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module TicketChice

	''' <summary>
	''' Takes twelve selection slots (four L1, four 押さえ, four L2) and three candidates 単的中1 to 単的中3.
	''' Every argument is ByVal, so the "NON" overwrites made to the candidates stay local to this
	''' call. Returns a string such as "3-7" built from the first qualifying pair, or "NON".
	''' </summary>
	Public Function RENH1(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String
		
		' 連番 is the running number of qualifying pairs seen so far; a block writes RENWARI only
		' when this number is 1.
		Dim 連番 As Integer
		' 連番回数 carries the same count between blocks: each block computes 連番 from it and then
		' copies 連番 back, so the two are equal after every block.
		Dim 連番回数 As Integer
		Dim RENWARI As String
		
		' RENWARI starts as the sentinel "NON" and is what gets returned when no block below finds
		' a pair with both sides filled.
		RENWARI = "NON"
		
		'不的中
		If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or 単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or 単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then
			単的中1 = "NON"
		End If
		
		' Same test as the block above, for the second candidate: a candidate equal to any of the
		' twelve slots is blanked to "NON" so it cannot be paired later. For example, 単的中2 = "5"
		' with 単勝押さえ3 = "5" becomes "NON", while "9" matching no slot stays "9". A candidate that
		' is already "NON" stays "NON" either way.
		If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or 単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or 単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then
			単的中2 = "NON"
		End If
		
		' Third candidate, same rule; after these three blocks each candidate is either "NON" or
		' differs from all twelve slots.
		If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or 単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or 単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then
			単的中3 = "NON"
		End If
		
		連番 = 0
		連番回数 = 0
		
		' First of the fixed-order pair checks. A pair qualifies when neither side is "NON"; the
		' two sides are not compared with each other, so two filled slots holding the same value
		' still give a pair such as "5-5". Trace: 単勝1L1 = "NON", 単勝2L1 = "3", 単勝3L1 = "7",
		' everything else "NON". Every 単勝1L1 block is skipped, the 単勝2L1/単勝3L1 block is the first
		' hit, 連番 becomes 1 and the result is "3-7".
		If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			' Only the first qualifying pair sets RENWARI; later hits still raise the count but
			' leave RENWARI unchanged, so the result depends solely on which block fires first.
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝2L1
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝3L1
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝4L1
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝押さえ1
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝押さえ2
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝押さえ4
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝3L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝3L2
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単勝4L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単勝4L2
			End If
		End If
		
		' 単勝2L1 is paired with the slots after it in the same order used for 単勝1L1: the remaining
		' L1 slots, then 押さえ1 to 押さえ4, then 1L2 to 4L2.
		If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝3L1
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝4L1
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝押さえ1
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝押さえ2
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝押さえ4
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝3L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝3L2
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単勝4L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単勝4L2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝4L1
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝押さえ1
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝押さえ2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝押さえ4
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝3L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝3L2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単勝4L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単勝4L2
			End If
		End If
		
		' 単勝4L1 has no L1 slot after it, so its pairs start with the 押さえ slots and end with the L2
		' slots.
		If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝押さえ1
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝押さえ2
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝押さえ4
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝3L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝3L2
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単勝4L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単勝4L2
			End If
		End If
		
		' Only 押さえ1 and 押さえ2 lead a pair here. 押さえ1 is tried with 押さえ2, 押さえ3, 1L2, 2L2 and 押さえ4 in
		' that order, and 押さえ2 with the same list minus itself. 押さえ3, 押さえ4 and the L2 slots appear
		' only as the second half of a pair.
		If 単勝押さえ1 <> "NON" And 単勝押さえ2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ1 & "-" & 単勝押さえ2
			End If
		End If
		
		If 単勝押さえ1 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ1 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝押さえ1 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ1 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝押さえ1 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ1 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝押さえ1 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ1 & "-" & 単勝押さえ4
			End If
		End If
		
		If 単勝押さえ2 <> "NON" And 単勝押さえ3 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ2 & "-" & 単勝押さえ3
			End If
		End If
		
		If 単勝押さえ2 <> "NON" And 単勝1L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ2 & "-" & 単勝1L2
			End If
		End If
		
		If 単勝押さえ2 <> "NON" And 単勝2L2 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ2 & "-" & 単勝2L2
			End If
		End If
		
		If 単勝押さえ2 <> "NON" And 単勝押さえ4 <> "NON" Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝押さえ2 & "-" & 単勝押さえ4
			End If
		End If
		
		' Candidate pairs come last, so they decide the result only when none of the slot pairs
		' above fired. Each L1 slot is tried against 単的中1, 2 and 3 in turn. Example: 単勝2L1 = "4",
		' 単的中1 = "9" and nothing else filled. No slot pair fires, the 単勝1L1 blocks are skipped,
		' and this 単勝2L1 block gives "4-9".
		If 単勝1L1 <> "NON" And 単的中1 <> "NON" And 単勝1L1 <> 単的中1 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単的中1
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単的中2 <> "NON" And 単勝1L1 <> 単的中2 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単的中2
			End If
		End If
		
		If 単勝1L1 <> "NON" And 単的中3 <> "NON" And 単勝1L1 <> 単的中3 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝1L1 & "-" & 単的中3
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単的中1 <> "NON" And 単勝2L1 <> 単的中1 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単的中1
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単的中2 <> "NON" And 単勝2L1 <> 単的中2 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単的中2
			End If
		End If
		
		If 単勝2L1 <> "NON" And 単的中3 <> "NON" And 単勝2L1 <> 単的中3 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝2L1 & "-" & 単的中3
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単的中1 <> "NON" And 単勝3L1 <> 単的中1 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単的中1
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単的中2 <> "NON" And 単勝3L1 <> 単的中2 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単的中2
			End If
		End If
		
		If 単勝3L1 <> "NON" And 単的中3 <> "NON" And 単勝3L1 <> 単的中3 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝3L1 & "-" & 単的中3
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単的中1 <> "NON" And 単勝4L1 <> 単的中1 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単的中1
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単的中2 <> "NON" And 単勝4L1 <> 単的中2 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単的中2
			End If
		End If
		
		If 単勝4L1 <> "NON" And 単的中3 <> "NON" And 単勝4L1 <> 単的中3 Then
			連番 = 連番回数 + 1
			連番回数 = 連番
			If 連番 = 1 Then
				RENWARI = 単勝4L1 & "-" & 単的中3
			End If
		End If
		
		
		' Returns the first pair found, or "NON" when every block was skipped, for instance when
		' all slots and candidates are "NON".
		RENH1 = RENWARI
		
	End Function
	
End Module
