' Picks one pairing label for display from up to eleven horse-number strings, where the literal
' "NON" marks an unused slot. The one function walks a fixed sequence of slot pairs and counts
' each pair whose two slots are both in use. It keeps only the pair counted second, joined with a
' hyphen. If fewer than two pairs qualify, the result stays "NON". Nothing is kept between calls,
' so the result depends only on the arguments and the fixed order of the checks.
Option Strict Off
Option Explicit On

Imports ADODB

''' <summary>
''' Holds only RENP2; being a Module, the function is shared and callable without an instance.
''' </summary>
Module TicketChice

    ''' <summary>
    ''' RENP2の表示用データを返します
    ''' </summary>
    ''' <param name="単勝1L1">表示したい単勝馬番号1行1目がNONの場合未使用に</param>
    ''' <param name="単勝2L1">表示したい単勝馬番号2行1目がNONの場合未使用に</param>
    ''' <param name="単勝3L1">表示したい単勝馬番号3行1目がNONの場合未使用に</param>
    ''' <param name="単勝4L1">表示したい単勝馬番号4行1目がNONの場合未使用に</param>
    ''' <param name="単穴1">表示したい単勝優駿馬番号がNONの場合未使用に</param>
    ''' <param name="単穴2">表示したい単勝天網馬番号がNONの場合未使用に</param>
    ''' <param name="単勝押さえ1">表示したい単勝押さえ馬番号１がNONの場合未使用に</param>
    ''' <param name="単勝押さえ2">表示したい単勝押さえ馬番号2がNONの場合未使用に</param>
    ''' <param name="単勝押さえ3">表示したい単勝押さえ馬番号3がNONの場合未使用に</param>
    ''' <param name="単勝押さえ4">表示したい単勝押さえ馬番号4がNONの場合未使用に</param>
    ''' <param name="単勝1L2">表示したい単勝馬番号1行2目がNONの場合未使用に</param>
    ''' <returns>RENP2の表示用データを返します。</returns>
    Public Function RENP2(単勝1L1 As String, 単勝2L1 As String, 単勝3L1 As String, 単勝4L1 As String _
    , 単穴1 As String, 単穴2 As String, 単勝押さえ1 As String, 単勝押さえ2 As String _
    , 単勝押さえ3 As String, 単勝押さえ4 As String, 単勝1L2 As String) As String

        ' Returned unchanged when fewer than two qualifying pairs are found, so the output uses
        ' the same "NON" marker as the inputs.
        RENP2 = "NON"

        ' Running number of qualifying pairs so far. A pair is written to the result only at the
        ' moment this reaches exactly 2. Because it keeps growing past 2, no later pair can
        ' overwrite that result.
        Dim count As Integer : count = 0
        ' Holds the previous count. Every block sets count to countback plus one and then copies
        ' it back, so the two end each block equal and together act as a single increment.
        Dim countback As Integer : countback = 0

        ' Pairs are checked with 単勝1L1 first against every later slot in parameter order, then
        ' 単勝2L1, 単勝3L1, 単勝4L1, 単穴1 and 単穴2 against the slots after them, 45 checks in all. The
        ' test is a plain comparison with "NON", so any other value counts as in use, including an
        ' empty string and, under Visual Basic string comparison, Nothing.
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            count = countback + 1
            countback = count
            ' Example: with 単勝1L1="3", 単勝2L1="5", 単勝3L1="7" and the rest "NON", this block makes
            ' count 1 and sets nothing. The next block reaches 2 and sets "3-7", and the 2L1-3L1
            ' block later makes count 3 without changing the result.
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝2L1
        End If

        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝3L1
        End If

        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝4L1
        End If

        If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単穴1
        End If

        If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単穴2
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝押さえ1
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝押さえ2
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝押さえ3
        End If

        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝押さえ4
        End If

        ' 単勝1L2 is the last slot compared against 単勝1L1; it is paired only with the six leading
        ' slots, never with any 単勝押さえ slot.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            ' If only 単勝1L1 and 単勝1L2 are in use, this is the single qualifying pair, count stops
            ' at 1 and the function returns "NON".
            If count = 2 Then RENP2 = 単勝1L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            ' From here 単勝2L1 leads; its pair with 単勝1L1 was already counted above, so each
            ' unordered pair of slots is checked at most once.
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝3L1
        End If

        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝4L1
        End If

        If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単穴1
        End If

        If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単穴2
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝押さえ1
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝押さえ2
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝押さえ3
        End If

        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝押さえ4
        End If

        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝2L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            ' 単勝3L1 is paired only with slots after it. A result set in this group means exactly
            ' one qualifying pair was found in the 単勝1L1 and 単勝2L1 groups.
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝4L1
        End If

        If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単穴1
        End If

        If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単穴2
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝押さえ1
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝押さえ2
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝押さえ3
        End If

        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝押さえ4
        End If

        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝3L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
            ' The label always puts the earlier parameter first, so its order follows parameter
            ' order rather than the horse numbers; for example "12-3" can be produced.
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単穴1
        End If

        If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単穴2
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単勝押さえ1
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単勝押さえ2
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単勝押さえ3
        End If

        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単勝押さえ4
        End If

        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単勝4L1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単穴1 <> "NON" And 単穴2 <> "NON" Then
            ' 単穴1 and 単穴2 belong to the leading group, so unlike the 単勝押さえ slots they pair with
            ' each other and with every 単勝押さえ slot. The four 単勝押さえ slots and 単勝1L2 are never
            ' paired among themselves, so inputs used only in those five slots yield "NON".
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単穴2
        End If

        If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単勝押さえ1
        End If

        If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単勝押さえ2
        End If

        If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単勝押さえ3
        End If

        If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単勝押さえ4
        End If

        If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴1 & "-" & 単勝1L2
        End If

        '=================================================
        If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
            ' 単穴2 is the last leading slot; after this group the result is whatever the second
            ' qualifying pair set, or still "NON".
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴2 & "-" & 単勝押さえ1
        End If

        If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴2 & "-" & 単勝押さえ2
        End If

        If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴2 & "-" & 単勝押さえ3
        End If

        If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
            count = countback + 1
            countback = count
            If count = 2 Then RENP2 = 単穴2 & "-" & 単勝押さえ4
        End If

        If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
            count = countback + 1
            countback = count
            ' Reaching 2 only in this last block needs exactly one earlier qualifying pair.
            ' Example: 単穴2="4", 単勝押さえ1="6", 単勝1L2="8" and the rest "NON" count 4-6 as the first
            ' pair, then 4-8 as the second, returning "4-8".
            If count = 2 Then RENP2 = 単穴2 & "-" & 単勝1L2
        End If

    End Function

End Module
