' Builds the body and subject of a tips mail from the HTExpectation.MDB Access database. MailKaime
' reads TicketChoice3 and, for each row, appends one block for each strategy flag (TcExpFlg,
' TcHitFlg, TcPopFlg, TcHotFlg) that equals 1. The form's HnoStr, HnoStrQu and HnoStrQu2 helpers
' turn column values into text for these blocks. When TcPelveBexFlg is 1, it then reads
' TicketChoicePelveBex, looks up each recommended horse in ExpIndexMain over a second connection,
' appends ranked lists, and builds the subject. MyPath and the flags are members of the form, and
' errors are shown in a message box rather than rethrown.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class MailTransForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Fills MainText with the tips body and TitleText with the subject line from HTExpectation.MDB
	''' under MyPath. Both are ByRef outputs. TitleText is set only when the PelveBex section runs;
	''' otherwise it keeps the caller's value.
	''' </summary>
	Private Sub MailKaime(ByRef MainText As Object, ByRef TitleText As Object)
		
		Dim db As OleDbConnection
		Dim Cmd As OleDbCommand
		Dim Re As OleDbDataReader
		
		Dim db2 As OleDbConnection
		Dim Cmd2 As OleDbCommand
		Dim Re2 As OleDbDataReader
		
		Try
			
			' MainText is an Object, so it is cleared first and every & below converts it to
			' String as the blocks are appended.
			MainText = ""
			
			db = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			' A second connection to the same file is needed because the ExpIndexMain reader runs
			' while the TicketChoicePelveBex reader on db is still open. A connection with an open
			' data reader cannot run another command.
			db2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MyPath & "\HTExpectation.MDB")
			
			Dim SQL As String = "SELECT * From TicketChoice3;"
			Dim SQL2 As String
			
			Cmd = db.CreateCommand
			Cmd.CommandText = SQL
			db.Open()
			' Each TicketChoice3 row produces its own set of blocks. With several rows, every
			' enabled block repeats once per row, and an empty table adds nothing at this stage.
			Re = Cmd.ExecuteReader()
			
			Dim HnoStr As String
			
			Dim i As String
			
			Dim h As Integer
			Dim Cnt As Integer
			
			Dim n1 As Integer
			Dim n2 As Integer
			Dim n3 As Integer
			Dim n4 As String
			
			Dim m As Integer
			
			While (Re.Read())
				
				' Each flag is compared with exactly 1, so any other value skips its block.
				If TcExpFlg = 1 Then
					
					MainText = MainText & "■■回収率重視型■■" & VB.Chr(10)
					
					' The local HnoStr shadows the form member of the same name, so the helper is
					' reached through Me. Helper results are joined with no separator added here.
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip2"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip3"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip4"))
					
					' An empty string after all four columns means no column produced text, so the
					' 該当なし line is written instead of the list.
					If HnoStr = "" Then
						MainText = MainText & "　○軸 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○軸 ：  " & HnoStr & VB.Chr(10)
					End If
					
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck1"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck2"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck3"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck4"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck5"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuTck6"))
					
					If HnoStr = "" Then
						MainText = MainText & "　○連 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○連 ：  " & HnoStr & VB.Chr(10)
					End If
					
				End If
				
				If TcHitFlg = 1 Then
					
					MainText = MainText & "■■的中率重視型■■" & VB.Chr(10)
					
					' The hit-rate axis draws on eight columns: WinTip1L1 through WinTip4L1, the
					' three WinSafe columns, and WinTip1L2.
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip1L1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip2L1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip3L1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip4L1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinSafe1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinSafe2"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinSafe3"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinTip1L2"))
					
					If HnoStr = "" Then
						MainText = MainText & "　○軸 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○軸 ：  " & HnoStr & VB.Chr(10)
					End If
					
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc1"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc2"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc3"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc4"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc5"))
					HnoStr = HnoStr & Me.HnoStrQu(Re.Item("QuHotTc6"))
					
					If HnoStr = "" Then
						MainText = MainText & "　○連 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○連 ：  " & HnoStr & VB.Chr(10)
					End If
					
				End If
				
				If TcPopFlg = 1 Then
					
					MainText = MainText & "■■本命狙い■■" & VB.Chr(10)
					
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinHit1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinHit2"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("WinHit3"))
					
					' m counts the 番 characters in the axis text. For example, an axis containing
					' two 番 gives m = 2.
					m = 0
					For h = 1 To Len(HnoStr)
						i = Mid(HnoStr, h, 1)
						If i = "番" Then
							m = m + 1
						End If
					Next h
					If HnoStr = "" Then
						MainText = MainText & "　○軸 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○軸 ：  " & HnoStr & VB.Chr(10)
					End If
					
					HnoStr = ""
					' The pair list crosses each of WinHit1–3 with WinSafe1–3 and WinTip1L2,
					' giving twelve HnoStrQu2 calls in a fixed order. Cnt starts at zero and is
					' passed to every call.
					Cnt = 0
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit1"), Re.Item("WinSafe1"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit1"), Re.Item("WinSafe2"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit1"), Re.Item("WinSafe3"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit1"), Re.Item("WinTip1L2"), Cnt)
					
					' From the fifth call on, a Cnt of six or more after a call appends a line
					' feed and restarts the count at zero, which wraps the list. The first four
					' calls are not followed by this check.
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit2"), Re.Item("WinSafe1"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit2"), Re.Item("WinSafe2"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit2"), Re.Item("WinSafe3"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit2"), Re.Item("WinTip1L2"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit3"), Re.Item("WinSafe1"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit3"), Re.Item("WinSafe2"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit3"), Re.Item("WinSafe3"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("WinHit3"), Re.Item("WinTip1L2"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					
					If HnoStr = "" Then
						MainText = MainText & "　○連 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○連 ：  " & HnoStr & VB.Chr(10)
					End If
					
				End If
				
				If TcHotFlg = 1 Then
					
					MainText = MainText & "■■穴狙い■■" & VB.Chr(10)
					
					HnoStr = ""
					HnoStr = HnoStr & Me.HnoStr(Re.Item("SpecialTip1"))
					HnoStr = HnoStr & Me.HnoStr(Re.Item("SpecialTip2"))
					
					' m is recomputed for the two SpecialTip columns, because the value from the
					' previous block must not carry over.
					m = 0
					For h = 1 To Len(HnoStr)
						i = Mid(HnoStr, h, 1)
						If i = "番" Then
							m = m + 1
						End If
					Next h
					If HnoStr = "" Then
						MainText = MainText & "　○軸 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○軸 ：  " & HnoStr & VB.Chr(10)
					End If
					
					HnoStr = ""
					' This pair list crosses SpecialTip1–2 with WinTip1–4, giving eight calls, and
					' wraps in the same way as the block above.
					Cnt = 0
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip1"), Re.Item("WinTip1"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip1"), Re.Item("WinTip2"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip1"), Re.Item("WinTip3"), Cnt)
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip1"), Re.Item("WinTip4"), Cnt)
					
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip2"), Re.Item("WinTip1"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip2"), Re.Item("WinTip2"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip2"), Re.Item("WinTip3"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					HnoStr = HnoStr & Me.HnoStrQu2(Re.Item("SpecialTip2"), Re.Item("WinTip4"), Cnt)
					If Cnt >= 6 Then
						HnoStr = HnoStr & VB.Chr(10)
						Cnt = 0
					End If
					
					' Unlike the other blocks, this pair list is also replaced by 該当なし when m is
					' zero. For example, an axis with no 番 prints none here even if HnoStrQu2
					' returned text.
					If HnoStr = "" Or m = 0 Then
						MainText = MainText & "　○連 ： 該当なし" & VB.Chr(10)
					Else
						MainText = MainText & "　○連 ：  " & HnoStr & VB.Chr(10)
					End If
					
				End If
				
			End While
			' The reader and db are closed before db is reopened for the PelveBex query, because
			' Open on a connection that is already open throws.
			Re.Close()
			db.Close()
			
			' These locals outlive both loops, so the output below uses whatever the last rows
			' read left in them.
			Dim RACE As String
			Dim TrnaJ As String
			Dim VKJyo As String
			Dim VKYear As Long
			Dim VKMonth As Integer
			Dim VKDay As Integer
			Dim Nn3 As Integer
			
			Dim rcHo1 As String
			Dim rcHo2 As String
			Dim rcHo3 As String
			Dim rcHo4 As String
			
			Dim rcprobHo1 As Single
			Dim rcprobHo2 As Single
			Dim rcprobHo3 As Single
			Dim rcprobHo4 As Single
			
			Dim rcdexpHo1 As Single
			Dim rcdexpHo2 As Single
			Dim rcdexpHo3 As Single
			Dim rcdexpHo4 As Single
			
			Dim rehoi1 As Long
			Dim rehoi2 As Long
			Dim rehoi3 As Long
			Dim rehoi4 As Long
			
			Dim rchorm1 As String
			Dim rchorm2 As String
			Dim rchorm3 As String
			Dim rchorm4 As String
			
			Dim rcv1_1 As String
			Dim rcv1_2 As String
			Dim rcv1_3 As String
			Dim rcv1_4 As String
			Dim rcv1_5 As String
			Dim rcv1_6 As String
			
			Dim rcproB1 As Single
			Dim rcproB2 As Single
			Dim rcproB3 As Single
			Dim rcproB4 As Single
			Dim rcproB5 As Single
			Dim rcproB6 As Single
			
			Dim rcdexpB1 As Single
			Dim rcdexpB2 As Single
			Dim rcdexpB3 As Single
			Dim rcdexpB4 As Single
			Dim rcdexpB5 As Single
			Dim rcdexpB6 As Single
			
			Dim rehob1 As Long
			Dim rehob2 As Long
			Dim rehob3 As Long
			Dim rehob4 As Long
			Dim rehob5 As Long
			Dim rehob6 As Long
			
			Dim rchormB1 As String
			Dim rchormB2 As String
			Dim rchormB3 As String
			Dim rchormB4 As String
			Dim rchormB5 As String
			Dim rchormB6 As String
			
			Dim rcvF1 As String
			Dim rcvF2 As String
			Dim rcvF3 As String
			Dim rcvF4 As String
			Dim rcvF1_1 As String
			Dim rcvF1_2 As String
			
			Dim rcvT1 As String
			Dim rcvT2 As String
			Dim rcvT3 As String
			Dim rcvT1_1 As String
			Dim rcvT1_2 As String
			Dim rcvT1_3 As String
			
			Dim rcD1 As String
			Dim rcD2 As String
			Dim rcD3 As String
			
			Dim NoDatFlg As Integer
			Dim ExpIndexT As Integer
			Dim Pp As Single
			Dim PpOr As Integer
			Dim Ex As Single
			Dim ExOr As Integer
			Dim Wo As Single
			Dim DNo As Integer
			
			Dim HnoAcnt As Integer
			Dim HnoBcnt As Integer
			Dim HnoCCnt As Integer
			Dim HnoDCnt As Integer
			Dim HnoDgrcnt As Integer
			
			Dim rctotal As String
			
			Dim n10 As Integer
			Dim n11 As Integer
			
			If TcPelveBexFlg = 1 Then
				
				MainText = MainText & "■■PelveBex■■" & VB.Chr(10)
				
				SQL = "SELECT * From TicketChoicePelveBex;"
				
				Cmd = db.CreateCommand
				Cmd.CommandText = SQL
				db.Open()
				Re = Cmd.ExecuteReader()
				
				' Slot values are overwritten on every row, so only the last TicketChoicePelveBex
				' row reaches the output below.
				While (Re.Read())
					
					' RACE is overwritten again by every ExpIndexMain row below. After the loops
					' it therefore holds the RACE of the last ExpIndexMain row read, if there was
					' one.
					RACE = Re.Item("RACE")
					
					' The printing section treats an empty HnoStr2 result as an unused slot and
					' leaves it out.
					rcHo1 = Me.HnoStr2(Re.Item("TcRcmdA1"))
					rcHo2 = Me.HnoStr2(Re.Item("TcRcmdA2"))
					rcHo3 = Me.HnoStr2(Re.Item("TcRcmdA3"))
					rcHo4 = Me.HnoStr2(Re.Item("TcRcmdA4"))
					
					rcv1_1 = Me.HnoStr2(Re.Item("TcRcmdB1"))
					rcv1_2 = Me.HnoStr2(Re.Item("TcRcmdB2"))
					rcv1_3 = Me.HnoStr2(Re.Item("TcRcmdB3"))
					rcv1_4 = Me.HnoStr2(Re.Item("TcRcmdB4"))
					rcv1_5 = Me.HnoStr2(Re.Item("TcRcmdB5"))
					rcv1_6 = Me.HnoStr2(Re.Item("TcRcmdB6"))
					
					rcvF1 = Me.HnoStr2(Re.Item("TcRcmdC1"))
					rcvF2 = Me.HnoStr2(Re.Item("TcRcmdC2"))
					rcvF3 = Me.HnoStr2(Re.Item("TcRcmdC3"))
					rcvF4 = Me.HnoStr2(Re.Item("TcRcmdC4"))
					rcvF1_1 = Me.HnoStr2(Re.Item("TcRcmdC5"))
					rcvF1_2 = Me.HnoStr2(Re.Item("TcRcmdC6"))
					
					rcvT1 = Me.HnoStr2(Re.Item("TcRcmdD1"))
					rcvT2 = Me.HnoStr2(Re.Item("TcRcmdD2"))
					rcvT3 = Me.HnoStr2(Re.Item("TcRcmdD3"))
					rcvT1_1 = Me.HnoStr2(Re.Item("TcRcmdD4"))
					rcvT1_2 = Me.HnoStr2(Re.Item("TcRcmdD5"))
					rcvT1_3 = Me.HnoStr2(Re.Item("TcRcmdD6"))
					
					rcD1 = Me.HnoStr2(Re.Item("TcDgrs1"))
					rcD2 = Me.HnoStr2(Re.Item("TcDgrs2"))
					rcD3 = Me.HnoStr2(Re.Item("TcDgrs3"))
					
					' The counts are read separately from the slot columns. The output uses the
					' counts, not the slots, to decide when to print 該当なし.
					HnoAcnt = Re.Item("TcRcmdACount")
					HnoBcnt = Re.Item("TcRcmdBCount")
					HnoCCnt = Re.Item("TcRcmdCCount")
					HnoDCnt = Re.Item("TcRcmdDCount")
					HnoDgrcnt = Re.Item("TcDgrsCount")
					
					' Only slots A1–A4 and B1–B6 receive lookup results. The C, D and TcDgrs slots
					' are printed as bare numbers and have no lookup variables.
					rcprobHo1 = 0 : rcdexpHo1 = 0 : rehoi1 = 0 : rchorm1 = Nothing
					rcprobHo2 = 0 : rcdexpHo2 = 0 : rehoi2 = 0 : rchorm2 = Nothing
					rcprobHo3 = 0 : rcdexpHo3 = 0 : rehoi3 = 0 : rchorm3 = Nothing
					rcprobHo4 = 0 : rcdexpHo4 = 0 : rehoi4 = 0 : rchorm4 = Nothing
					rcproB1 = 0 : rcdexpB1 = 0 : rehob1 = 0 : rchormB1 = Nothing
					rcproB2 = 0 : rcdexpB2 = 0 : rehob2 = 0 : rchormB2 = Nothing
					rcproB3 = 0 : rcdexpB3 = 0 : rehob3 = 0 : rchormB3 = Nothing
					rcproB4 = 0 : rcdexpB4 = 0 : rehob4 = 0 : rchormB4 = Nothing
					rcproB5 = 0 : rcdexpB5 = 0 : rehob5 = 0 : rchormB5 = Nothing
					rcproB6 = 0 : rcdexpB6 = 0 : rehob6 = 0 : rchormB6 = Nothing
					
					
					' ExpIndexMain is read in full, with no WHERE clause, for every
					' TicketChoicePelveBex row. R outer rows therefore cost R full scans.
					SQL2 = "SELECT * From ExpIndexMain;"
					
					Cmd2 = db2.CreateCommand
					Cmd2.CommandText = SQL2
					' db2 is opened here and closed after the inner loop on each outer row,
					' because opening an already open connection throws.
					db2.Open()
					Re2 = Cmd2.ExecuteReader()
					While (Re2.Read())
						
						RACE = Re2.Item("RACE")
						' n2 takes characters 11 and 12 of RACE and converts them implicitly to
						' Integer. A pair that cannot be converted raises an exception, which ends
						' in the Catch block.
						n2 = Mid(RACE, 11, 2)
						TrnaJ = Re2.Item("TrnaJ")
						VKJyo = Re2.Item("HONDAI")
						VKYear = Re2.Item("Year")
						VKMonth = Re2.Item("Month")
						VKDay = Re2.Item("Day")
						
						n3 = Re2.Item("HNO")
						Nn3 = Re2.Item("BNO")
						n4 = Re2.Item("HNAME")
						NoDatFlg = Re2.Item("NoDatFlg")
						ExpIndexT = Re2.Item("ExpIndex")
						' Probability and Expectation are stored as Single. ProbOrder,
						' ExpectOrder, WinOdds and DataNum are also read on every row.
						Pp = Re2.Item("Probability")
						PpOr = Re2.Item("ProbOrder")
						Ex = Re2.Item("Expectation")
						ExOr = Re2.Item("ExpectOrder")
						
						Wo = Re2.Item("WinOdds")
						DNo = Re2.Item("DataNum")
						
						' Matching compares the HnoStr2 text with the horse number as a string, so
						' "05" would not match 5. When two rows share an HNO, the last one wins.
						' These variables are reset per outer row: a slot with no match keeps
						' zero and Nothing.
						If rcHo1 = CStr(n3) Then
							rcprobHo1 = Pp
							rcdexpHo1 = Ex
							rehoi1 = ExpIndexT
							rchorm1 = n4
						End If
						
						If rcHo2 = CStr(n3) Then
							rcprobHo2 = Pp
							rcdexpHo2 = Ex
							rehoi2 = ExpIndexT
							rchorm2 = n4
						End If
						
						If rcHo3 = CStr(n3) Then
							rcprobHo3 = Pp
							rcdexpHo3 = Ex
							rehoi3 = ExpIndexT
							rchorm3 = n4
						End If
						
						If rcHo4 = CStr(n3) Then
							rcprobHo4 = Pp
							rcdexpHo4 = Ex
							rehoi4 = ExpIndexT
							rchorm4 = n4
						End If
						
						If rcv1_1 = CStr(n3) Then
							rcproB1 = Pp
							rcdexpB1 = Ex
							rehob1 = ExpIndexT
							rchormB1 = n4
						End If
						
						If rcv1_2 = CStr(n3) Then
							rcproB2 = Pp
							rcdexpB2 = Ex
							rehob2 = ExpIndexT
							rchormB2 = n4
						End If
						
						
						If rcv1_3 = CStr(n3) Then
							rcproB3 = Pp
							rcdexpB3 = Ex
							rehob3 = ExpIndexT
							rchormB3 = n4
						End If
						
						If rcv1_4 = CStr(n3) Then
							rcproB4 = Pp
							rcdexpB4 = Ex
							rehob4 = ExpIndexT
							rchormB4 = n4
						End If
						
						If rcv1_5 = CStr(n3) Then
							rcproB5 = Pp
							rcdexpB5 = Ex
							rehob5 = ExpIndexT
							rchormB5 = n4
						End If
						
						If rcv1_6 = CStr(n3) Then
							rcproB6 = Pp
							rcdexpB6 = Ex
							rehob6 = ExpIndexT
							rchormB6 = n4
						End If
						
					End While
					Re2.Close()
					db2.Close()
					
				End While
				
				Re.Close()
				db.Close()
				
				n1 = 15
				
				' Each recommendation line holds the number with 番, the first nine characters of
				' the horse name, the win rate to one decimal with %, the expectation to two
				' decimals, and the index. For example, Pp 12.345 and Ex 1.5 print as 勝率:12.3% and
				' 期待値:1.50.
				MainText = MainText & "　○勝負馬券 ："
				
				rctotal = ""
				' A slot that is still Nothing, as when TicketChoicePelveBex has no rows, compares
				' equal to "" under VB string comparison, so it is skipped like an empty slot.
				If rcHo1 <> "" Then
					rctotal = rctotal & rcHo1 & "番 " & VB.Mid(rchorm1, 1, 9) & " 勝率:" & VB.Format(rcprobHo1, "#0.0") & "% 期待値:" & VB.Format(rcdexpHo1, "#0.00") & " 回収指数:" & rehoi1 & VB.Chr(10)
				End If
				If rcHo2 <> "" Then
					rctotal = rctotal & rcHo2 & "番 " & VB.Mid(rchorm2, 1, 9) & " 勝率:" & VB.Format(rcprobHo2, "#0.0") & "% 期待値:" & VB.Format(rcdexpHo2, "#0.00") & " 回収指数:" & rehoi2 & VB.Chr(10)
				End If
				If rcHo3 <> "" Then
					rctotal = rctotal & rcHo3 & "番 " & VB.Mid(rchorm3, 1, 9) & " 勝率:" & VB.Format(rcprobHo3, "#0.0") & "% 期待値:" & VB.Format(rcdexpHo3, "#0.00") & " 回収指数:" & rehoi3 & VB.Chr(10)
				End If
				If rcHo4 <> "" Then
					rctotal = rctotal & rcHo4 & "番 " & VB.Mid(rchorm4, 1, 9) & " 勝率:" & VB.Format(rcprobHo4, "#0.0") & "% 期待値:" & VB.Format(rcdexpHo4, "#0.00") & " 回収指数:" & rehoi4 & VB.Chr(10)
				End If
				
				' A zero count replaces the whole list with 該当なし even when slots held text. n10
				' keeps the count, with a minimum of 1.
				If HnoAcnt = 0 Then
					rctotal = "該当なし"
					n10 = 1
				Else
					n10 = HnoAcnt
				End If
				' Every entry already ends with a line feed, so a non-empty list is followed by a
				' blank line, while 該当なし is followed by a single line break.
				MainText = MainText & rctotal & VB.Chr(10)
				
				
				MainText = MainText & "　○準勝負馬券 ："
				
				rctotal = ""
				If rcv1_1 <> "" Then
					rctotal = rctotal & rcv1_1 & "番 " & VB.Mid(rchormB1, 1, 9) & " 勝率:" & VB.Format(rcproB1, "#0.0") & "% 期待値:" & VB.Format(rcdexpB1, "#0.00") & " 回収指数:" & rehob1 & VB.Chr(10)
				End If
				If rcv1_2 <> "" Then
					rctotal = rctotal & rcv1_2 & "番 " & VB.Mid(rchormB2, 1, 9) & " 勝率:" & VB.Format(rcproB2, "#0.0") & "% 期待値:" & VB.Format(rcdexpB2, "#0.00") & " 回収指数:" & rehob2 & VB.Chr(10)
				End If
				If rcv1_3 <> "" Then
					rctotal = rctotal & rcv1_3 & "番 " & VB.Mid(rchormB3, 1, 9) & " 勝率:" & VB.Format(rcproB3, "#0.0") & "% 期待値:" & VB.Format(rcdexpB3, "#0.00") & " 回収指数:" & rehob3 & VB.Chr(10)
				End If
				If rcv1_4 <> "" Then
					rctotal = rctotal & rcv1_4 & "番 " & VB.Mid(rchormB4, 1, 9) & " 勝率:" & VB.Format(rcproB4, "#0.0") & "% 期待値:" & VB.Format(rcdexpB4, "#0.00") & " 回収指数:" & rehob4 & VB.Chr(10)
				End If
				If rcv1_5 <> "" Then
					rctotal = rctotal & rcv1_5 & "番 " & VB.Mid(rchormB5, 1, 9) & " 勝率:" & VB.Format(rcproB5, "#0.0") & "% 期待値:" & VB.Format(rcdexpB5, "#0.00") & " 回収指数:" & rehob5 & VB.Chr(10)
				End If
				If rcv1_6 <> "" Then
					rctotal = rctotal & rcv1_6 & "番 " & VB.Mid(rchormB6, 1, 9) & " 勝率:" & VB.Format(rcproB6, "#0.0") & "% 期待値:" & VB.Format(rcdexpB6, "#0.00") & " 回収指数:" & rehob6 & VB.Chr(10)
				End If
				' The second-tier list follows the same rule: a zero HnoBcnt prints none and sets
				' n11 to 1, otherwise n11 keeps the count.
				If HnoBcnt = 0 Then
					rctotal = "該当なし"
					n11 = 1
				Else
					n11 = HnoBcnt
				End If
				MainText = MainText & rctotal & VB.Chr(10)
				
				MainText = MainText & "　○相手1 ："
				
				rctotal = ""
				' Partner entries are only the number, 番 and two spaces, all on one line, with no
				' lookup data.
				If rcvF1 <> "" Then
					rctotal = rctotal & rcvF1 & "番  "
				End If
				If rcvF2 <> "" Then
					rctotal = rctotal & rcvF2 & "番  "
				End If
				If rcvF3 <> "" Then
					rctotal = rctotal & rcvF3 & "番  "
				End If
				If rcvF4 <> "" Then
					rctotal = rctotal & rcvF4 & "番  "
				End If
				If rcvF1_1 <> "" Then
					rctotal = rctotal & rcvF1_1 & "番  "
				End If
				If rcvF1_2 <> "" Then
					rctotal = rctotal & rcvF1_2 & "番  "
				End If
				' A partner list prints none when its own count is zero, or when both the A and B
				' counts are zero. For example, HnoCCnt 3 with HnoAcnt 0 and HnoBcnt 0 gives 該当なし.
				If HnoCCnt = 0 Or (HnoAcnt = 0 And HnoBcnt = 0) Then
					rctotal = "該当なし"
				End If
				
				MainText = MainText & rctotal & VB.Chr(10)
				
				MainText = MainText & "　○相手2 ："
				
				rctotal = ""
				If rcvT1 <> "" Then
					rctotal = rctotal & rcvT1 & "番  "
				End If
				If rcvT2 <> "" Then
					rctotal = rctotal & rcvT2 & "番  "
				End If
				If rcvT3 <> "" Then
					rctotal = rctotal & rcvT3 & "番  "
				End If
				If rcvT1_1 <> "" Then
					rctotal = rctotal & rcvT1_1 & "番  "
				End If
				If rcvT1_2 <> "" Then
					rctotal = rctotal & rcvT1_2 & "番  "
				End If
				If rcvT1_3 <> "" Then
					rctotal = rctotal & rcvT1_3 & "番  "
				End If
				' The second partner list uses the same rule, based on HnoDCnt.
				If HnoDCnt = 0 Or (HnoAcnt = 0 And HnoBcnt = 0) Then
					rctotal = "該当なし"
				End If
				
				MainText = MainText & rctotal & VB.Chr(10)
				
				MainText = MainText & "　○儲からない人気馬 ："
				
				rctotal = ""
				If rcD1 <> "" Then
					rctotal = rctotal & rcD1 & "番  "
				End If
				If rcD2 <> "" Then
					rctotal = rctotal & rcD2 & "番  "
				End If
				If rcD3 <> "" Then
					rctotal = rctotal & rcD3 & "番  "
				End If
				' The popular-horse list depends only on HnoDgrcnt and is not tied to the A and B
				' counts.
				If HnoDgrcnt = 0 Then
					rctotal = "該当なし"
				End If
				
				MainText = MainText & rctotal & VB.Chr(10)
				
				' The subject takes its date, TrnaJ and race characters from the last ExpIndexMain
				' row read. Month and day are not zero-padded, so month 3 prints as 3, and
				' characters 11–12 of RACE are followed by R. If ExpIndexMain had no rows, RACE
				' keeps the PelveBex value and the date parts keep their defaults.
				TitleText = "HT買い目情報-" & VKYear & "-" & VKMonth & "-" & VKDay & " " & TrnaJ & " " & VB.Mid(RACE, 11, 2) & "R"
				
				
			End If
			
			
			
		Catch ex As Exception
			
			' In a Catch block, Err reflects the caught exception. The method shows the message
			' and returns without rethrowing. MainText keeps whatever was appended before the
			' failure, and TitleText is unchanged if the failure came before its assignment.
			MsgBox(Err.Description)
			' Each reader is closed before its connection. The Nothing checks skip objects that
			' were never assigned, and Close on a connection that is already closed does nothing.
			If Not Re2 Is Nothing Then Re2.Close()
			If Not db2 Is Nothing Then db2.Close()
			If Not Re Is Nothing Then Re.Close()
			If Not db Is Nothing Then db.Close()
			
		End Try
		
	End Sub
	
End Class
