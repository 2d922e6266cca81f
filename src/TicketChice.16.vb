' Picks one pair out of six per-slot hit values, where the string "NON" marks a slot with no hit.
' Each RENP function walks the same twelve slot pairs in one fixed order: 1-2, 1-3, 1-4, 2-3, 1-5,
' 2-4, 1-6, 2-5, 2-6, 3-4, 3-5, 3-6. It counts the pairs whose two slots both hold a hit. The
' result is the two values of the Nth such pair joined with "-", where N is 3, 4, 5 or 6 for RENP9
' through RENP12. The functions share no state, so they can be called in any order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Module TicketChice

    ''' <summary>
    ''' Returns the third qualifying pair in the fixed walk, or "NON" if fewer than three pairs
    ''' qualify. For example, with hits "05", "08" and "11" in slots 1 to 3 and "NON" elsewhere, 1-2
    ''' counts 1, 1-3 counts 2 and 2-3 counts 3, so the result is "08-11". Any argument other than
    ''' the exact string "NON", including an empty string or Nothing, counts as a hit.
    ''' </summary>
    Public Function RENP9(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        ' The two counters always hold the same value after each qualifying pair. 的中数Tol carries
        ' the running total into the next check, and 的中数 is tested against the target.
        Dim 的中数 As Integer
        Dim 的中数Tol As Integer

        ' Stays "NON" unless some pair brings the count exactly to 3.
        RENP9 = "NON"
        的中数 = 0
        的中数Tol = 0

        ' 1-2
        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            ' The test is for equality, so only the pair that brings the count to 3 sets the
            ' result. Pairs that qualify later push the count past 3 and leave the result
            ' unchanged.
            If 的中数 = 3 Then
                RENP9 = 単的中1 & "-" & 単的中2
            End If
        End If
        ' 1-3
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中1 & "-" & 単的中3
            End If
        End If
        ' 1-4
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' 2-3
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中2 & "-" & 単的中3
            End If
        End If
        ' 1-5
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                ' Pair 1-5 is checked before 2-4, so it can be the pair that reaches the target.
                ' With hits only in slots 1, 2 and 5, the count goes 1-2 = 1, 1-5 = 2, and then
                ' 2-5 = 3.
                RENP9 = 単的中1 & "-" & 単的中5
            End If
        End If
        ' 2-4
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中2 & "-" & 単的中4
            End If
        End If
        ' 1-6
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中1 & "-" & 単的中6
            End If
        End If
        ' 2-5
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                ' This completes the hits-in-slots-1, 2 and 5 case, returning 単的中2 & "-" & 単的中5.
                RENP9 = 単的中2 & "-" & 単的中5
            End If
        End If
        ' 2-6
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中2 & "-" & 単的中6
            End If
        End If
        ' 3-4
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中3 & "-" & 単的中4
            End If
        End If
        ' 3-5
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                RENP9 = 単的中3 & "-" & 単的中5
            End If
        End If
        ' 3-6
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 3 Then
                ' This is the last of the twelve pairs, so the count never exceeds 12. Pairs made
                ' only of slots 4, 5 and 6 are never counted.
                RENP9 = 単的中3 & "-" & 単的中6
            End If
        End If
    End Function

    '------------------------------------------------------------------------------
    '２頭軸マルチ複勝的中確認
    Public Function RENP10(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        ' This is the same walk as RENP9, but the result is taken from the fourth qualifying pair.
        ' As before, the two counters stay equal throughout.
        Dim 的中数 As Integer
        Dim 的中数Tol As Integer

        ' Stays "NON" when fewer than four pairs qualify, for example when only three slots hold
        ' hits, since three slots give at most three pairs.
        RENP10 = "NON"
        的中数 = 0
        的中数Tol = 0


        ' 1-2
        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中1 & "-" & 単的中2
            End If
        End If
        ' 1-3
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中1 & "-" & 単的中3
            End If
        End If
        ' 1-4
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' 2-3
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                ' With hits in slots 1 to 4 only, the count goes 1-2, 1-3, 1-4 and then 2-3 = 4,
                ' so this branch returns slot 2 and slot 3.
                RENP10 = 単的中2 & "-" & 単的中3
            End If
        End If
        ' 1-5
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中1 & "-" & 単的中5
            End If
        End If
        ' 2-4
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中2 & "-" & 単的中4
            End If
        End If
        ' 1-6
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中1 & "-" & 単的中6
            End If
        End If
        ' 2-5
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中2 & "-" & 単的中5
            End If
        End If
        ' 2-6
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中2 & "-" & 単的中6
            End If
        End If
        ' 3-4
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中3 & "-" & 単的中4
            End If
        End If
        ' 3-5
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中3 & "-" & 単的中5
            End If
        End If
        ' 3-6
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 4 Then
                RENP10 = 単的中3 & "-" & 単的中6
            End If
        End If
    End Function

    '------------------------------------------------------------------------------
    '２頭軸マルチ複勝的中確認
    Public Function RENP11(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        ' This is the same walk again, but it returns the fifth qualifying pair or "NON".
        Dim 的中数 As Integer
        Dim 的中数Tol As Integer

        ' The default remains unless the count lands exactly on 5.
        RENP11 = "NON"
        的中数 = 0
        的中数Tol = 0


        ' 1-2
        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中1 & "-" & 単的中2
            End If
        End If
        ' 1-3
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中1 & "-" & 単的中3
            End If
        End If
        ' 1-4
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' 2-3
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中2 & "-" & 単的中3
            End If
        End If
        ' 1-5
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中1 & "-" & 単的中5
            End If
        End If
        ' 2-4
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                ' With hits in slots 1 to 4 only, 1-5 does not qualify, so 2-4 is the fifth pair.
                ' With all six slots hit, 1-5 is the fifth pair instead, since it comes earlier in
                ' the walk.
                RENP11 = 単的中2 & "-" & 単的中4
            End If
        End If
        ' 1-6
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中1 & "-" & 単的中6
            End If
        End If
        ' 2-5
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中2 & "-" & 単的中5
            End If
        End If
        ' 2-6
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中2 & "-" & 単的中6
            End If
        End If
        ' 3-4
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中3 & "-" & 単的中4
            End If
        End If
        ' 3-5
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中3 & "-" & 単的中5
            End If
        End If
        ' 3-6
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 5 Then
                RENP11 = 単的中3 & "-" & 単的中6
            End If
        End If
    End Function
    '------------------------------------------------------------------------------
    '２頭軸マルチ複勝的中確認
    Public Function RENP12(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        ' This is the same walk, but it returns the sixth qualifying pair or "NON".
        Dim 的中数 As Integer
        Dim 的中数Tol As Integer

        ' The default remains unless at least six of the twelve checked pairs qualify.
        RENP12 = "NON"
        的中数 = 0
        的中数Tol = 0


        ' 1-2
        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中1 & "-" & 単的中2
            End If
        End If
        ' 1-3
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中1 & "-" & 単的中3
            End If
        End If
        ' 1-4
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' 2-3
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中2 & "-" & 単的中3
            End If
        End If
        ' 1-5
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中1 & "-" & 単的中5
            End If
        End If
        ' 2-4
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                ' With all six slots hit, every pair qualifies, and 2-4 is the sixth in the walk,
                ' so this branch gives the result.
                RENP12 = 単的中2 & "-" & 単的中4
            End If
        End If
        ' 1-6
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中1 & "-" & 単的中6
            End If
        End If
        ' 2-5
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中2 & "-" & 単的中5
            End If
        End If
        ' 2-6
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中2 & "-" & 単的中6
            End If
        End If
        ' 3-4
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                ' With hits in slots 1 to 4 only, 1-5, 1-6, 2-5 and 2-6 are skipped, so 3-4
                ' becomes the sixth pair here.
                RENP12 = 単的中3 & "-" & 単的中4
            End If
        End If
        ' 3-5
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                RENP12 = 単的中3 & "-" & 単的中5
            End If
        End If
        ' 3-6
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            的中数 = 的中数Tol + 1
            的中数Tol = 的中数
            If 的中数 = 6 Then
                ' Pair 3-6 can only be chosen if exactly five earlier pairs qualified.
                RENP12 = 単的中3 & "-" & 単的中6
            End If
        End If
    End Function

End Module
