Option Strict Off
Option Explicit On

Partial Module TicketChice

    ''' <summary>
    ''' RENP1の表示用データを返します
    ''' </summary>
    ''' <returns>RENP2-RENP6と同じ組の並びで、最初に条件を満たす組を返します。ない場合は"NON"。</returns>
    Public Function RENP1(単勝1L1 As String, 単勝2L1 As String, 単勝3L1 As String, 単勝4L1 As String _
    , 単穴1 As String, 単穴2 As String, 単勝押さえ1 As String, 単勝押さえ2 As String _
    , 単勝押さえ3 As String, 単勝押さえ4 As String, 単勝1L2 As String) As String

        ' This starting value stays as the result when none of the 45 pairings below has both
        ' members different from "NON". For example, the result is "NON" when at most one argument
        ' is something other than "NON".
        RENP1 = "NON"

        ' count is the number of qualifying pairings found so far. Only its step from 0 to 1
        ' writes the result, so the first qualifying pairing in the fixed order below wins and
        ' later matches cannot overwrite it.
        Dim count As Integer : count = 0
        ' countback holds the previous tally. Each block sets count to countback + 1 and copies it
        ' back, and the two lines together act as a single increment of one running total.
        Dim countback As Integer : countback = 0

        ' Each test is an ordinary string comparison with "NON". A Nothing argument compares like
        ' an empty string, so it counts as present and is joined as empty text, giving a result
        ' such as "5-".
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            ' Trace: with 単勝1L1 = "3" and 単勝2L1 = "7", count becomes 1 here and the result is
            ' "3-7". Every later qualifying block pushes count to 2, 3 and so on, so its If count
            ' = 1 assignment is skipped.
            count = countback + 1
            countback = count
            ' The parameter that comes earlier in the argument list always goes on the left of the
            ' hyphen. The result therefore follows argument order, not any ordering of the values
            ' themselves.
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝2L1
        End If

        ' The first group pairs 単勝1L1 with each of the ten parameters after it, in argument order.
        ' Whenever 単勝1L1 is not "NON" and at least one other argument is also not "NON", the
        ' answer comes from this group.
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝3L1
        End If

        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝4L1
        End If

        If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単穴1
        End If

        If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単穴2
        End If

        ' Blocks of the same shape continue through the 単勝押さえ parameters. Each one only moves the
        ' tally forward once an earlier pairing has already matched.
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝押さえ1
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝押さえ2
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝押さえ3
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝押さえ4
        End If

        ' 単勝1L2 is the last parameter and only ever appears as the right-hand member of a pairing.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝1L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            ' Count can still be 0 here only when 単勝1L1 is "NON" or every other argument is "NON".
            ' The same first-match rule then applies to 単勝2L1 paired with the nine parameters
            ' after it.
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝3L1
        End If

        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝4L1
        End If

        If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単穴1
        End If

        If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単穴2
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝押さえ1
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝押さえ2
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝押さえ3
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝押さえ4
        End If

        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝2L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            ' The 単勝3L1 group has eight pairings, one fewer than the group before, because
            ' pairings already tested in earlier groups are not repeated in reverse.
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝4L1
        End If

        If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単穴1
        End If

        If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単穴2
        End If

        ' Example: when only 単勝3L1 = "2" and 単勝押さえ1 = "9" are set and everything else is "NON",
        ' every earlier block fails. This block is then the first match, so the result is "2-9".
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝押さえ1
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝押さえ2
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝押さえ3
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝押さえ4
        End If

        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝3L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
            ' The 単勝4L1 group pairs it with the seven parameters that follow it.
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単穴1
        End If

        If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単穴2
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単勝押さえ1
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単勝押さえ2
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単勝押さえ3
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単勝押さえ4
        End If

        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単勝4L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単穴1 <> "NON" And 単穴2 <> "NON" Then
            ' The 単穴1 group tests six pairings, one with each parameter after it.
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単穴2
        End If

        If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単勝押さえ1
        End If

        If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単勝押さえ2
        End If

        If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単勝押さえ3
        End If

        If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単勝押さえ4
        End If

        If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
            ' The final group pairs 単穴2 with the five parameters after it. Pairings among 単勝押さえ1-4
            ' and 単勝1L2 themselves are never tested. For example, with only 単勝押さえ1 = "4" and
            ' 単勝押さえ2 = "6" set, the function returns "NON".
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴2 & "-" & 単勝押さえ1
        End If

        If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴2 & "-" & 単勝押さえ2
        End If

        If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴2 & "-" & 単勝押さえ3
        End If

        If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴2 & "-" & 単勝押さえ4
        End If

        ' This is the last of the 45 checks. If it qualifies after an earlier match, it only
        ' increments count, and the value chosen earlier is what the function returns.
        If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 1 Then RENP1 = 単穴2 & "-" & 単勝1L2
        End If

    End Function

End Module
