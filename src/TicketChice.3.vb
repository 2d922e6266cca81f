' Each function picks one entry from a fixed set of string slots by its rank among the filled
' slots, where the literal "**" marks a slot as empty. Every function follows one pattern. It
' walks its If blocks from top to bottom and raises a running count for each slot that is not
' "**". It keeps the slot whose count equals that function's target rank, which is 1, 2, 3 or 4.
' When fewer slots are filled than the rank, the result is the literal "NON". The functions share
' no state, so each call stands alone and callers may use them in any order.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Partial Module TicketChice
    ''' <summary>
    ''' Returns the first of A..F that is not "**". Example: A="**", B="X", C="Y" makes B count 1,
    ''' so the result is "X", and C reaches count 2 and is passed over. If all six are "**", the
    ''' count never reaches 1 and the result stays "NON".
    ''' </summary>
    Public Function TAN1TEN1(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String, ByVal E As String, ByVal F As String) As String

        ' ON_OFF1 is the rank of the slot just examined, and MAXON1 carries the number of filled
        ' slots seen so far. After every block both hold the same value, so together they act as
        ' one counter.
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        ' KEPPON1 holds the chosen slot. It is written at most once, because the count only rises
        ' and passes the target rank exactly once.
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        ' "NON" survives to the return only when no slot reaches the target rank, so callers get
        ' this literal back for "not enough filled slots".
        KEPPON1 = "NON"
        ' Only the exact two-character string "**" counts as empty. Any other value, including
        ' "**" with surrounding spaces, is counted as filled.
        If A <> "**" Then
            ' Adding 1 to MAXON1 instead of ON_OFF1 gives the same number, since the two were
            ' equal after the previous block.
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            ' Matching on 1 means a later filled slot, whose count is 2 or more, cannot overwrite
            ' the first one found.
            If ON_OFF1 = 1 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = F
        End If
        ' Assigning to the function name sets the return value.
        TAN1TEN1 = KEPPON1
    End Function
    ''' <summary>
    ''' Runs the same scan as TAN1TEN1 but keeps the second filled slot. Example: A="P", B="**",
    ''' C="Q", D="R" counts P as 1 and Q as 2, so the result is "Q". With only one filled slot the
    ''' count stops at 1 and the result is "NON".
    ''' </summary>
    Public Function TAN1TEN2(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String, ByVal E As String, ByVal F As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            ' The first filled slot is still counted even though it is not kept, which is why the
            ' count must rise before this test.
            If ON_OFF1 = 2 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = F
        End If
        TAN1TEN2 = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the second filled slot, taken in the order of the If blocks below. Example: A="**",
    ''' B="**", C="K", D="**", E="M" counts K as 1 and M as 2, so it returns "M".
    ''' </summary>
    Public Function tan2(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String, ByVal E As String, ByVal F As String, ByVal AA As String, ByVal BB As String, ByVal CC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = F
        End If
        ' AA and BB are tested after the six single-letter slots, so they count only after A..F
        ' have been tallied.
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BB
        End If
        ' Stays "NON" when fewer than two of the tested slots are filled.
        tan2 = KEPPON1
    End Function
    ''' <summary>
    ''' With two slots and rank 2, the second rank can only be reached at F. The result is therefore
    ''' F when both E and F are filled, and "NON" in every other case.
    ''' </summary>
    Public Function TAN2ANA(ByVal E As String, ByVal F As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = F
        End If

        TAN2ANA = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the second filled value of A, B, C and D. Example: A="**", B="**", C="S", D="T"
    ''' gives "T". If only D is filled, the count stops at 1 and the result is "NON".
    ''' </summary>
    Public Function TAN2L1(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = D
        End If
        TAN2L1 = KEPPON1
    End Function
    ''' <summary>
    ''' Selects rank 2 among the slots tested below, taken in the order of the If blocks, with AAAA
    ''' and BBBB tested after CCC. Example: AAA="**", BBB="U", CCC="**", AAAA="V" counts U as 1 and
    ''' V as 2 and returns "V".
    ''' </summary>
    Public Function TAN2L2(ByVal AAA As String, ByVal BBB As String, ByVal CCC As String, ByVal DDD As String, ByVal AAAA As String, ByVal BBBB As String, ByVal CCCC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AAA
        End If
        If BBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BBB
        End If
        If CCC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CCC
        End If
        If AAAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AAAA
        End If
        If BBBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BBBB
        End If
        ' Gives "NON" unless at least two of the tested slots differ from "**".
        TAN2L2 = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the second filled value among AA, BB, CC and DD. Example: AA="W", BB="**", CC="**",
    ''' DD="Z" returns "Z", while a single filled slot yields "NON".
    ''' </summary>
    Public Function TAN2OSAE(ByVal AA As String, ByVal BB As String, ByVal CC As String, ByVal DD As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BB
        End If
        If CC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CC
        End If
        If DD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = DD
        End If
        TAN2OSAE = KEPPON1
    End Function
    ''' <summary>
    ''' Keeps the third filled slot. Example: A="1", B="**", C="2", D="3" reaches count 3 at D and
    ''' returns "3". Later filled slots push the count to 4 or more without changing the result.
    ''' </summary>
    Public Function tan3(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String, ByVal E As String, ByVal F As String, ByVal AA As String, ByVal BB As String, ByVal CC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            ' Rank 3 means the first two filled slots are counted but skipped. With A, B and C all
            ' filled, C is the one kept.
            If ON_OFF1 = 3 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = F
        End If
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = BB
        End If
        tan3 = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the third filled value of A..D, so at least three of the four must differ from "**".
    ''' With exactly three filled, the last of them is returned: if A is "**", then B, C and D count
    ''' 1, 2 and 3, and D comes back.
    ''' </summary>
    Public Function TAN3L1(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = D
        End If
        TAN3L1 = KEPPON1
    End Function
    ''' <summary>
    ''' Selects rank 3 over the same blocks as TAN2L2, in the same order. Three filled slots among
    ''' those tested are needed before anything other than "NON" is returned.
    ''' </summary>
    Public Function TAN3L2(ByVal AAA As String, ByVal BBB As String, ByVal CCC As String, ByVal DDD As String, ByVal AAAA As String, ByVal BBBB As String, ByVal CCCC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = AAA
        End If
        If BBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = BBB
        End If
        If CCC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = CCC
        End If
        If AAAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = AAAA
        End If
        If BBBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = BBBB
        End If

        TAN3L2 = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the third filled value among AA..DD. Example: if all four are filled it returns CC.
    ''' If BB is "**", the ranks fall on AA, CC and DD, so it returns DD.
    ''' </summary>
    Public Function TAN3OSAE(ByVal AA As String, ByVal BB As String, ByVal CC As String, ByVal DD As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = BB
        End If
        If CC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = CC
        End If
        If DD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 3 Then KEPPON1 = DD
        End If
        TAN3OSAE = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the fourth filled slot in block order. Example: with A, C, D and F filled and the
    ''' rest "**", the count reaches 1, 2, 3 and 4 and F's value is returned.
    ''' </summary>
    Public Function TAN4(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String, ByVal E As String, ByVal F As String, ByVal AA As String, ByVal BB As String, ByVal CC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            ' Rank 4 cannot be reached before the fourth block, so this first block only counts.
            If ON_OFF1 = 4 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = F
        End If
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = BB
        End If
        TAN4 = KEPPON1
    End Function
    ''' <summary>
    ''' With four slots and rank 4, a value comes back only when all of A..D are filled, and that
    ''' value is D. Any "**" among the four yields "NON".
    ''' </summary>
    Public Function TAN4L1(ByVal A As String, ByVal B As String, ByVal C As String, ByVal D As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = A
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = B
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = C
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = D
        End If
        TAN4L1 = KEPPON1
    End Function
    ''' <summary>
    ''' Selects rank 4 over the same blocks as TAN2L2 and TAN3L2. When exactly four tested slots are
    ''' filled, the last of them is returned.
    ''' </summary>
    Public Function TAN4L2(ByVal AAA As String, ByVal BBB As String, ByVal CCC As String, ByVal DDD As String, ByVal AAAA As String, ByVal BBBB As String, ByVal CCCC As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = AAA
        End If
        If BBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = BBB
        End If
        If CCC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = CCC
        End If
        If AAAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = AAAA
        End If
        If BBBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = BBBB
        End If

        TAN4L2 = KEPPON1
    End Function
    ''' <summary>
    ''' As with TAN4L1, only the case where AA, BB, CC and DD are all filled produces a value, and
    ''' that value is DD.
    ''' </summary>
    Public Function TAN4OSAE(ByVal AA As String, ByVal BB As String, ByVal CC As String, ByVal DD As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = AA
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = BB
        End If
        If CC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = CC
        End If
        If DD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 4 Then KEPPON1 = DD
        End If
        TAN4OSAE = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the first filled slot among twelve, tested in block order AAAA, AAA, AX, AXX, AA, A,
    ''' BBBB, BBB, B, BB, BX, BXX, where B comes before BB unlike in the parameter list. Example: if
    ''' only BB and B are filled, B's value is returned, because B's block runs first.
    ''' </summary>
    Public Function TANTEKI1(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, ByVal _
   BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AAAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = AAAA
        End If
        If AAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = AAA
        End If
        If AX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = AX
        End If
        If AXX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = AXX
        End If
        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = AA
        End If
        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = A
        End If
        If BBBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = BBBB
        End If
        If BBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = BBB
        End If
        ' B is tested here, ahead of BB. Swapping these two blocks would change which value wins
        ' when both are filled and no earlier slot is.
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = B
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = BB
        End If
        If BX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = BX
        End If
        If BXX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 1 Then KEPPON1 = BXX
        End If
        ' Later filled slots only push the count past 1, so the first hit found in the scan is
        ' what is returned here.
        TANTEKI1 = KEPPON1
    End Function
    ''' <summary>
    ''' Returns the second filled slot among twenty-four, tested group by group (A, B, C, then DDDD,
    ''' DDD, DD, D, E, F) in the block order below. Example: if only AX and CC are filled, AX counts
    ''' 1 and CC counts 2, so it returns CC.
    ''' </summary>
    Public Function TANTEKI2(ByVal AAAA As String, ByVal AAA As String, ByVal AX As String, ByVal AXX As String, ByVal AA As String, ByVal A As String, ByVal _
    BBBB As String, ByVal BBB As String, ByVal BB As String, ByVal BX As String, ByVal BXX As String, ByVal B As String _
    , ByVal CCCC As String, ByVal CCC As String, ByVal CC As String, ByVal CX As String, ByVal CXX As String, ByVal C As String _
    , ByVal DDDD As String, ByVal DDD As String, ByVal DD As String, ByVal D As String, ByVal E As String, ByVal F As String) As String
        Dim ON_OFF1 As Integer
        Dim MAXON1 As Integer
        Dim KEPPON1 As String
        ON_OFF1 = 0
        MAXON1 = 0
        KEPPON1 = "NON"
        If AAAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AAAA
        End If
        If AAA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AAA
        End If
        If AX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AX
        End If
        If AXX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AXX
        End If

        If AA <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = AA
        End If

        If A <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = A
        End If
        ' Within the B group this function tests BBBB, BBB, BB, B, BX, BXX. TANTEKI1 tests B
        ' before BB, so the two functions can rank B and BB differently for the same inputs.
        If BBBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BBBB
        End If
        If BBB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BBB
        End If
        If BB <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BB
        End If
        If B <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = B
        End If
        If BX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BX
        End If
        If BXX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = BXX
        End If
        ' Within the C group, C is tested last, after CX and CXX. This position differs from that
        ' of A and B within their own groups.
        If CCCC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CCCC
        End If
        If CCC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CCC
        End If
        If CC <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CC
        End If
        If CX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CX
        End If
        If CXX <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = CXX
        End If
        If C <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = C
        End If
        ' The D group and then E and F are tested last, so they can be the second hit only when at
        ' most one slot in the A, B and C groups is filled.
        If DDDD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = DDDD
        End If
        If DDD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = DDD
        End If
        If DD <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = DD
        End If
        If D <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = D
        End If
        If E <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = E
        End If
        If F <> "**" Then
            ON_OFF1 = MAXON1 + 1
            MAXON1 = ON_OFF1
            If ON_OFF1 = 2 Then KEPPON1 = F
        End If

        ' Stays "NON" when fewer than two of the twenty-four slots are filled.
        TANTEKI2 = KEPPON1
    End Function
End Module
