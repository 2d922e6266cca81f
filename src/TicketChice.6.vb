' Builds a single "a-b" pair string from fifteen string slots, where the literal "NON" marks an
' empty slot. RENH2 first turns any of the three 単的中 values that repeats one of the other twelve
' slots into "NON". It then walks a fixed list of slot pairs and counts each pair whose two slots
' are both filled. Only the pair that brings the count to exactly 2 is kept, so the result is the
' second filled pair in that list, or "NON" when fewer than two pairs are filled. The function
' reads no shared state and only returns a string, so calls need no particular order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports ADODB
Partial Module TicketChice

    ''' <summary>
    ''' All fifteen arguments are ByVal, so the later assignments that set a 単的中 value to "NON"
    ''' change only the local copy and never the caller's variable. A slot counts as filled when its
    ''' value is anything other than the exact string "NON".
    ''' </summary>
    Public Function RENH2(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, _
    ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, _
    ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, _
    ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String

        '1頭を2つ選択する
        Dim 選択数 As Integer
        '選択した数
        Dim 選択カウント As Integer
        ' 選択 holds the answer; it starts as "NON" and is overwritten at most once, in the single
        ' pair block where the running count reaches 2. 選択数 and 選択カウント always hold the same value
        ' after each block.
        Dim 選択 As String

        '連複
        選択 = "NON"

        '重複チェック
        If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or _
           単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or _
           単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then

            単的中1 = "NON"

        End If

        If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or _
           単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or _
           単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then

            単的中2 = "NON"

        End If

        ' This is the same check as the two above, applied to 単的中3; VB Or evaluates every
        ' comparison, and the result is the same whichever slot matches.
        If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or _
           単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or _
           単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then

            単的中3 = "NON"

        End If
        '-------------------------------------------

        選択数 = 0
        選択カウント = 0
        ' Each block below tests one pair in a fixed order, and the order decides the answer
        ' because only the second filled pair is returned. Example: with 単勝1L1 = "3", 単勝2L1 = "7"
        ' and every other slot "NON", this pair makes the count 1, no later pair is filled, and
        ' the function returns "NON".
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            ' The count only ever goes up, so this equality holds in at most one block; pairs
            ' found after the second one raise the count past 2 and leave 選択 unchanged.
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝2L1
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝3L1
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝4L1
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝押さえ1
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝押さえ2
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝押さえ4
            End If

        End If

        ' 単勝1L1 is next paired with each L2 slot. The L1 slot is always written first, so the
        ' string follows the list's left-right order and the values are not sorted.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝1L2
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝2L2
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝3L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝3L2
            End If

        End If

        If 単勝1L1 <> "NON" And 単勝4L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単勝4L2
            End If

        End If

        ' From here each L1 slot is paired only with the L1 slots after it, so each L1-L1 pair is
        ' tested once.
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝3L1
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝4L1
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝押さえ1
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝押さえ2
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝押さえ4
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝1L2
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝2L2
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝3L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝3L2
            End If

        End If

        If 単勝2L1 <> "NON" And 単勝4L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単勝4L2
            End If

        End If

        ' 単勝3L1 has one later L1 slot, 単勝4L1, and after it come its 押さえ and L2 pairs in the same
        ' order as for the first two L1 slots.
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝4L1
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝押さえ1
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝押さえ2
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝押さえ4
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝1L2
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝2L2
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝3L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝3L2
            End If

        End If

        If 単勝3L1 <> "NON" And 単勝4L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単勝4L2
            End If

        End If

        ' 単勝4L1 has no later L1 slot, so its pairs start with the 押さえ slots and end with the L2
        ' slots.
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝押さえ1
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝押さえ2
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝押さえ4
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝1L2
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝2L2
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝3L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝3L2
            End If

        End If

        If 単勝4L1 <> "NON" And 単勝4L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単勝4L2
            End If

        End If

        ' The 押さえ pairs cover 単勝押さえ1 and 単勝押さえ2 against the other 押さえ slots and against 単勝1L2 and
        ' 単勝2L2; 単勝押さえ3 and 単勝押さえ4 appear in the list only as the second member of a pair.
        If 単勝押さえ1 <> "NON" And 単勝押さえ2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ1 + "-" + 単勝押さえ2
            End If

        End If

        If 単勝押さえ1 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ1 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝押さえ1 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ1 + "-" + 単勝1L2
            End If

        End If

        If 単勝押さえ1 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ1 + "-" + 単勝2L2
            End If

        End If

        If 単勝押さえ1 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ1 + "-" + 単勝押さえ4
            End If

        End If

        ' 単勝押さえ2 is paired with 単勝押さえ3 and 単勝押さえ4 but not with 単勝押さえ1 again, because that pair was
        ' already tested above.
        If 単勝押さえ2 <> "NON" And 単勝押さえ3 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ2 + "-" + 単勝押さえ3
            End If

        End If

        If 単勝押さえ2 <> "NON" And 単勝1L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ2 + "-" + 単勝1L2
            End If

        End If

        If 単勝押さえ2 <> "NON" And 単勝2L2 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ2 + "-" + 単勝2L2
            End If

        End If

        If 単勝押さえ2 <> "NON" And 単勝押さえ4 <> "NON" Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝押さえ2 + "-" + 単勝押さえ4
            End If

        End If

        ' The 的中 pairs come last, so they supply the answer only when fewer than two earlier pairs
        ' were filled. Example: 単勝1L1 = "3", 単勝2L1 = "7", 単的中1 = "5" and the rest "NON". The 3-7
        ' pair makes the count 1, this pair makes it 2 and sets "3-5", and the later 7-5 pair
        ' makes it 3 and is ignored.
        If 単勝1L1 <> "NON" And 単的中1 <> "NON" And 単勝1L1 <> 単的中1 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単的中1
            End If

        End If
        If 単勝1L1 <> "NON" And 単的中2 <> "NON" And 単勝1L1 <> 単的中2 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単的中2
            End If

        End If

        ' Each 的中 slot that is still filled after the duplicate check is paired with every filled
        ' L1 slot, so one 的中 value can add up to four to the count.
        If 単勝1L1 <> "NON" And 単的中3 <> "NON" And 単勝1L1 <> 単的中3 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝1L1 + "-" + 単的中3
            End If

        End If
        ' The 単勝2L1 pairs are reached after the three 単勝1L1 pairs. When 単勝1L1 is "NON" and exactly
        ' one earlier pair was filled, the first filled pair here becomes the answer.
        If 単勝2L1 <> "NON" And 単的中1 <> "NON" And 単勝2L1 <> 単的中1 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単的中1
            End If

        End If

        If 単勝2L1 <> "NON" And 単的中2 <> "NON" And 単勝2L1 <> 単的中2 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単的中2
            End If

        End If

        If 単勝2L1 <> "NON" And 単的中3 <> "NON" And 単勝2L1 <> 単的中3 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝2L1 + "-" + 単的中3
            End If

        End If

        If 単勝3L1 <> "NON" And 単的中1 <> "NON" And 単勝3L1 <> 単的中1 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単的中1
            End If

        End If

        If 単勝3L1 <> "NON" And 単的中2 <> "NON" And 単勝3L1 <> 単的中2 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単的中2
            End If

        End If

        If 単勝3L1 <> "NON" And 単的中3 <> "NON" And 単勝3L1 <> 単的中3 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝3L1 + "-" + 単的中3
            End If

        End If
        ' The 単勝4L1 pairs close the list; a count still below 2 after the last block leaves 選択 at
        ' its starting "NON".
        If 単勝4L1 <> "NON" And 単的中1 <> "NON" And 単勝4L1 <> 単的中1 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単的中1
            End If

        End If

        If 単勝4L1 <> "NON" And 単的中2 <> "NON" And 単勝4L1 <> 単的中2 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単的中2
            End If

        End If

        If 単勝4L1 <> "NON" And 単的中3 <> "NON" And 単勝4L1 <> 単的中3 Then
            選択数 = 選択カウント + 1
            選択カウント = 選択数
            If 選択数 = 2 Then
                選択 = 単勝4L1 + "-" + 単的中3
            End If

        End If
        ' The function returns "NON" when zero or one pair was filled. Otherwise it returns the
        ' two values of the second filled pair joined by "-", in the order the pair appears in the
        ' list.
        RENH2 = 選択
    End Function

End Module
