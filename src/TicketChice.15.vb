' Picks one pair from a fixed, ordered list of candidate pairings and returns it as the text
' "first-second". The string "NON" marks an absent input and is also the result when no pair
' qualifies. Each function walks its list from top to bottom and counts only pairs whose two
' inputs both differ from "NON". It keeps the pair at which the count reaches a fixed target: the
' sixth for RENP6, the first for RENP7 and the second for RENP8. RENP7 and RENP8 use the same pair
' order over six inputs, so together they give the first two qualifying pairs of one list, and no
' state is shared between calls.
Partial Module TicketChice
    ''' <summary>
    ''' Builds 45 candidate pairs from eleven inputs. Each of 単勝1L1, 単勝2L1, 単勝3L1, 単勝4L1, 単穴1 and
    ''' 単穴2 is paired with every input listed after it, but 単勝押さえ1 to 単勝押さえ4 and 単勝1L2 are never
    ''' paired with one another. The parameter order therefore decides which pair lands in sixth
    ''' place.
    ''' </summary>
    Public Function RENP6(ByVal 単勝1L1 As String, ByVal 単勝2L1 As String, ByVal 単勝3L1 As String, ByVal 単勝4L1 As String, ByVal 単穴1 As String, ByVal 単穴2 As String, ByVal 単勝押さえ1 As String, ByVal 単勝押さえ2 As String, ByVal 単勝押さえ3 As String, ByVal 単勝押さえ4 As String, ByVal 単勝1L2 As String) As String
        ' d and i always hold the same running count of qualifying pairs: each match does d = i +
        ' 1 then i = d. Neither is reset or capped, so later matches push the count past the
        ' target without changing the result.
        Dim d As Integer
        Dim i As Integer
        Dim 単的中1 As String
        単的中1 = "NON"
        d = 0
        i = 0

        ' A pair qualifies only when both sides differ from "NON". And evaluates both comparisons,
        ' which has no effect here because the comparisons have no side effects.
        If 単勝1L1 <> "NON" And 単勝2L1 <> "NON" Then
            d = i + 1
            i = d
            ' Only the match that makes the count exactly 6 writes the result. Example: with all
            ' eleven inputs present, the pairs of 単勝1L1 with 単勝2L1, 単勝3L1, 単勝4L1, 単穴1 and 単穴2
            ' count 1 to 5. The result is therefore 単勝1L1 & "-" & 単勝押さえ1.
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝2L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝3L1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝4L1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝1L1 <> "NON" And 単穴1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単穴1
            End If
        End If
        If 単勝1L1 <> "NON" And 単穴2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単穴2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝1L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝押さえ4
            End If
        End If
        ' 単勝1L2 closes each row, so it is reached after all other partners of the same first
        ' input.
        If 単勝1L1 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝1L1 & "-" & 単勝1L2
            End If
        End If

        ' When 単勝1L1 is "NON", all ten pairs above are skipped and counting starts here. Example:
        ' with every other input present, 単勝2L1 paired with 単勝3L1, 単勝4L1, 単穴1, 単穴2 and 単勝押さえ1
        ' counts 1 to 5. Its pair with 単勝押さえ2 becomes the sixth and the result.
        If 単勝2L1 <> "NON" And 単勝3L1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝3L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝4L1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝2L1 <> "NON" And 単穴1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単穴1
            End If
        End If
        If 単勝2L1 <> "NON" And 単穴2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単穴2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝2L1 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝2L1 & "-" & 単勝1L2
            End If
        End If

        ' Rows shrink as they go down: eight pairs start from 単勝3L1, seven from 単勝4L1, six from
        ' 単穴1 and five from 単穴2. A later row can supply the sixth pair only when the earlier rows
        ' gave fewer than six.
        If 単勝3L1 <> "NON" And 単勝4L1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝4L1
            End If
        End If
        If 単勝3L1 <> "NON" And 単穴1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単穴1
            End If
        End If
        If 単勝3L1 <> "NON" And 単穴2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単穴2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝3L1 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝3L1 & "-" & 単勝1L2
            End If
        End If

        If 単勝4L1 <> "NON" And 単穴1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単穴1
            End If
        End If
        If 単勝4L1 <> "NON" And 単穴2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単穴2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単勝押さえ1
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単勝押さえ2
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単勝押さえ3
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単勝押さえ4
            End If
        End If
        If 単勝4L1 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単勝4L1 & "-" & 単勝1L2
            End If
        End If

        ' From here on the first side is 単穴1 or 単穴2. No block starts from a 単勝押さえ input or from
        ' 単勝1L2, which is why those five are never paired together.
        If 単穴1 <> "NON" And 単穴2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単穴2
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単勝押さえ1
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単勝押さえ2
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単勝押さえ3
            End If
        End If
        If 単穴1 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単勝押さえ4
            End If
        End If
        If 単穴1 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴1 & "-" & 単勝1L2
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ1 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴2 & "-" & 単勝押さえ1
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴2 & "-" & 単勝押さえ2
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ3 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴2 & "-" & 単勝押さえ3
            End If
        End If
        If 単穴2 <> "NON" And 単勝押さえ4 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴2 & "-" & 単勝押さえ4
            End If
        End If
        ' Last candidate: if fewer than six pairs have qualified by now, the result stays "NON".
        If 単穴2 <> "NON" And 単勝1L2 <> "NON" Then
            d = i + 1
            i = d
            If d = 6 Then
                単的中1 = 単穴2 & "-" & 単勝1L2
            End If
        End If

        ' Returns through the function name either "NON" or two inputs joined by one "-", never
        ' several pairs.
        RENP6 = 単的中1
    End Function

    ''' <summary>
    ''' Considers twelve pairs over six inputs and returns the first one whose two sides both differ
    ''' from "NON". The order is interleaved: 1-2, 1-3, 1-4, 2-3, 1-5, 2-4, 1-6, 2-5, 2-6, 3-4, 3-5,
    ''' 3-6. Pairs 4-5, 4-6 and 5-6 are never considered, so 単的中4 to 単的中6 appear only as the second
    ''' side.
    ''' </summary>
    Public Function RENP7(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        Dim d As Integer
        Dim i As Integer
        Dim 連的中1 As String
        連的中1 = "NON"
        d = 0
        i = 0

        ' The target count is 1, so the first qualifying pair wins. The counter keeps running
        ' afterwards but cannot equal 1 again.
        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中1 & "-" & 単的中2
            End If
        End If
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中1 & "-" & 単的中3
            End If
        End If
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' Example: if 単的中1 is "NON" and 単的中2 and 単的中3 are present, the three pairs above are
        ' skipped and this pair is the result.
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中2 & "-" & 単的中3
            End If
        End If
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中1 & "-" & 単的中5
            End If
        End If
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中2 & "-" & 単的中4
            End If
        End If
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中1 & "-" & 単的中6
            End If
        End If
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中2 & "-" & 単的中5
            End If
        End If
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中2 & "-" & 単的中6
            End If
        End If
        ' Only pairs starting from 単的中3 remain. They can win only when no earlier pair qualified,
        ' for example when 単的中1 and 単的中2 are both "NON" and 単的中3 and 単的中4 are present, giving 単的中3
        ' & "-" & 単的中4.
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中3 & "-" & 単的中4
            End If
        End If
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中3 & "-" & 単的中5
            End If
        End If
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 1 Then
                連的中1 = 単的中3 & "-" & 単的中6
            End If
        End If
        ' The result is "NON" or the first qualifying pair as "first-second".
        RENP7 = 連的中1
    End Function

    ''' <summary>
    ''' Checks the same twelve pairs in the same order as RENP7 but keeps the second qualifying
    ''' pair. Because the two orders are identical, calling both with the same six arguments yields
    ''' the first and second qualifying pairs of one list.
    ''' </summary>
    Public Function RENP8(ByVal 単的中1 As String, ByVal 単的中2 As String, ByVal 単的中3 As String, ByVal 単的中4 As String, ByVal 単的中5 As String, ByVal 単的中6 As String) As String
        Dim d As Integer
        Dim i As Integer
        Dim 連的中1 As String
        連的中1 = "NON"
        d = 0
        i = 0

        If 単的中1 <> "NON" And 単的中2 <> "NON" Then
            d = i + 1
            i = d
            ' Example: with all six inputs present, 1-2 counts 1 and 1-3 counts 2, so the result
            ' is 単的中1 & "-" & 単的中3. For the same inputs, RENP7 gives 単的中1 & "-" & 単的中2.
            If d = 2 Then
                連的中1 = 単的中1 & "-" & 単的中2
            End If
        End If
        If 単的中1 <> "NON" And 単的中3 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中1 & "-" & 単的中3
            End If
        End If
        If 単的中1 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中1 & "-" & 単的中4
            End If
        End If
        ' Example: if only 単的中2, 単的中3 and 単的中4 are present, 2-3 counts 1 and 2-4 counts 2, with
        ' 1-5 skipped between them. The result therefore joins 単的中2 and 単的中4.
        If 単的中2 <> "NON" And 単的中3 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中2 & "-" & 単的中3
            End If
        End If
        If 単的中1 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中1 & "-" & 単的中5
            End If
        End If
        If 単的中2 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中2 & "-" & 単的中4
            End If
        End If
        If 単的中1 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中1 & "-" & 単的中6
            End If
        End If
        If 単的中2 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中2 & "-" & 単的中5
            End If
        End If
        If 単的中2 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中2 & "-" & 単的中6
            End If
        End If
        If 単的中3 <> "NON" And 単的中4 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中3 & "-" & 単的中4
            End If
        End If
        If 単的中3 <> "NON" And 単的中5 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中3 & "-" & 単的中5
            End If
        End If
        ' Last candidate; 4-5, 4-6 and 5-6 are not checked here either.
        If 単的中3 <> "NON" And 単的中6 <> "NON" Then
            d = i + 1
            i = d
            If d = 2 Then
                連的中1 = 単的中3 & "-" & 単的中6
            End If
        End If
        ' Returns "NON" or the second qualifying pair as "first-second".
        RENP8 = 連的中1
    End Function
End Module
