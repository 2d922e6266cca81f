' Each of the four functions picks the Nth argument, with N = 3, 4, 5 or 6, that is not the exact
' string "**". It scans 24 string arguments in a fixed order, or returns "NON" when fewer than N
' of them are set. All four run the same steps and differ only in the target count N. They keep no
' shared state, so they can be called in any order, and each call starts counting from zero. The
' scan order is the parameter order except in the B group, where B is checked before BX and BXX.
Partial Module TicketChice

    '戦略式取得

    '3頭
    Public Function TANTEKI3(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, _
                             ByVal BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String, _
                             ByVal CCCC As String, ByVal CCC As String, ByVal CC As String, ByVal CX As String, ByVal CXX As String, ByVal C As String, _
                             ByVal DDDD As String, ByVal DDD As String, ByVal DD As String, ByVal D As String, ByVal E As String, ByVal F As String) As String

        ' AnaCount and OrenCount move in lockstep. Each counted argument sets AnaCount to the
        ' running total plus one and copies it back into OrenCount, so after every block both hold
        ' how many arguments other than "**" have been seen so far.
        Dim AnaCount As Integer = 0
        Dim OrenCount As Integer = 0

        ' Assigning to the function name sets the return value without leaving the function. "NON"
        ' survives only when fewer than three of the 24 arguments differ from "**", for example
        ' when 22 of them are "**".
        TANTEKI3 = "NON"

        ' Each block tests one argument against the exact string "**". Any other value counts as
        ' present, including an empty string and Nothing, which VB string comparison treats as an
        ' empty string.
        If AAAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' The count only rises, so it equals 3 at one block at most. AAAA and AAA can never be
            ' the pick, because the count there is at most 1 or 2. The value chosen is never
            ' overwritten, since later blocks push the count past 3 without touching the result.
            If AnaCount = 3 Then TANTEKI3 = AAAA
        End If
        If AAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = AAA
        End If
        If AX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = AX
        End If
        If AXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = AXX
        End If
        If AA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = AA
        End If
        If A <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = A
        End If
        ' The B group is scanned as BBBB, BBB, BB, B, BX, BXX, which differs from the parameter
        ' order. B is therefore counted before BX and BXX, and this matters when predicting which
        ' value is picked.
        If BBBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = BBBB
        End If
        If BBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = BBB
        End If
        If BB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = BB
        End If
        ' Example: with only AAAA, BB and B set besides "**" values elsewhere up to here, the
        ' count is 1 at AAAA, 2 at BB and 3 at B. B is returned even if BX or any later argument
        ' is also set.
        If B <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = B
        End If
        If BX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = BX
        End If
        If BXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = BXX
        End If
        ' The C group follows the B group and is scanned in parameter order: CCCC, CCC, CC, CX,
        ' CXX, C.
        If CCCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = CCCC
        End If
        If CCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = CCC
        End If
        If CC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = CC
        End If
        If CX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = CX
        End If
        If CXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = CXX
        End If
        If C <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = C
        End If
        ' DDDD, DDD, DD, D, E and F close the scan in parameter order. F can be the pick only when
        ' exactly two earlier arguments differ from "**".
        If DDDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = DDDD
        End If
        If DDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = DDD
        End If
        If DD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = DD
        End If
        If D <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = D
        End If
        If E <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = E
        End If
        ' After F the function ends with whatever was assigned. Having more than three set
        ' arguments is not treated as an error; the extra ones are simply counted past the target.
        If F <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 3 Then TANTEKI3 = F
        End If
    End Function

    '4頭
    Public Function TANTEKI4(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, _
                             ByVal BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String, _
                             ByVal CCCC As String, ByVal CCC As String, ByVal CC As String, ByVal CX As String, ByVal CXX As String, ByVal C As String, _
                             ByVal DDDD As String, ByVal DDD As String, ByVal DD As String, ByVal D As String, ByVal E As String, ByVal F As String) As String

        ' Same lockstep counting as TANTEKI3, with a target of 4. Each call starts from zero, so
        ' the result depends only on the 24 arguments passed to it.
        Dim AnaCount As Integer = 0
        Dim OrenCount As Integer = 0

        ' "NON" is returned when at most three arguments differ from "**", for example when only
        ' AAAA, B and F are set.
        TANTEKI4 = "NON"

        If AAAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' AAAA is the first block, so the count here can only be 1 and this test never
            ' matches. AXX is the earliest argument that can become the fourth pick, and only when
            ' AAAA, AAA and AX are all set.
            If AnaCount = 4 Then TANTEKI4 = AAAA
        End If
        If AAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = AAA
        End If
        If AX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = AX
        End If
        If AXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = AXX
        End If
        If AA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = AA
        End If
        If A <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = A
        End If
        If BBBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = BBBB
        End If
        If BBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = BBB
        End If
        If BB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = BB
        End If
        ' B is scanned before BX and BXX. With AAAA, AAA and BB set, B becomes the fourth and is
        ' returned even when BX is also set.
        If B <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = B
        End If
        If BX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = BX
        End If
        If BXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = BXX
        End If
        ' Example: with AX, BBB, CCCC and DD set and every other argument "**", the count reaches
        ' 1 at AX, 2 at BBB, 3 at CCCC and 4 at DD, so DD's value is returned.
        If CCCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = CCCC
        End If
        If CCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = CCC
        End If
        If CC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = CC
        End If
        If CX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = CX
        End If
        If CXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = CXX
        End If
        If C <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = C
        End If
        If DDDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = DDDD
        End If
        If DDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = DDD
        End If
        If DD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = DD
        End If
        If D <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = D
        End If
        If E <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = E
        End If
        ' If F is reached with the count at three, F becomes the fourth and is returned. Otherwise
        ' the result stays as already assigned, or stays "NON".
        If F <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 4 Then TANTEKI4 = F
        End If
    End Function

    '5頭
    Public Function TANTEKI5(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, _
                             ByVal BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String, _
                             ByVal CCCC As String, ByVal CCC As String, ByVal CC As String, ByVal CX As String, ByVal CXX As String, ByVal C As String, _
                             ByVal DDDD As String, ByVal DDD As String, ByVal DD As String, ByVal D As String, ByVal E As String, ByVal F As String) As String

        ' Same counting scheme with a target of 5. The loop-free chain means the scan order is
        ' fixed by the sequence of blocks below, not by any data.
        Dim AnaCount As Integer = 0
        Dim OrenCount As Integer = 0

        ' "NON" stays when at most four arguments differ from "**", such as AAAA, AAA, AX and AXX
        ' with all others "**".
        TANTEKI5 = "NON"

        If AAAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = AAAA
        End If
        If AAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = AAA
        End If
        If AX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = AX
        End If
        If AXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = AXX
        End If
        If AA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' AA is the fifth block, so it is the earliest argument that can be the fifth pick,
            ' and only when every argument before it in the scan is set as well.
            If AnaCount = 5 Then TANTEKI5 = AA
        End If
        If A <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = A
        End If
        If BBBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = BBBB
        End If
        If BBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = BBB
        End If
        If BB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = BB
        End If
        If B <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' B precedes BX and BXX here too. With AX, AXX, BBBB and BB set, B is the fifth and is
            ' picked over BX.
            If AnaCount = 5 Then TANTEKI5 = B
        End If
        If BX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = BX
        End If
        If BXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = BXX
        End If
        ' Example: with AAA, AA, BBB, BX and CCCC set, the count runs 1, 2, 3, 4, then 5 at CCCC,
        ' so CCCC's value is returned. Later set arguments raise the count to 6 and beyond without
        ' changing the result.
        If CCCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = CCCC
        End If
        If CCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = CCC
        End If
        If CC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = CC
        End If
        If CX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = CX
        End If
        If CXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = CXX
        End If
        If C <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = C
        End If
        If DDDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = DDDD
        End If
        If DDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = DDD
        End If
        If DD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = DD
        End If
        If D <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = D
        End If
        If E <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = E
        End If
        ' F is the pick only when exactly four earlier arguments differ from "**". Otherwise the
        ' value assigned earlier, or "NON", is returned unchanged.
        If F <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 5 Then TANTEKI5 = F
        End If
    End Function

    '6頭
    Public Function TANTEKI6(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, _
                             ByVal BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String, _
                             ByVal CCCC As String, ByVal CCC As String, ByVal CC As String, ByVal CX As String, ByVal CXX As String, ByVal C As String, _
                             ByVal DDDD As String, ByVal DDD As String, ByVal DD As String, ByVal D As String, ByVal E As String, ByVal F As String) As String

        ' Same counting scheme with a target of 6, the largest target among the four functions.
        Dim AnaCount As Integer = 0
        Dim OrenCount As Integer = 0

        ' "NON" remains when five or fewer of the 24 arguments differ from "**".
        TANTEKI6 = "NON"

        If AAAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = AAAA
        End If
        If AAA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = AAA
        End If
        If AX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = AX
        End If
        If AXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = AXX
        End If
        If AA <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = AA
        End If
        If A <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' A is the sixth block, so it is the earliest argument that can be picked. That
            ' happens when the whole A group, AAAA through A, is set, in which case A is returned
            ' regardless of the B, C and D groups.
            If AnaCount = 6 Then TANTEKI6 = A
        End If
        If BBBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = BBBB
        End If
        If BBB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = BBB
        End If
        If BB <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = BB
        End If
        If B <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' Because B is scanned ahead of BX and BXX, the sixth set argument falls on B, not on
            ' BX, when exactly five set arguments precede it.
            If AnaCount = 6 Then TANTEKI6 = B
        End If
        If BX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = BX
        End If
        If BXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = BXX
        End If
        If CCCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' Example: with AAAA, AX, BBB, B and BXX set, the count reaches 5 at BXX, and CCCC is
            ' the sixth if set. With CCCC as "**" and CC set, CC becomes the sixth instead.
            If AnaCount = 6 Then TANTEKI6 = CCCC
        End If
        If CCC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = CCC
        End If
        If CC <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = CC
        End If
        If CX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = CX
        End If
        If CXX <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = CXX
        End If
        If C <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = C
        End If
        If DDDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = DDDD
        End If
        If DDD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = DDD
        End If
        If DD <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = DD
        End If
        If D <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = D
        End If
        If E <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            If AnaCount = 6 Then TANTEKI6 = E
        End If
        If F <> "**" Then
            AnaCount = OrenCount + 1
            OrenCount = AnaCount
            ' F is the sixth only when exactly five earlier arguments differ from "**". When more
            ' than six are set, later blocks keep counting but never replace the sixth value
            ' already chosen.
            If AnaCount = 6 Then TANTEKI6 = F
        End If
    End Function

End Module
