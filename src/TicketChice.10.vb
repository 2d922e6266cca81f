' Picks one pairing out of up to fifteen ticket strings and returns it as "a-b", or "NON" when
' there is no such pair. Each argument is either a value or the marker "NON", which means an empty
' slot. The function first blanks any of the three 的中 values that already appears among the twelve
' 単勝 candidates. It then walks a fixed list of candidate pairs, counting only those whose two
' sides are both filled. The pair that brings the count to six becomes the result. Everything
' happens in this one function, with no shared state.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module TicketChice

    ''' <summary>
    ''' Takes twelve 単勝 candidates (four L1, four 押さえ, four L2) and three 的中 values. Returns the
    ''' sixth filled pair in enumeration order, joined with "-", or "NON" if fewer than six pairs
    ''' are filled. Arguments are passed ByVal, so blanking a 的中 parameter below changes only the
    ''' local copy.
    ''' </summary>
    Public Function RENH6(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String
        ' FSY and tansho1 always hold the same running count of filled pairs, because every block
        ' sets FSY to tansho1 + 1 and then copies it back.
        Dim FSY As Integer
        Dim tansho1 As Integer
        ' Stays "NON" unless the counter reaches exactly six.
        Dim 馬単 As String

        馬単 = "NON"
        ' Deduplication step: if this 的中 value equals any of the twelve candidates, it becomes
        ' "NON". The L1-to-的中 pairs at the end then skip it, so the same horse is never offered
        ' again as a 的中 partner.
        If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or 単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or 単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then 単的中1 = "NON"
        If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or 単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or 単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then 単的中2 = "NON"
        If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or 単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or 単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then 単的中3 = "NON"
        ' The count must start at zero for "sixth pair" to mean the sixth filled pair of this
        ' call.
        FSY = 0 : tansho1 = 0
        ' Each block counts a pair only when both sides differ from "NON". Equal non-"NON" values
        ' are not filtered, so a duplicate candidate still counts as a pair. This first group
        ' pairs 単勝1L1 with the other eleven candidates in the order written.
        If Not 単勝1L1 = "NON" And Not 単勝2L1 = "NON" Then
            ' Once the count passes six it keeps rising to 7, 8 and so on, and the equality test
            ' never fires again. The first pair to reach six is kept, and later pairs cannot
            ' overwrite it.
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝2L1 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝3L1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝3L1 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝4L1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝4L1 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝押さえ1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝押さえ1 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝押さえ2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝押さえ2 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝押さえ4 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝3L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝3L2 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単勝4L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単勝4L2 '連勝複式6頭
        End If

        ' 単勝2L1 is paired with the ten candidates after it. Pairs with 単勝1L1 were already counted
        ' above, so none is counted twice.
        If Not 単勝2L1 = "NON" And Not 単勝3L1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝3L1 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝4L1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝4L1 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝押さえ1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝押さえ1 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝押さえ2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝押さえ2 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝押さえ4 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝3L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝3L2 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単勝4L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単勝4L2 '連勝複式6頭
        End If

        ' Worked example: with the four L1 values "3", "5", "7" and "9" and all other slots "NON",
        ' the count runs 1-2, 1-3, 1-4, 2-3, 2-4, then reaches six on this pair, so the result is
        ' "7-9". With only two L1 values filled, the count stops at 1 and the result stays "NON".
        If Not 単勝3L1 = "NON" And Not 単勝4L1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝4L1 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝押さえ1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝押さえ1 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝押さえ2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝押さえ2 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝押さえ4 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝3L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝3L2 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単勝4L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単勝4L2 '連勝複式6頭
        End If

        ' 単勝4L1 is paired with the four 押さえ values and the four L2 values, which is eight pairs.
        If Not 単勝4L1 = "NON" And Not 単勝押さえ1 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝押さえ1 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝押さえ2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝押さえ2 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝押さえ4 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝3L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝3L2 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単勝4L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単勝4L2 '連勝複式6頭
        End If

        ' Among the 押さえ and L2 slots, only the combinations listed in this group and the next are
        ' counted. Pairs between 押さえ3 or 押さえ4 and the L2 values, and pairs between two L2 values,
        ' never contribute to the count.
        If Not 単勝押さえ1 = "NON" And Not 単勝押さえ2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ1 + "-" + 単勝押さえ2 '連勝複式6頭
        End If
        If Not 単勝押さえ1 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ1 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝押さえ1 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ1 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝押さえ1 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ1 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝押さえ1 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ1 + "-" + 単勝押さえ4 '連勝複式6頭
        End If
        ' 単勝押さえ2 is paired with 押さえ3, 1L2, 2L2 and 押さえ4, in that order. This is the last
        ' candidate-to-candidate group before the 的中 pairs.
        If Not 単勝押さえ2 = "NON" And Not 単勝押さえ3 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ2 + "-" + 単勝押さえ3 '連勝複式6頭
        End If
        If Not 単勝押さえ2 = "NON" And Not 単勝1L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ2 + "-" + 単勝1L2 '連勝複式6頭
        End If
        If Not 単勝押さえ2 = "NON" And Not 単勝2L2 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ2 + "-" + 単勝2L2 '連勝複式6頭
        End If
        If Not 単勝押さえ2 = "NON" And Not 単勝押さえ4 = "NON" Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝押さえ2 + "-" + 単勝押さえ4 '連勝複式6頭
        End If

        ' The L1-to-的中 pairs are counted last, twelve in all. A 的中 value can therefore become part
        ' of the result only when fewer than six candidate pairs were filled above. A 的中 blanked
        ' by the deduplication step fails the "NON" test here and is skipped.
        If Not 単勝1L1 = "NON" And Not 単的中1 = "NON" And Not 単勝1L1 = 単的中1 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単的中1 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単的中2 = "NON" And Not 単勝1L1 = 単的中2 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単的中2 '連勝複式6頭
        End If
        If Not 単勝1L1 = "NON" And Not 単的中3 = "NON" And Not 単勝1L1 = 単的中3 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝1L1 + "-" + 単的中3 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単的中1 = "NON" And Not 単勝2L1 = 単的中1 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単的中1 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単的中2 = "NON" And Not 単勝2L1 = 単的中2 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単的中2 '連勝複式6頭
        End If
        If Not 単勝2L1 = "NON" And Not 単的中3 = "NON" And Not 単勝2L1 = 単的中3 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝2L1 + "-" + 単的中3 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単的中1 = "NON" And Not 単勝3L1 = 単的中1 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単的中1 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単的中2 = "NON" And Not 単勝3L1 = 単的中2 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単的中2 '連勝複式6頭
        End If
        If Not 単勝3L1 = "NON" And Not 単的中3 = "NON" And Not 単勝3L1 = 単的中3 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝3L1 + "-" + 単的中3 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単的中1 = "NON" And Not 単勝4L1 = 単的中1 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単的中1 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単的中2 = "NON" And Not 単勝4L1 = 単的中2 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単的中2 '連勝複式6頭
        End If
        If Not 単勝4L1 = "NON" And Not 単的中3 = "NON" And Not 単勝4L1 = 単的中3 Then
            FSY = tansho1 + 1 : tansho1 = FSY : If FSY = 6 Then 馬単 = 単勝4L1 + "-" + 単的中3 '連勝複式6頭
        End If

        ' Returns the pair recorded at count six, or "NON" if the count never reached six.
        RENH6 = 馬単
    End Function

End Module
