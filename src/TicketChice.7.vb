' Picks one pair of entries from up to fifteen string slots and returns it as "a-b", with the
' literal "NON" marking an empty slot throughout. RENH3 first blanks any of the three hit values
' that already appears among the twelve pick slots. It then walks a fixed list of candidate pairs,
' counting each pair whose members are both filled. The pair that brings the count to exactly
' three is returned; if fewer than three pairs qualify, the result stays "NON". The walk order
' decides which pair is third, so reordering or inserting any block changes the output.
Option Strict Off
Option Explicit On
#Enable Warning BC42105, BC42106, BC42107, BC42302, BC42303, BC42304, BC42305, BC42306, BC42307, BC42308, BC42309, BC42321, BC42322, BC42353, BC42354, BC42355, BC42356, BC42357, BC42358, BC42359, BC42360, BC42361, BC42363, BC42364, BC42365, BC42366, BC42367, BC42368, BC42369, BC42370, BC42372, BC42373, BC42374, BC42375
Partial Module TicketChice
    ''' <summary>
    ''' Takes twelve pick slots in three groups of four (the L1 group, the 押さえ group and the L2
    ''' group) plus three 的中 values, all compared as plain strings. Parameters are ByVal, so
    ''' resetting the 的中 values below changes only local copies, never the caller's strings. A
    ''' Nothing argument compares equal to an empty string under Visual Basic string comparison, so
    ''' it counts as filled, not as "NON".
    ''' </summary>
    Public Function RENH3(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String, ByVal 単勝2L2 As String, ByVal 単勝3L2 As String, ByVal 単勝4L2 As String, ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String) As String
        ' intKEN and intCNT hold the same value after every block: the running number of
        ' qualifying pairs seen so far.
        Dim intKEN As Integer
        Dim intCNT As Integer
        ' Result holder; it starts as "NON", so a call with fewer than three qualifying pairs
        ' returns the same sentinel used for empty slots.
        Dim 馬連 As String

        馬連 = "NON"

        ' A 的中 value that matches any of the twelve picks is replaced by "NON", so the final 的中
        ' pairing blocks only count hit values that are not already picked. Example: with 単勝1L1 =
        ' "7" and 単的中1 = "7", 単的中1 becomes "NON" and none of the 単的中1 pairs can count.
        If 単勝1L1 = 単的中1 Or 単勝2L1 = 単的中1 Or 単勝3L1 = 単的中1 Or 単勝4L1 = 単的中1 Or _
         単勝押さえ1 = 単的中1 Or 単勝押さえ2 = 単的中1 Or 単勝押さえ3 = 単的中1 Or 単勝押さえ4 = 単的中1 Or _
           単勝1L2 = 単的中1 Or 単勝2L2 = 単的中1 Or 単勝3L2 = 単的中1 Or 単勝4L2 = 単的中1 Then
            単的中1 = "NON" '1
        End If

        ' Same rule for the second hit value; each 的中 is checked on its own against the picks, not
        ' against the other hit values.
        If 単勝1L1 = 単的中2 Or 単勝2L1 = 単的中2 Or 単勝3L1 = 単的中2 Or 単勝4L1 = 単的中2 Or _
         単勝押さえ1 = 単的中2 Or 単勝押さえ2 = 単的中2 Or 単勝押さえ3 = 単的中2 Or 単勝押さえ4 = 単的中2 Or _
           単勝1L2 = 単的中2 Or 単勝2L2 = 単的中2 Or 単勝3L2 = 単的中2 Or 単勝4L2 = 単的中2 Then
            単的中2 = "NON" '1
        End If

        ' Same rule for the third hit value; all three resets must finish before the pair walk,
        ' because the last blocks read the reset values.
        If 単勝1L1 = 単的中3 Or 単勝2L1 = 単的中3 Or 単勝3L1 = 単的中3 Or 単勝4L1 = 単的中3 Or _
         単勝押さえ1 = 単的中3 Or 単勝押さえ2 = 単的中3 Or 単勝押さえ3 = 単的中3 Or 単勝押さえ4 = 単的中3 Or _
           単勝1L2 = 単的中3 Or 単勝2L2 = 単的中3 Or 単勝3L2 = 単的中3 Or 単勝4L2 = 単的中3 Then
            単的中3 = "NON" '1
        End If


        ' The counter starts at zero, and each qualifying pair adds one; the result is written
        ' only when it reaches 3. Because it never decreases, later qualifying pairs (count 4, 5
        ' and so on) leave the chosen pair untouched.
        intKEN = 0
        intCNT = 0
        ' First candidate pair in the fixed order: 単勝1L1 with each later pick slot. A pair
        ' qualifies only when neither side is the literal "NON"; the two values are not compared
        ' with each other, and an empty string or any other text counts as filled.
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            ' Example: with 単勝1L1 = "3", 単勝2L1 = "5", 単勝押さえ1 = "8" and every other pick "NON",
            ' this pair makes the count 1. The pair 単勝1L1-単勝押さえ1 makes it 2, and 単勝2L1-単勝押さえ1
            ' later makes it 3, so the function returns "5-8".
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝2L1
            End If
        End If
        ' The count can only be 3 here if both earlier 単勝1L1 pairs qualified; every block repeats
        ' the same check, so whichever block comes third in order wins.
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝押さえ4
            End If
        End If

        ' 単勝1L1 is also paired with all four L2 slots, giving it eleven candidate pairs before the
        ' next slot's turn.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝1L2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝2L2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝3L2 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝3L2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝4L2 <> "NON" Then
            intKEN = intCNT + 1 '1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単勝4L2
            End If
        End If

        ' 単勝2L1 is paired only with slots after it in the list, so the 1L1-2L1 combination is not
        ' counted a second time in reverse.
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝押さえ4
            End If
        End If

        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝1L2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝2L2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝3L2 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝3L2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝4L2 <> "NON" Then
            intKEN = intCNT + 1
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単勝4L2
            End If
        End If
        '3
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            ' 単勝3L1 follows the same forward-only pattern: 単勝4L1, then the four 押さえ slots, then
            ' the four L2 slots.
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝4L1
            End If

        End If
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝押さえ4
            End If
        End If

        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝1L2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝2L2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝3L2 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝3L2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝4L2 <> "NON" Then
            intKEN = intCNT + 1 '3
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単勝4L2
            End If
        End If
        '4
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            ' 単勝4L1 has no later L1 slot, so its pairs start with the 押さえ slots.
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝押さえ4
            End If
        End If

        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝1L2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝2L2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝3L2 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝3L2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝4L2 <> "NON" Then
            intKEN = intCNT + 1 '4
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単勝4L2
            End If
        End If
        '1－2
        If 単勝押さえ1 <> "NON" And 単勝押さえ2 <> "NON" Then
            ' Only 単勝押さえ1 and 単勝押さえ2 lead pairs here. Each is matched with the later 押さえ slots and
            ' with 単勝1L2 and 単勝2L2, and the pair with 単勝押さえ4 comes after the L2 pairs in each
            ' group, which affects which pair can land on count 3. No block pairs 単勝押さえ3 with
            ' 単勝押さえ4, or two L2 slots with each other, so those combinations never add to the
            ' count.
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝押さえ1 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝押さえ1 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ1 & "-" & 単勝1L2
            End If
        End If
        If 単勝押さえ1 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ1 & "-" & 単勝2L2
            End If
        End If
        If 単勝押さえ1 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ1 & "-" & 単勝押さえ4
            End If
        End If

        ' 単勝押さえ2 starts from 単勝押さえ3, since its pair with 単勝押さえ1 was already counted above.
        If 単勝押さえ2 <> "NON" And 単勝押さえ3 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ2 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝押さえ2 <> "NON" And 単勝1L2 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ2 & "-" & 単勝1L2
            End If
        End If
        If 単勝押さえ2 <> "NON" And 単勝2L2 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ2 & "-" & 単勝2L2
            End If
        End If
        If 単勝押さえ2 <> "NON" And 単勝押さえ4 <> "NON" Then
            intKEN = intCNT + 1 '5
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝押さえ2 & "-" & 単勝押さえ4
            End If
        End If

        ' Hit-value pairs come last: each L1 slot is paired with each 的中 value that survived the
        ' reset. A 的中 already reset to "NON" never qualifies, and two equal surviving 的中 values
        ' each count as a separate pair. Example: 単的中1 = "9", not among the picks, with 単勝1L1 =
        ' "3" gives the candidate "3-9".
        If 単勝1L1 <> "NON" And 単的中1 <> "NON" And 単勝1L1 <> 単的中1 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単的中1
            End If
        End If
        If 単勝1L1 <> "NON" And 単的中2 <> "NON" And 単勝1L1 <> 単的中2 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単的中2
            End If
        End If
        If 単勝1L1 <> "NON" And 単的中3 <> "NON" And 単勝1L1 <> 単的中3 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝1L1 & "-" & 単的中3
            End If
        End If


        ' Same three checks for 単勝2L1; within each L1 slot the order 的中1, 的中2, 的中3 decides which
        ' hit pair can land on count 3.
        If 単勝2L1 <> "NON" And 単的中1 <> "NON" And 単勝2L1 <> 単的中1 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単的中1
            End If
        End If
        If 単勝2L1 <> "NON" And 単的中2 <> "NON" And 単勝2L1 <> 単的中2 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単的中2
            End If
        End If
        If 単勝2L1 <> "NON" And 単的中3 <> "NON" And 単勝2L1 <> 単的中3 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝2L1 & "-" & 単的中3
            End If
        End If


        If 単勝3L1 <> "NON" And 単的中1 <> "NON" And 単勝3L1 <> 単的中1 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単的中1
            End If
        End If
        If 単勝3L1 <> "NON" And 単的中2 <> "NON" And 単勝3L1 <> 単的中2 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単的中2
            End If
        End If
        If 単勝3L1 <> "NON" And 単的中3 <> "NON" And 単勝3L1 <> 単的中3 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝3L1 & "-" & 単的中3
            End If
        End If


        ' These are the last candidates; if the count has not reached 3 by the end of this block,
        ' the result remains "NON".
        If 単勝4L1 <> "NON" And 単的中1 <> "NON" And 単勝4L1 <> 単的中1 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単的中1
            End If
        End If
        If 単勝4L1 <> "NON" And 単的中2 <> "NON" And 単勝4L1 <> 単的中2 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単的中2
            End If
        End If
        If 単勝4L1 <> "NON" And 単的中3 <> "NON" And 単勝4L1 <> 単的中3 Then '1
            intKEN = intCNT + 1 '7
            intCNT = intKEN
            If intKEN = 3 Then '１－３
                馬連 = 単勝4L1 & "-" & 単的中3
            End If
        End If
        ' Returns either "NON" or the third qualifying pair as "left-right", with the slot that
        ' leads the block on the left.
        RENH3 = 馬連
    End Function

End Module
