' Picks one combination string from a set of candidate values by walking a fixed sequence of pairs
' and keeping the fourth pair whose members are both present. The function takes twelve candidate
' slots and three extra values, where the text "NON" marks an empty slot. It first drops any extra
' value that already appears among the candidates, then counts qualifying pairs in order. The
' result is the two values joined by a hyphen, or "NON" when fewer than four pairs qualify, and
' nothing is kept between calls.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module TicketChice
    ''' <summary>
    ''' Parameters form three groups of four candidate slots (the L1 set, the 押さえ set and the L2
    ''' set) plus three 的中 values; all are compared as plain strings, and "NON" in any of them means
    ''' the slot is empty. Because they are passed ByVal, the reassignments to the 的中 parameters
    ''' below stay local to this call.
    ''' </summary>
    Public Function RENH4(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String

        ' Running count of qualifying pairs so far; each step sets 合流数 to I + 1 and then copies it
        ' back into I, so the two hold the same value after every step.
        Dim I As Integer
        ' Position of the pair just counted; only the value 4 triggers a result.
        Dim 合流数 As Integer
        ' Result; stays "NON" unless a fourth qualifying pair is reached.
        Dim 買い目 As String

        買い目 = "NON"

        ' A 的中 value that equals any of the twelve candidate slots is turned into "NON", so the
        ' later 的中 pairs only add values not already among the candidates. The three lines are
        ' independent: for example, 的中1 = "7" with 単勝押さえ3 = "7" is dropped, while 的中2 = "9" with
        ' no match is kept.
        If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or 単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or 単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then 単的中1 = "NON"
        If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or 単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or 単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then 単的中2 = "NON"
        If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or 単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or 単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then 単的中3 = "NON"


        合流数 = 0
        ' Counting starts at zero on every call.
        I = 0

        ' From here each block counts a pair only when both members are not "NON". Pairs are taken
        ' in a fixed order: each L1 slot with every later L1 slot, then all four 押さえ slots, then
        ' all four L2 slots. Members are not compared with each other, so two slots holding the
        ' same value still count as a pair.
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            ' The test is for exactly 4, so only the fourth qualifying pair is written; pairs
            ' counted after it push the count to 5 and beyond and leave the result untouched.
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝2L1
        End If
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝3L1
        End If
        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝4L1
        End If
        ' When all twelve slots are filled, this is the fourth pair counted (after 1L1 with 2L1,
        ' 3L1 and 4L1), so the result becomes 単勝1L1 & "-" & 単勝押さえ1 and nothing later changes it.
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝押さえ1
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝押さえ2
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝押さえ3
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝押さえ4
        End If
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝1L2
        End If
        If 単勝1L1 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝2L2
        End If
        If 単勝1L1 <> "NON" And 単勝3L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝3L2
        End If
        If 単勝1L1 <> "NON" And 単勝4L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単勝4L2
        End If
        ' Pairs for 単勝2L1 begin here; its pair with 単勝1L1 was already counted above, so each pair
        ' of L1 slots is counted once.
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝3L1
        End If
        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝4L1
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝押さえ1
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝押さえ2
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝押さえ3
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝押さえ4
        End If
        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝1L2
        End If
        If 単勝2L1 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝2L2
        End If
        If 単勝2L1 <> "NON" And 単勝3L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝3L2
        End If
        If 単勝2L1 <> "NON" And 単勝4L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単勝4L2
        End If
        ' 単勝3L1 pairs only with 単勝4L1 among the L1 slots, then with the 押さえ and L2 slots.
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝4L1
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝押さえ1
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝押さえ2
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝押さえ3
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝押さえ4
        End If
        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝1L2
        End If
        If 単勝3L1 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝2L2
        End If
        If 単勝3L1 <> "NON" And 単勝3L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝3L2
        End If
        If 単勝3L1 <> "NON" And 単勝4L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単勝4L2
        End If
        ' 単勝4L1 has no later L1 slot, so its chain starts with the 押さえ slots.
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝押さえ1
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝押さえ2
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝押さえ3
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝押さえ4
        End If
        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝1L2
        End If
        If 単勝4L1 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝2L2
        End If
        If 単勝4L1 <> "NON" And 単勝3L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝3L2
        End If
        If 単勝4L1 <> "NON" And 単勝4L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単勝4L2
        End If

        ' Pairs that start from a 押さえ slot: 押さえ1 pairs with 押さえ2, 押さえ3, 1L2, 2L2 and 押さえ4 in that
        ' order, then 押さえ2 with 押さえ3, 1L2, 2L2 and 押さえ4. 押さえ3, 3L2 and 4L2 never start a pair, and
        ' L2 slots are not paired with one another.
        If 単勝押さえ1 <> "NON" And 単勝押さえ2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ1 & "-" & 単勝押さえ2
        End If
        If 単勝押さえ1 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ1 & "-" & 単勝押さえ3
        End If
        If 単勝押さえ1 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ1 & "-" & 単勝1L2
        End If
        If 単勝押さえ1 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ1 & "-" & 単勝2L2
        End If
        If 単勝押さえ1 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ1 & "-" & 単勝押さえ4
        End If
        ' Because the count carries over from the L1 chains, a pair here can only become the
        ' result when fewer than four L1 pairs qualified.
        If 単勝押さえ2 <> "NON" And 単勝押さえ3 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ2 & "-" & 単勝押さえ3
        End If
        If 単勝押さえ2 <> "NON" And 単勝1L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ2 & "-" & 単勝1L2
        End If
        If 単勝押さえ2 <> "NON" And 単勝2L2 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ2 & "-" & 単勝2L2
        End If
        If 単勝押さえ2 <> "NON" And 単勝押さえ4 <> "NON" Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝押さえ2 & "-" & 単勝押さえ4
        End If

        ' The last stage pairs each L1 slot with each 的中 value that survived the filtering above,
        ' in the order 1L1, 2L1, 3L1, 4L1 and, within each, 的中1 to 的中3. Example: with 1L1 = "1",
        ' 2L1 = "2", 1L2 = "5", 的中1 = "3" and every other slot "NON", the counted pairs are 1-2,
        ' 1-5, 2-5 and then 1-3, so the result is "1-3".
        If 単勝1L1 <> "NON" And 単的中1 <> "NON" And 単勝1L1 <> 単的中1 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単的中1
        End If
        If 単勝1L1 <> "NON" And 単的中2 <> "NON" And 単勝1L1 <> 単的中2 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単的中2
        End If
        If 単勝1L1 <> "NON" And 単的中3 <> "NON" And 単勝1L1 <> 単的中3 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝1L1 & "-" & 単的中3
        End If
        If 単勝2L1 <> "NON" And 単的中1 <> "NON" And 単勝2L1 <> 単的中1 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単的中1
        End If
        If 単勝2L1 <> "NON" And 単的中2 <> "NON" And 単勝2L1 <> 単的中2 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単的中2
        End If
        If 単勝2L1 <> "NON" And 単的中3 <> "NON" And 単勝2L1 <> 単的中3 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝2L1 & "-" & 単的中3
        End If
        If 単勝3L1 <> "NON" And 単的中1 <> "NON" And 単勝3L1 <> 単的中1 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単的中1
        End If
        If 単勝3L1 <> "NON" And 単的中2 <> "NON" And 単勝3L1 <> 単的中2 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単的中2
        End If
        If 単勝3L1 <> "NON" And 単的中3 <> "NON" And 単勝3L1 <> 単的中3 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝3L1 & "-" & 単的中3
        End If
        ' A 的中 value is only ever paired with L1 slots, never with 押さえ or L2 slots.
        If 単勝4L1 <> "NON" And 単的中1 <> "NON" And 単勝4L1 <> 単的中1 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単的中1
        End If
        If 単勝4L1 <> "NON" And 単的中2 <> "NON" And 単勝4L1 <> 単的中2 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単的中2
        End If
        If 単勝4L1 <> "NON" And 単的中3 <> "NON" And 単勝4L1 <> 単的中3 Then
            合流数 = I + 1
            I = 合流数
            If 合流数 = 4 Then 買い目 = 単勝4L1 & "-" & 単的中3
        End If


        ' Returns "NON" when fewer than four pairs qualified; otherwise returns the fourth pair as
        ' two values joined by a hyphen.
        RENH4 = 買い目
    End Function
End Module
