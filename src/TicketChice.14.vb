' Picks the fifth valid two-horse combination from up to eleven picks and returns it as
' "first-second", or "NON" if there are fewer than five. A pick counts as absent only when its
' value is exactly "NON". The pairs are checked in a fixed order: each of the first six parameters
' (単勝1L1, 単勝2L1, 単勝3L1, 単勝4L1, 単穴1, 単穴2) is paired with every parameter listed after it. That
' gives 45 candidate pairs; the 単勝押さえ picks and 単勝1L2 are never paired with one another. A single
' running counter counts the pairs whose members are both present, and only the pair that brings
' it to exactly five is kept.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Module TicketChice
    '連単マルチ6点選択

    '================================================================================
    '　機能：連単６点仕様を作成する
    '　引数：単勝１L1、単勝2L1,単勝3L1,単勝4L1、単穴1、単穴2
    '　　　：　単勝押さえ1,単勝押さえ2,単勝押さえ3 ,単勝押さえ4 ,単勝1L2
    '　戻値：連単６点仕様
    '　備考：
    '================================================================================
    Public Function RENP5(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, _
                            ByVal 単穴1 As String, ByVal 単穴2 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, _
                            ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String) As String
        ' Result string. It keeps "NON" unless a fifth valid pair is reached, so callers must
        ' check for "NON" rather than for an empty result.
        Dim RtnRENP As String
        ' In VB.NET both names are declared Integer by this one statement. wkIndex takes the next
        ' count and Wei holds the running total, so after every increment the two are equal.
        Dim wkIndex, Wei As Integer


        ' The counter starts at zero so that the first valid pair becomes number 1 and the fifth
        ' becomes 5. Any value other than the exact text "NON", including an empty string, is
        ' treated as a present pick.
        RtnRENP = "NON"
        wkIndex = 0
        Wei = 0

        'データ移送
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            ' Each valid pair adds one to the count. The count keeps rising past 5, but only the
            ' equality test below writes the result, so later pairs can never overwrite the fifth.
            wkIndex = Wei + 1
            Wei = wkIndex
            ' Example with all eleven picks present: 1L1-2L1 is 1, 1L1-3L1 is 2, 1L1-4L1 is 3 and
            ' 1L1-単穴1 is 4. The fifth, 1L1-単穴2, is returned.
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝2L1
            End If
        End If
        ' Every block from here on repeats the same pattern: both picks must be present, the
        ' shared counter advances, and the pair is saved only at count 5. The earlier-listed pick
        ' is always written first.
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単穴1
            End If
        End If
        If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単穴2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝押さえ1
            End If
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝押さえ4
            End If
        End If
        ' 単勝1L1's group ends with 単勝1L2. When 単勝1L1 and the nine picks after it are all present,
        ' this group alone yields ten pairs and already holds the fifth.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝1L1 & "-" & 単勝1L2
            End If
        End If

        'データ移送
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            ' 単勝2L1 is paired only with picks listed after it, so 1L1-2L1 is never counted twice.
            ' Example: if 単勝1L1 is "NON" and the rest are present, the count goes 2L1-3L1,
            ' 2L1-4L1, 2L1-単穴1, 2L1-単穴2, then 2L1-単勝押さえ1, which is returned.
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単穴1
            End If
        End If
        If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単穴2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝押さえ1
            End If
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝2L1 & "-" & 単勝1L2
            End If
        End If

        'データ移送
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            ' 単勝3L1 group: eight candidate pairs, starting with 4L1 and ending with 単勝1L2.
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単穴1
            End If
        End If
        If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単穴2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝押さえ1
            End If
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝3L1 & "-" & 単勝1L2
            End If
        End If

        ' 単勝4L1 group: seven candidates. Its pairings with the earlier 単勝 picks were already made
        ' in their own groups.
        If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単穴1
            End If
        End If
        If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単穴2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単勝押さえ1
            End If
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単勝4L1 & "-" & 単勝1L2
            End If
        End If

        ' The 単穴1 group has six candidates, beginning with 単穴2. Example: if only 単穴1, 単穴2 and
        ' 単勝押さえ1 through 4 are present, this group supplies exactly five pairs. 単穴1-単勝押さえ4 is then
        ' the fifth.
        If 単穴1 <> "NON" And 単穴2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単穴2
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単勝押さえ1
            End If
        End If

        If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単勝押さえ2
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単勝押さえ3
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単勝押さえ4
            End If
        End If
        If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴1 & "-" & 単勝1L2
            End If
        End If

        ' 単穴2 is the last first-member; it pairs only with the four 単勝押さえ picks and 単勝1L2. No
        ' block pairs two 単勝押さえ picks together, or a 単勝押さえ pick with 単勝1L2.
        If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴2 & "-" & 単勝押さえ1
            End If
        End If

        If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴2 & "-" & 単勝押さえ2
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴2 & "-" & 単勝押さえ3
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴2 & "-" & 単勝押さえ4
            End If
        End If
        ' This is the last of the 45 candidate pairs. If the count reaches five only here, this
        ' pair is the result.
        If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
            wkIndex = Wei + 1
            Wei = wkIndex
            If wkIndex = 5 Then
                RtnRENP = 単穴2 & "-" & 単勝1L2
            End If
        End If


        ' The result is "NON" when fewer than five pairs had both picks present. Example: with
        ' only 単勝1L1 and 単勝2L1 given, a single pair is counted and "NON" is returned.
        Return RtnRENP
    End Function

End Module
