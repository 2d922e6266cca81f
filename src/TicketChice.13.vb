' Picks one horse pairing out of up to eleven marked horse numbers passed as strings, where the
' literal "NON" means a mark is empty. RENP4 walks a fixed list of mark-to-mark pairs in the order
' written, counts only the pairs whose two marks are both filled, and keeps the fourth such pair
' as "first-second". The counter is a local that starts at zero on every call, so calls share no
' state and need no particular order. When fewer than four pairs qualify, the result stays "NON".
Partial Module TicketChice

    '=========================================================================
    '　機能：印の付いた馬の組み合わせのうち４番目を返す
    '　引数：各印の馬番（無い場合は "NON"）
    '　戻値：組み合わせ（無い場合は "NON"）
    '=========================================================================
    Public Function RENP4(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, _
                          ByVal 単穴1 As String, ByVal 単穴2 As String, _
                          ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, _
                          ByVal 単勝1L2 As String) As String

        ' Holds the answer. It is written at most once, when the running count becomes exactly
        ' four, so later qualifying pairs cannot overwrite it.
        Dim ret As String
        Dim svc As Integer
        ' Running count of filled pairs seen so far in the fixed order. It only ever rises by one,
        ' which is why the test "= 4" can succeed just once per call.
        Dim vasu As Integer

        ' Starting with "NON" makes the function return the same empty marker the callers use for
        ' missing marks whenever the list yields fewer than four pairs, including when every
        ' argument is "NON".
        ret = "NON"
        svc = 0
        vasu = 0

        '★単勝１Ｌ１　→　単勝２Ｌ１
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            ' A pair counts only when both marks differ from "NON". There is no check that the two
            ' marks hold different horses, so the same number given under two marks is counted and
            ' can come back as, for example, "5-5". Example: with 単勝1L1="3", 単勝2L1="7", 単穴1="1",
            ' 単勝押さえ1="9" and the rest "NON", the count is 1 here, 2 at 単勝1L1→単穴1, 3 at
            ' 単勝1L1→単勝押さえ1, and 4 at 単勝2L1→単穴1, giving "7-1".
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝2L1
            End If
        End If
        '★単勝１Ｌ１　→　単勝３Ｌ１
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝3L1
            End If
        End If
        '★単勝１Ｌ１　→　単勝４Ｌ１
        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝4L1
            End If
        End If
        '★単勝１Ｌ１　→　単穴１
        If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単穴1
            End If
        End If
        '★単勝１Ｌ１　→　単穴２
        If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単穴2
            End If
        End If
        '★単勝１Ｌ１　→　単勝押１
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝押さえ1
            End If
        End If
        '★単勝１Ｌ１　→　単勝押２
        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝押さえ2
            End If
        End If
        '★単勝１Ｌ１　→　単勝押３
        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝押さえ3
            End If
        End If
        '★単勝１Ｌ１　→　単勝押４
        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝押さえ4
            End If
        End If
        '★単勝１Ｌ１　→　単勝１Ｌ２
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            ' 単勝1L2 is the last partner tried in every group, after the 単勝押さえ marks, so it falls
            ' late in the count even though it is a 単勝 mark.
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝1L1 & "-" & 単勝1L2
            End If
        End If

        '★単勝２Ｌ１　→　単勝３Ｌ１
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            ' Each later group pairs its leading mark only with marks listed after it, so every
            ' pair is tried once in one direction, and the earlier mark is placed left of the
            ' hyphen. Because pairs led by 単勝1L1 come first, if 単勝1L1 and at least four of its
            ' partners are filled, the answer starts with 単勝1L1.
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝3L1
            End If
        End If
        '★単勝２Ｌ１　→　単勝４Ｌ１
        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝4L1
            End If
        End If
        '★単勝２Ｌ１　→　単穴１
        If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単穴1
            End If
        End If
        '★単勝２Ｌ１　→　単穴２
        If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単穴2
            End If
        End If
        '★単勝２Ｌ１　→　単勝押１
        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝押さえ1
            End If
        End If
        '★単勝２Ｌ１　→　単勝押２
        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝押さえ2
            End If
        End If
        '★単勝２Ｌ１　→　単勝押３
        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝押さえ3
            End If
        End If
        '★単勝２Ｌ１　→　単勝押４
        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝押さえ4
            End If
        End If
        '★単勝２Ｌ１　→　単勝１Ｌ２
        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝2L1 & "-" & 単勝1L2
            End If
        End If

        '★単勝３Ｌ１　→　単勝４Ｌ１
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            ' The 単勝3L1 group has seven partners, one fewer than the group above, since its pairs
            ' with 単勝1L1 and 単勝2L1 were already counted earlier.
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝4L1
            End If
        End If
        '★単勝３Ｌ１　→　単穴１
        If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単穴1
            End If
        End If
        '★単勝３Ｌ１　→　単穴２
        If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単穴2
            End If
        End If
        '★単勝３Ｌ１　→　単勝押１
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝押さえ1
            End If
        End If
        '★単勝３Ｌ１　→　単勝押２
        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝押さえ2
            End If
        End If
        '★単勝３Ｌ１　→　単勝押３
        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝押さえ3
            End If
        End If
        '★単勝３Ｌ１　→　単勝押４
        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝押さえ4
            End If
        End If
        '★単勝３Ｌ１　→　単勝１Ｌ２
        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝3L1 & "-" & 単勝1L2
            End If
        End If

        '★単勝４Ｌ１　→　単穴１
        If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
            ' 単勝4L1 has no later 単勝 L1 mark to pair with, so its group starts at 単穴1.
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単穴1
            End If
        End If
        '★単勝４Ｌ１　→　単穴２
        If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単穴2
            End If
        End If
        '★単勝４Ｌ１　→　単勝押１
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単勝押さえ1
            End If
        End If
        '★単勝４Ｌ１　→　単勝押２
        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単勝押さえ2
            End If
        End If
        '★単勝４Ｌ１　→　単勝押３
        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単勝押さえ3
            End If
        End If
        '★単勝４Ｌ１　→　単勝押４
        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単勝押さえ4
            End If
        End If
        '★単勝４Ｌ１　→　単勝１Ｌ２
        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単勝4L1 & "-" & 単勝1L2
            End If
        End If

        '★単穴１　→　単穴２
        If 単穴1 <> "NON" And 単穴2 <> "NON" Then
            ' The 単穴 groups come after all four 単勝 L1 groups, so a pair from here becomes the
            ' answer only when the 単勝 L1 groups together produced three or fewer filled pairs.
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単穴2
            End If
        End If
        '★単穴１　→　単勝押１
        If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単勝押さえ1
            End If
        End If
        '★単穴１　→　単勝押２
        If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単勝押さえ2
            End If
        End If
        '★単穴１　→　単勝押３
        If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単勝押さえ3
            End If
        End If
        '★単穴１　→　単勝押４
        If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単勝押さえ4
            End If
        End If
        '★単穴１　→　単勝１Ｌ２
        If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴1 & "-" & 単勝1L2
            End If
        End If

        '★単穴２　→　単勝押１
        If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
            ' 単穴2 is the last leading mark. The 単勝押さえ marks are never paired with each other or
            ' with 単勝1L2, so if only those five are filled the result stays "NON".
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴2 & "-" & 単勝押さえ1
            End If
        End If
        '★単穴２　→　単勝押２
        If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴2 & "-" & 単勝押さえ2
            End If
        End If
        '★単穴２　→　単勝押３
        If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴2 & "-" & 単勝押さえ3
            End If
        End If
        '★単穴２　→　単勝押４
        If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴2 & "-" & 単勝押さえ4
            End If
        End If
        '★単穴２　→　単勝１Ｌ２
        If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
            vasu = vasu + 1
            If vasu = 4 Then
                ret = 単穴2 & "-" & 単勝1L2
            End If
        End If

        ' The result is either "NON" or two argument values joined by a hyphen, in the order the
        ' pair was listed.
        Return ret

    End Function

End Module
