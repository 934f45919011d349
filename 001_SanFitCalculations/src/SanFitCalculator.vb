Public Class SanFitCalculator
    ''' <summary>
    ''' Rule flag shared by every method: 1 makes the revised-rule blocks for groups 1, 6, 7 and 9
    ''' run even when SFNewCode is 0. It alone chooses the sub-rule for group 14. It is read, never
    ''' written, so set it before calling any calculation.
    ''' </summary>
    Public PNAP297_Bool As Integer = 0
    ''' <summary>
    ''' Selects the rule set: 0 runs the old-rule branches, 1 (the default) runs the revised ones.
    ''' Groups 2, 3, 4, 5 and 8 test it with ElseIf, so PNAP297_Bool does not affect them.
    ''' </summary>
    Public SFNewCode As Integer = 1

    ''' <summary>
    ''' Returns the male:female split as text for a use-class index, matching the division
    ''' SanFitMale applies. Groups 2 and 13 report "-" because no split is made for them, and so
    ''' does group 7 under 25 under the revised rules, which gives it no female fitments.
    ''' </summary>
    Public Function SanFitMFRatio(ByVal SF_GID As Integer, Optional ByVal TotalCapacity As Integer = 500) As String
        Dim mf As String

        ' Old rules: only group 5 splits 2:1. Every other group except 2 and 13 splits evenly.
        If (SFNewCode = 0) Then

            If SF_GID = 5 Then            'New SanFit New Cases
                mf = "2:1"
            ElseIf SF_GID = 2 Then
                mf = "-"
            ElseIf SF_GID = 13 Then
                mf = "-"
            Else
                mf = "1:1"
            End If

        End If

        ' This block is a separate If, not an ElseIf. When SFNewCode is 0 but PNAP297_Bool is 1,
        ' it runs after the old block and overwrites its result.
        If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
            If (SF_GID = 1 Or SF_GID = 6 Or SF_GID = 9 Or SF_GID = 14 Or SF_GID = 15 Or (SF_GID = 7 AndAlso TotalCapacity >= 25)) Then
                mf = "1:1.5"
            ElseIf SF_GID = 2 Then
                mf = "-"
            ElseIf SF_GID = 13 Then
                mf = "-"
            ElseIf (SF_GID = 7 AndAlso TotalCapacity < 25) Then
                mf = "-"
            Else
                mf = "1:1"
            End If
        End If


        Return mf
    End Function

    ''' <summary>
    ''' First step of the chain: derives the male count from total capacity, rounded up so males are
    ''' never under-counted. The number is returned as a String (for example "200") so groups 2 and
    ''' 13 can return "-". Callers pass the result to SanFitFemale and to the male fixture methods,
    ''' which convert it back with CInt.
    ''' </summary>
    Public Function SanFitMale(ByVal SF_GID As Integer, ByVal SF_CapacitySum As Integer) As String
        Dim m As String

        If (SFNewCode = 0) Then

            If SF_GID = 5 Then             'New SanFit New Cases
                ' -Int(-x) is a ceiling, because Int rounds toward negative infinity. For example,
                ' capacity 100 gives -Int(-66.67) = 67 males.
                m = -Int((-SF_CapacitySum * 2) / 3)
            ElseIf SF_GID = 2 Then
                m = "-"
            ElseIf SF_GID = 13 Then
                m = "-"
            Else
                ' Even split, rounded up toward males. For example, capacity 51 gives 26 males,
                ' leaving 25 females.
                m = -Int((-SF_CapacitySum) / 2)
            End If

        End If


        If (SFNewCode = 1 Or PNAP297_Bool = 1) Then

            If (SF_GID = 1 Or SF_GID = 6 Or SF_GID = 9 Or SF_GID = 14 Or SF_GID = 15 Or SF_GID = 7) Then
                ' Dividing by 2.5 gives males 1 part in 2.5, the 1:1.5 ratio. For example,
                ' capacity 500 gives 200 males and capacity 7 gives ceil(2.8) = 3.
                m = -Int((-SF_CapacitySum * 1) / 2.5)
            ElseIf SF_GID = 2 Then
                m = "-"
            ElseIf SF_GID = 13 Then
                m = "-"
            Else
                m = -Int((-SF_CapacitySum) / 2)
            End If
        End If

        Return m
    End Function

    ''' <summary>
    ''' Second step: females are whatever capacity remains after the male count from SanFitMale.
    ''' Groups 2 and 13 short-circuit to "-" before CInt, because their m is "-" and would not
    ''' convert to a number.
    ''' </summary>
    Public Function SanFitFemale(ByVal SF_GID As Integer, ByVal SF_CapacitySum As Integer, ByVal m As String) As String
        Dim f As String
        If (SFNewCode = 0) Then
            If SF_GID = 2 Then
                f = "-"
            ElseIf SF_GID = 13 Then
                f = "-"
            Else
                ' For example, capacity 500 with m "200" gives 300. The Integer result becomes the
                ' String "300".
                f = (SF_CapacitySum - CInt(m))
            End If

        End If


        If (SFNewCode = 1 Or PNAP297_Bool = 1) Then

            If SF_GID = 2 Then
                f = "-"
            ElseIf SF_GID = 13 Then
                f = "-"
            Else
                f = (SF_CapacitySum - CInt(m))
            End If

        End If

        Return f
    End Function

    ''' <summary>
    ''' Male WC count per use class. It reads the male count m, except for group 2, which has no
    ''' split and uses total capacity. The returned value feeds SanFitMaleBasin, SanFitMaleUrinal
    ''' and SanFitMaleBath, so call this first. Pattern k - Int(-(x - t) / n) means k plus the
    ''' ceiling of (x - t) / n.
    ''' </summary>
    Public Function SanFitMaleWC(ByVal SF_GID As Integer, ByVal SF_CapacitySum As Integer, ByVal m As String) As Integer
        Dim WC_M As Integer

        If SF_GID = 1 Then

            If (SFNewCode = 0) Then

                If CInt(m) <= 200 Then
                    WC_M = 1

                ElseIf CInt(m) <= 500 Then
                    WC_M = 2
                ElseIf CInt(m) <= 1000 Then
                    WC_M = 3
                ElseIf CInt(m) <= 1500 Then
                    WC_M = 4
                Else
                    ' Old rule above 1500 males adds one WC per started 500. For example, m = 1800
                    ' gives 4 - Int(-0.6) = 4 + 1 = 5.
                    WC_M = 4 - Int(-(CInt(m) - 1500) / 500)
                End If

            End If


            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then

                If CInt(m) <= 200 Then
                    WC_M = 1
                ElseIf CInt(m) <= 500 Then
                    WC_M = 2
                ElseIf CInt(m) <= 1000 Then
                    WC_M = 3
                Else
                    ' Revised rule above 1000 males adds one per started 500. For example, m =
                    ' 1200 gives 3 - Int(-0.4) = 4.
                    WC_M = 3 - Int(-(CInt(m) - 1000) / 500)
                End If
            End If


        ElseIf SF_GID = 2 Then

            ' Group 2 reads SF_CapacitySum, never m, because SanFitMale returns "-" for it and
            ' CInt("-") would throw.
            If (SFNewCode = 0) Then

                If SF_CapacitySum <= 8 Then
                    WC_M = 1
                ElseIf SF_CapacitySum <= 20 Then
                    WC_M = 2
                Else
                    ' For example, capacity 30 gives 2 + ceil(10 / 15) = 3.
                    WC_M = 2 - Int(-(SF_CapacitySum - 20) / 15)
                End If

            ElseIf (SFNewCode = 1) Then

                If SF_CapacitySum <= 8 Then
                    WC_M = 1
                Else
                    ' For example, capacity 21 gives 1 + ceil(13 / 12) = 3.
                    WC_M = 1 - Int(-(SF_CapacitySum - 8) / 12)

                End If
            End If

        ElseIf SF_GID = 3 Then

            If (SFNewCode = 0) Then

                If CInt(m) <= 8 Then
                    WC_M = 1
                ElseIf CInt(m) <= 20 Then
                    WC_M = 2
                Else
                    WC_M = 2 - Int(-(CInt(m) - 20) / 15)
                End If

            ElseIf (SFNewCode = 1) Then
                If CInt(m) <= 8 Then
                    WC_M = 1
                Else
                    ' Same steps as group 2's revised rule, but counted on males only.
                    WC_M = 1 - Int(-(CInt(m) - 8) / 12)
                End If
            End If

        ElseIf SF_GID = 4 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 12 Then
                    WC_M = 1
                ElseIf CInt(m) <= 25 Then
                    WC_M = 2
                Else
                    WC_M = 2 - Int(-(CInt(m) - 25) / 20)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(m) <= 12 Then
                    WC_M = 1
                Else
                    ' For example, m = 30 gives 1 + ceil(18 / 12) = 3.
                    WC_M = 1 - Int(-(CInt(m) - 12) / 12)
                End If
            End If

        ElseIf SF_GID = 5 Or SF_GID = 8 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 100 Then
                    ' One WC per started 25 males up to 100. For example, m = 60 gives 3. From 101
                    ' to 150 it is a flat 5; m = 200 gives 5 + 1 = 6.
                    WC_M = -Int(-(CInt(m)) / 25)
                ElseIf CInt(m) <= 150 Then
                    WC_M = 5
                Else
                    WC_M = 5 - Int(-(CInt(m) - 150) / 50)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(m) <= 10 Then
                    WC_M = 1
                ElseIf CInt(m) <= 100 Then
                    WC_M = -Int(-(CInt(m)) / 25)
                Else
                    ' Continues from 4 at m = 100. For example, m = 130 gives 4 + ceil(30 / 50) =
                    ' 5.
                    WC_M = 4 - Int(-(CInt(m) - 100) / 50)
                End If
            End If

        ElseIf SF_GID = 6 Or SF_GID = 7 Then

            If (SFNewCode = 0) Then

                If CInt(m) <= 400 Then
                    WC_M = -Int(-(CInt(m)) / 100)
                ElseIf CInt(m) <= 650 Then
                    WC_M = 5
                Else
                    ' For example, m = 900 gives 5 + ceil(250 / 250) = 6.
                    WC_M = 5 - Int(-(CInt(m) - 650) / 250)
                End If
            End If


            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then

                If SF_GID = 6 Then


                    If CInt(m) <= 400 Then
                        WC_M = -Int(-(CInt(m)) / 100)
                    Else
                        ' Continues from 4 at m = 400. For example, m = 401 gives 5 and m = 651
                        ' gives 6.
                        WC_M = 4 - Int(-(CInt(m) - 400) / 250)
                    End If

                ElseIf SF_GID = 7 Then
                    ' Restaurant revised rule: fixed steps up to 650 males, then one more per
                    ' started 250.
                    If CInt(m) <= 80 Then
                        WC_M = 1
                    ElseIf CInt(m) <= 200 Then
                        WC_M = 2
                    ElseIf CInt(m) <= 300 Then
                        WC_M = 3
                    ElseIf CInt(m) <= 400 Then
                        WC_M = 4
                    ElseIf CInt(m) <= 650 Then
                        WC_M = 5
                    Else
                        WC_M = 5 - Int(-(CInt(m) - 650) / 250)
                    End If
                End If

            End If

        ElseIf SF_GID = 9 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 100 Then
                    WC_M = -Int(-(CInt(m)) / 25)
                ElseIf CInt(m) <= 150 Then
                    WC_M = 5
                Else
                    WC_M = 5 - Int(-(CInt(m) - 150) / 50)
                End If
            End If
            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
                If CInt(m) <= 500 Then
                    ' One per started 125 up to 500 (a maximum of 4). For example, m = 600 gives 4
                    ' + ceil(100 / 250) = 5.
                    WC_M = -Int(-(CInt(m)) / 125)
                Else
                    WC_M = 4 - Int(-(CInt(m) - 500) / 250)
                End If
            End If

        ElseIf SF_GID = 10 Then
            ' Groups 10 to 12 ignore both rule flags and use a single ceiling. For example, m = 61
            ' here gives 3.
            WC_M = -Int(-(CInt(m)) / 30)

        ElseIf SF_GID = 11 Then
            WC_M = -Int(-(CInt(m)) / 20)

        ElseIf SF_GID = 12 Then
            WC_M = -Int(-(CInt(m)) / 15)

        ElseIf SF_GID = 13 Then
            ' Group 13 always gets exactly one WC, and m is never parsed.
            WC_M = 1

        ElseIf SF_GID = 14 Then
            ' Group 14 ignores SFNewCode: only PNAP297_Bool picks the divisor.
            If (PNAP297_Bool = 0) Then
                WC_M = -Int(-(CInt(m)) / 100)
            ElseIf (PNAP297_Bool = 1) Then
                WC_M = -Int(-(CInt(m)) / 150)
            End If

        ElseIf SF_GID = 15 Then
            WC_M = -Int(-(CInt(m)) / 150)

        ElseIf SF_GID = 16 Then

            WC_M = -Int(-(CInt(m)) / 100)
        End If

        Return WC_M
    End Function
    ''' <summary>
    ''' Female WC count per use class, from the female count f. Group 7 also reads total capacity.
    ''' The result feeds SanFitFemaleBasin and SanFitFemaleBath.
    ''' </summary>
    Public Function SanFitFemaleWC(ByVal SF_GID As Integer, ByVal SF_CapacitySum As Integer, ByVal f As String) As Integer
        Dim WC_F As Integer

        If SF_GID = 1 Then
            If (SFNewCode = 0) Then

                If CInt(f) <= 100 Then
                    WC_F = 1
                ElseIf CInt(f) <= 250 Then
                    WC_F = 2
                ElseIf CInt(f) <= 500 Then
                    WC_F = 3
                ElseIf CInt(f) <= 900 Then
                    WC_F = 4
                Else
                    WC_F = 4 - Int(-(CInt(f) - 900) / 400)
                End If
            End If
            ' The revised bands join without gaps: 120 females gives 3, 250 gives 5, 420 gives 7.
            ' For example, f = 300 gives 5 + ceil(50 / 85) = 6.
            If (PNAP297_Bool = 1 Or SFNewCode = 1) Then
                If CInt(f) <= 120 Then
                    WC_F = -Int(-(CInt(f)) / 40)
                ElseIf CInt(f) > 120 And CInt(f) <= 250 Then
                    WC_F = 3 - Int(-(CInt(f) - 120) / 65)
                ElseIf CInt(f) > 250 And CInt(f) <= 420 Then
                    WC_F = 5 - Int(-(CInt(f) - 250) / 85)
                Else
                    WC_F = 7 - Int(-(CInt(f) - 420) / 100)

                End If

            End If

        ElseIf SF_GID = 2 Or SF_GID = 13 Then
            ' No female provision for these groups, and f ("-") is never converted.
            WC_F = 0

        ElseIf SF_GID = 3 Or SF_GID = 4 Then

            If (SFNewCode = 0) Then
                If CInt(f) <= 8 Then
                    WC_F = 1
                ElseIf CInt(f) <= 20 Then
                    WC_F = 2
                Else
                    WC_F = 2 - Int(-(CInt(f) - 20) / 15)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(f) <= 8 Then
                    WC_F = 1
                Else
                    ' For example, f = 21 gives 1 + ceil(13 / 12) = 3.
                    WC_F = 1 - Int(-(CInt(f) - 8) / 12)

                End If
            End If

        ElseIf SF_GID = 5 Or SF_GID = 8 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 10 Then
                    WC_F = 1
                ElseIf CInt(f) <= 25 Then
                    WC_F = 2
                ElseIf CInt(f) <= 50 Then
                    WC_F = 3
                Else
                    WC_F = 3 - Int(-(CInt(f) - 50) / 25)
                End If

            ElseIf (SFNewCode = 1) Then

                If CInt(f) <= 10 Then
                    WC_F = 1
                ElseIf CInt(f) <= 25 Then
                    WC_F = 2
                Else
                    ' For example, f = 60 gives 2 + ceil(35 / 25) = 4.
                    WC_F = 2 - Int(-(CInt(f) - 25) / 25)
                End If
            End If


        ElseIf SF_GID = 6 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 200 Then
                    ' Two WCs per started 100 females up to 200 (4 in total), a flat 5 up to 300,
                    ' then one per started 100. For example, f = 350 gives 6.
                    WC_F = 2 * -Int(-(CInt(f)) / 100)
                ElseIf CInt(f) <= 300 Then
                    WC_F = 5
                Else
                    WC_F = 5 - Int(-(CInt(f) - 300) / 100)
                End If
            End If

            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
                If CInt(f) <= 250 Then
                    ' Two per started 50 up to 250 (10 in total), then one per started 40. For
                    ' example, f = 290 gives 10 + 1 = 11.
                    WC_F = 2 * -Int(-(CInt(f)) / 50)
                Else
                    WC_F = 10 - Int(-(CInt(f) - 250) / 40)
                End If
            End If


        ElseIf SF_GID = 7 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 200 Then
                    WC_F = 2 * -Int(-(CInt(f)) / 100)
                ElseIf CInt(f) <= 300 Then
                    WC_F = 5
                Else
                    WC_F = 5 - Int(-(CInt(f) - 300) / 100)
                End If
            ElseIf (SFNewCode = 1) Then
                ' The test is on total capacity, not on f. Any restaurant under 25 occupants gets
                ' no female WC, matching the "-" ratio case.
                If SF_CapacitySum < 25 Then
                    WC_F = 0
                ElseIf CInt(f) <= 60 Then
                    WC_F = 1
                ElseIf CInt(f) <= 120 Then
                    WC_F = 2
                ElseIf CInt(f) <= 180 Then
                    WC_F = 3
                ElseIf CInt(f) <= 200 Then
                    WC_F = 4
                Else
                    WC_F = 4 - Int(-(CInt(f) - 200) / 100)
                End If
            End If

        ElseIf SF_GID = 9 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 10 Then
                    WC_F = 1
                ElseIf CInt(f) <= 25 Then
                    WC_F = 2
                ElseIf CInt(f) <= 50 Then
                    WC_F = 3
                Else
                    WC_F = 3 - Int(-(CInt(f) - 50) / 25)
                End If
            End If
            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
                If CInt(f) <= 50 Then
                    ' f up to 50 gives ceil(f / 25). From 51 to 125 it is a flat 3. At 1800 the
                    ' middle band gives 3 + ceil(1675 / 80) = 24, which the last band continues at
                    ' one per started 90.
                    WC_F = -Int(-(CInt(f)) / 25)
                ElseIf CInt(f) <= 125 Then
                    WC_F = 3
                ElseIf (CInt(f) <= 1800) Then
                    WC_F = 3 - Int(-(CInt(f) - 125) / 80)
                Else
                    WC_F = 24 - Int(-(CInt(f) - 1800) / 90)
                End If
            End If
        ElseIf SF_GID = 10 Then
            WC_F = -Int(-(CInt(f)) / 20)
        ElseIf SF_GID = 11 Then
            WC_F = -Int(-(CInt(f)) / 20)
        ElseIf SF_GID = 12 Then
            WC_F = -Int(-(CInt(f)) / 15)
        ElseIf SF_GID = 14 Then
            ' As for males, group 14 depends only on PNAP297_Bool.
            If (PNAP297_Bool = 0) Then
                WC_F = -Int(-(CInt(f)) / 50)
            ElseIf (PNAP297_Bool = 1) Then
                WC_F = -Int(-(CInt(f)) / 75)
            End If

        ElseIf SF_GID = 15 Then
            WC_F = -Int(-(CInt(f)) / 75)

        ElseIf SF_GID = 16 Then
            WC_F = -Int(-(CInt(f)) / 50)
        End If

        Return WC_F
    End Function


    ''' <summary>
    ''' Male basin count. Several groups copy WC_M, so pass the value SanFitMaleWC returned for the
    ''' same group and flags.
    ''' </summary>
    Public Function SanFitMaleBasin(ByVal SF_GID As Integer, ByVal m As String, ByVal WC_M As Integer) As Integer
        Dim Basin_M As Integer

        If SF_GID = 4 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 8 Then
                    Basin_M = 1
                ElseIf CInt(m) <= 20 Then
                    Basin_M = 2
                Else
                    Basin_M = 2 - Int(-(CInt(m) - 20) / 15)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(m) <= 8 Then
                    Basin_M = 1
                Else
                    ' For example, m = 30 gives 1 + ceil(22 / 12) = 3.
                    Basin_M = 1 - Int(-(CInt(m) - 8) / 12)
                End If
            End If

        ElseIf SF_GID = 6 Then
            Basin_M = -Int(-(CInt(m)) / 100)

        ElseIf SF_GID = 7 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 100 Then
                    Basin_M = -Int(-(CInt(m)) / 50)
                ElseIf CInt(m) <= 150 Then
                    Basin_M = 3
                Else
                    Basin_M = 3 - Int(-(CInt(m) - 150) / 100)
                End If
            ElseIf (SFNewCode = 1) Then
                ' For example, m = 200 gives 3 + ceil(50 / 100) = 4.
                If CInt(m) <= 80 Then
                    Basin_M = 1
                ElseIf CInt(m) <= 120 Then
                    Basin_M = 2
                ElseIf CInt(m) <= 150 Then
                    Basin_M = 3
                Else
                    Basin_M = 3 - Int(-(CInt(m) - 150) / 100)
                End If
            End If

        ElseIf SF_GID = 13 Then
            ' Group 13 always gets one basin.
            Basin_M = 1 'SBB
        ElseIf SF_GID = 14 Then
            If (PNAP297_Bool = 0) Then
                ' With PNAP297_Bool at 0, basins equal the WC count. With 1, one basin per started
                ' 300.
                Basin_M = WC_M
            ElseIf (PNAP297_Bool = 1) Then
                Basin_M = -Int(-(CInt(m)) / 300)
            End If

        ElseIf SF_GID = 15 Then
            Basin_M = -Int(-(CInt(m)) / 300)

        ElseIf SF_GID = 16 Then
            Basin_M = -Int(-(CInt(m)) / 100)

        Else
            ' Reached for groups 1, 2, 3, 5, 8, 9, 10, 11 and 12. Group 2 copies WC_M here under
            ' both rule sets, so its "-" m is never converted.
            If (SFNewCode = 0) Then
                Basin_M = WC_M

            ElseIf (SFNewCode = 1) Then

                If SF_GID = 2 Or SF_GID = 3 Or SF_GID = 9 Then
                    Basin_M = WC_M
                ElseIf SF_GID = 5 Or SF_GID = 8 Then

                    ' For example, m = 130 gives 4 + ceil(30 / 50) = 5.
                    If CInt(m) <= 100 Then
                        Basin_M = -Int(-(CInt(m)) / 25)
                    Else
                        Basin_M = 4 - Int(-(CInt(m) - 100) / 50)
                    End If
                ElseIf SF_GID = 1 Then
                    Basin_M = -Int(-(CInt(m)) / 100)
                Else
                    Basin_M = WC_M
                End If
            End If

            ' Runs after the SFNewCode branch, so for group 1 it replaces that result whenever
            ' PNAP297_Bool is 1.
            If (PNAP297_Bool = 1) Then
                If (SF_GID = 1) Then
                    If CInt(m) <= 200 Then
                        Basin_M = 1
                    ElseIf CInt(m) <= 500 Then
                        Basin_M = 2
                    ElseIf CInt(m) <= 1000 Then
                        Basin_M = 3
                    Else
                        ' For example, m = 1200 gives 3 + ceil(200 / 500) = 4.
                        Basin_M = 3 - Int(-(CInt(m) - 1000) / 500)

                    End If
                End If
            End If
        End If

        Return Basin_M
    End Function
    ''' <summary>
    ''' Female basin count. Groups 3, 4 and 10 to 12 copy WC_F from SanFitFemaleWC. Group 7 also
    ''' reads total capacity.
    ''' </summary>
    Public Function SanFitFemaleBasin(ByVal SF_GID As Integer, ByVal SF_CapacitySum As Integer, ByVal f As String, ByVal WC_F As Integer) As Integer
        Dim Basin_F As Integer

        If SF_GID = 1 Then
            ' For group 1 the PNAP297_Bool setting is tested first, so SFNewCode matters only when
            ' it is 0.
            If (PNAP297_Bool = 0) Then
                If (SFNewCode = 0) Then
                    If CInt(f) <= 200 Then
                        Basin_F = 1
                    ElseIf CInt(f) <= 500 Then
                        Basin_F = 2
                    ElseIf CInt(f) <= 1000 Then
                        Basin_F = 3
                    ElseIf CInt(f) <= 1500 Then
                        Basin_F = 4
                    Else
                        ' For example, f = 1600 gives 4 + ceil(100 / 500) = 5.
                        Basin_F = 4 - Int(-(CInt(f) - 1500) / 500)
                    End If
                ElseIf (SFNewCode = 1) Then
                    ' For example, f = 250 gives 3.
                    Basin_F = -Int(-(CInt(f)) / 100)
                End If

            ElseIf (PNAP297_Bool = 1) Then
                If CInt(f) <= 200 Then
                    Basin_F = 1
                ElseIf CInt(f) <= 500 Then
                    Basin_F = 2
                ElseIf CInt(f) <= 1000 Then
                    Basin_F = 3
                Else
                    ' For example, f = 1200 gives 3 + 1 = 4.
                    Basin_F = 3 - Int(-(CInt(f) - 1000) / 500)
                End If
            End If

        ElseIf SF_GID = 2 Or SF_GID = 13 Then
            ' No female basins where there is no split.
            Basin_F = 0

        ElseIf SF_GID = 3 Or SF_GID = 4 Or SF_GID = 10 Or SF_GID = 11 Or SF_GID = 12 Then
            Basin_F = WC_F

        ElseIf SF_GID = 5 Or SF_GID = 8 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 100 Then
                    Basin_F = -Int(-(CInt(f)) / 25)
                ElseIf CInt(f) <= 150 Then
                    Basin_F = 5
                Else
                    Basin_F = 5 - Int(-(CInt(f) - 150) / 50)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(f) <= 100 Then
                    Basin_F = -Int(-(CInt(f)) / 25)
                Else
                    ' Continues from 4 at f = 100. For example, f = 160 gives 4 + 2 = 6.
                    Basin_F = 4 - Int(-(CInt(f) - 100) / 50)
                End If
            End If


        ElseIf SF_GID = 6 Then
            Basin_F = -Int(-(CInt(f)) / 100)

        ElseIf SF_GID = 7 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 100 Then
                    Basin_F = -Int(-(CInt(f)) / 50)
                ElseIf CInt(f) <= 150 Then
                    Basin_F = 3
                Else
                    Basin_F = 3 - Int(-(CInt(f) - 150) / 100)
                End If
            ElseIf (SFNewCode = 1) Then
                If SF_CapacitySum < 25 Then
                    ' As for the female WC, a restaurant under 25 total occupants gets no female
                    ' basin.
                    Basin_F = 0
                ElseIf CInt(f) <= 120 Then
                    Basin_F = 1
                ElseIf CInt(f) <= 180 Then
                    Basin_F = 2
                ElseIf CInt(f) <= 250 Then
                    Basin_F = 4
                Else
                    ' For example, f = 300 gives 4 + ceil(50 / 100) = 5.
                    Basin_F = 4 - Int(-(CInt(f) - 250) / 100)
                End If
            End If


        ElseIf SF_GID = 9 Then
            If (SFNewCode = 0) Then
                If CInt(f) <= 100 Then
                    Basin_F = -Int(-(CInt(f)) / 25)
                ElseIf CInt(f) <= 150 Then
                    Basin_F = 5
                Else
                    Basin_F = 5 - Int(-(CInt(f) - 150) / 50)
                End If
            End If

            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
                If CInt(f) <= 500 Then
                    ' One per started 125 up to 500, then one per started 250. For example, f =
                    ' 760 gives 4 + 2 = 6.
                    Basin_F = -Int(-(CInt(f)) / 125)
                Else
                    Basin_F = 4 - Int(-(CInt(f) - 500) / 250)
                End If
            End If



        ElseIf SF_GID = 14 Then
            If (PNAP297_Bool = 0) Then
                Basin_F = -Int(-(CInt(f)) / 100)
            ElseIf (PNAP297_Bool = 1) Then
                Basin_F = -Int(-(CInt(f)) / 300)
            End If
        ElseIf SF_GID = 15 Then
            Basin_F = -Int(-(CInt(f)) / 300)
        ElseIf SF_GID = 16 Then
            Basin_F = -Int(-(CInt(f)) / 100)
        End If

        Return Basin_F
    End Function

    ''' <summary>
    ''' Male urinal count. Groups 4, 14, 15 and 16 copy WC_M. Groups 2, 3, 11 and 13 get none.
    ''' Groups 2 and 13 reach zero without converting m.
    ''' </summary>
    Public Function SanFitMaleUrinal(ByVal SF_GID As Integer, ByVal m As String, ByVal WC_M As Integer) As Integer
        Dim Urinal_M As Integer
        If SF_GID = 1 Then
            Urinal_M = -Int(-(CInt(m)) / 100)

        ElseIf SF_GID = 4 Then
            Urinal_M = WC_M

        ElseIf SF_GID = 5 Or SF_GID = 8 Then

            ' Exactly 10 males still gives 0 here. For example, m = 180 gives 2 + ceil(80 / 50) =
            ' 4.
            If CInt(m) <= 10 Then
                Urinal_M = 0
            ElseIf CInt(m) <= 50 Then
                Urinal_M = 1
            ElseIf CInt(m) <= 100 Then
                Urinal_M = 2
            Else
                Urinal_M = 2 - Int(-(CInt(m) - 100) / 50)
            End If

        ElseIf SF_GID = 6 Or SF_GID = 7 Then

            If SF_GID = 6 Then
                Urinal_M = -Int(-(CInt(m)) / 50)

            ElseIf SF_GID = 7 Then

                If (SFNewCode = 0) Then
                    Urinal_M = -Int(-(CInt(m)) / 50)
                ElseIf (SFNewCode = 1) Then

                    If CInt(m) <= 40 Then
                        Urinal_M = 1
                    ElseIf CInt(m) <= 80 Then
                        Urinal_M = 2
                    ElseIf CInt(m) <= 150 Then
                        Urinal_M = 3
                    ElseIf CInt(m) <= 200 Then
                        Urinal_M = 4
                    ElseIf CInt(m) <= 300 Then
                        ' From 200 males up, the bands join into one urinal per started 50. For
                        ' example, 300 gives 6, 400 gives 8 and 650 gives 13. m = 700 gives 13 + 1
                        ' = 14.
                        Urinal_M = 4 - Int(-(CInt(m) - 200) / 50)
                    ElseIf CInt(m) <= 400 Then
                        Urinal_M = 6 - Int(-(CInt(m) - 300) / 50)
                    ElseIf CInt(m) <= 650 Then
                        Urinal_M = 8 - Int(-(CInt(m) - 400) / 50)
                    Else
                        Urinal_M = 13 - Int(-(CInt(m) - 650) / 50)

                    End If
                End If
            End If

        ElseIf SF_GID = 9 Then
            If (SFNewCode = 0) Then
                ' Uses < rather than <=, so exactly 10 males gives 1 urinal here, unlike groups 5
                ' and 8.
                If CInt(m) < 10 Then
                    Urinal_M = 0
                ElseIf CInt(m) <= 50 Then
                    Urinal_M = 1
                ElseIf CInt(m) <= 100 Then
                    Urinal_M = 2
                Else
                    Urinal_M = 2 - Int(-(CInt(m) - 100) / 50)
                End If
            End If

            If (SFNewCode = 1 Or PNAP297_Bool = 1) Then
                ' For example, m = 600 gives ceil(2.4) = 3.
                Urinal_M = -Int(-(CInt(m)) / 250)
            End If

        ElseIf SF_GID = 10 Then
            ' Twice the group 10 WC count. For example, m = 61 gives 3 WCs and 6 urinals.
            Urinal_M = -Int(-(CInt(m)) / 30) * 2

        ElseIf SF_GID = 2 Or SF_GID = 3 Or SF_GID = 11 Or SF_GID = 13 Then
            Urinal_M = 0

        ElseIf SF_GID = 12 Then
            Urinal_M = -Int(-(CInt(m)) / 15)

        ElseIf SF_GID = 14 Then
            Urinal_M = WC_M

        ElseIf SF_GID = 15 Then
            Urinal_M = WC_M

        ElseIf SF_GID = 16 Then
            Urinal_M = WC_M

        End If


        Return Urinal_M
    End Function

    ''' <summary>
    ''' Male baths exist only for domestic groups. Groups 2 and 3 copy WC_M, group 4 computes its
    ''' own steps, and every other group gets 0.
    ''' </summary>
    Public Function SanFitMaleBath(ByVal SF_GID As Integer, ByVal m As String, ByVal WC_M As Integer) As Integer
        Dim Bath_M As Integer
        If SF_GID = 2 Or SF_GID = 3 Then
            Bath_M = WC_M

        ElseIf SF_GID = 4 Then
            If (SFNewCode = 0) Then
                If CInt(m) <= 8 Then
                    Bath_M = 1
                ElseIf CInt(m) <= 20 Then
                    Bath_M = 2
                Else
                    Bath_M = 2 - Int(-(CInt(m) - 20) / 15)
                End If
            ElseIf (SFNewCode = 1) Then
                If CInt(m) <= 8 Then
                    Bath_M = 1
                Else
                    ' For example, m = 30 gives 1 + ceil(22 / 12) = 3.
                    Bath_M = 1 - Int(-(CInt(m) - 8) / 12)
                End If
            End If
        Else
            Bath_M = 0
        End If

        Return Bath_M
    End Function

    ''' <summary>
    ''' Female baths: groups 3 and 4 equal the female WC count, and all others, including group 2,
    ''' are 0.
    ''' </summary>
    Public Function SanFitFemaleBath(ByVal SF_GID As Integer, ByVal WC_F As Integer) As Integer
        Dim Bath_F As Integer
        If SF_GID = 2 Then
            Bath_F = 0
        ElseIf SF_GID = 3 Or SF_GID = 4 Then
            Bath_F = WC_F
        Else
            Bath_F = 0
        End If

        Return Bath_F
    End Function

    ''' <summary>
    ''' Maps a use-class index (1 to 16) to its printable label. Any other index leaves the String
    ''' unassigned, so Nothing is returned.
    ''' </summary>
    Public Function SanFitUse(ByVal SF_GID As Integer) As String
        Dim use As String
        If SF_GID = 1 Then
            use = "CINEMA"
        ElseIf SF_GID = 2 Then
            use = "DOMESTIC (UNISEX TOILET)"
        ElseIf SF_GID = 3 Then
            use = "DOMESTIC (NO URINAL)"
        ElseIf SF_GID = 4 Then
            use = "DOMESTIC (WITH URINAL)"
        ElseIf SF_GID = 5 Then
            use = "OFFICE"
        ElseIf SF_GID = 6 Then
            use = "PLACE OF PUBLIC"
        ElseIf SF_GID = 7 Then
            use = "RESTAURANT"
        ElseIf SF_GID = 8 Then
            use = "WORKPLACE"
        ElseIf SF_GID = 9 Then
            use = "SHOP/DEPARMENT STORE"
        ElseIf SF_GID = 10 Then
            use = "SCHOOL (WITH URINAL)"
        ElseIf SF_GID = 11 Then
            use = "SCHOOL (NO URINAL)"
        ElseIf SF_GID = 12 Then
            use = "BOARDING SCHOOL"
        ElseIf SF_GID = 13 Then
            use = "-"
        ElseIf SF_GID = 14 Then
            use = "RELIGIOUS INSTITUTIONS"
        ElseIf SF_GID = 15 Then
            use = "FUNERAL PARLOURS"
        ElseIf SF_GID = 16 Then
            use = "SPORTS STADIA"
        End If
        Return use

    End Function

    ''' <summary>
    ''' Maps a full class name to the index the calculation methods take. Matching is an exact
    ''' string comparison. "SanFit-6A-Sports Stadia" maps to 16, not 6.
    ''' </summary>
    Public Function SanFitIndex(ByVal sfclass As String) As Integer
        Dim SFClassIndex As Integer
        If sfclass = "SanFit-1-Cinema" Then
            SFClassIndex = 1
        ElseIf sfclass = "SanFit-2-Domestic MixSex" Then
            SFClassIndex = 2
        ElseIf sfclass = "SanFit-3-Domestic Seperate Sex" Then
            SFClassIndex = 3
        ElseIf sfclass = "SanFit-4-Domestic Seperate Sex w/ Urinal" Then
            SFClassIndex = 4
        ElseIf sfclass = "SanFit-5-Office" Then
            SFClassIndex = 5
        ElseIf sfclass = "SanFit-6-Public" Then
            SFClassIndex = 6
        ElseIf sfclass = "SanFit-7-Restaurant" Then
            SFClassIndex = 7
        ElseIf sfclass = "SanFit-8-Workplace" Then
            SFClassIndex = 8
        ElseIf sfclass = "SanFit-9-Shop" Then
            SFClassIndex = 9
        ElseIf sfclass = "SanFit-10-School w/ Urinal" Then
            SFClassIndex = 10
        ElseIf sfclass = "SanFit-11-School w/o Urinal" Then
            SFClassIndex = 11
        ElseIf sfclass = "SanFit-12-Boarding School" Then
            SFClassIndex = 12
        ElseIf sfclass = "SanFit-13-Single Toilet Provision" Then
            SFClassIndex = 13
        ElseIf sfclass = "SanFit-14-Religious Institutions" Then
            SFClassIndex = 14
        ElseIf sfclass = "SanFit-15-Funeral Parlours" Then
            SFClassIndex = 15
        ElseIf sfclass = "SanFit-6A-Sports Stadia" Then
            SFClassIndex = 16
        Else
            ' Index 0 matches no branch in the calculation methods, so their Integer results stay
            ' 0.
            SFClassIndex = 0
        End If

        Return SFClassIndex
    End Function
    ''' <summary>
    ''' Overload of SanFitUse keyed on the class name instead of the index. It gives the same labels
    ''' as the index overload, and an unmatched name returns Nothing.
    ''' </summary>
    Public Function SanFitUse(ByVal sfclass As String) As String
        Dim use As String
        If sfclass = "SanFit-1-Cinema" Then
            use = "CINEMA"
        ElseIf sfclass = "SanFit-2-Domestic MixSex" Then
            use = "DOMESTIC (UNISEX TOILET)"
        ElseIf sfclass = "SanFit-3-Domestic Seperate Sex" Then
            use = "DOMESTIC (NO URINAL)"
        ElseIf sfclass = "SanFit-4-Domestic Seperate Sex w/ Urinal" Then
            use = "DOMESTIC (WITH URINAL)"
        ElseIf sfclass = "SanFit-5-Office" Then
            use = "OFFICE"
        ElseIf sfclass = "SanFit-6-Public" Then
            use = "PLACE OF PUBLIC"
        ElseIf sfclass = "SanFit-7-Restaurant" Then
            use = "RESTAURANT"
        ElseIf sfclass = "SanFit-8-Workplace" Then
            use = "WORKPLACE"
        ElseIf sfclass = "SanFit-9-Shop" Then
            use = "SHOP/DEPARMENT STORE"
        ElseIf sfclass = "SanFit-10-School w/ Urinal" Then
            use = "SCHOOL (WITH URINAL)"
        ElseIf sfclass = "SanFit-11-School w/o Urinal" Then
            use = "SCHOOL (NO URINAL)"
        ElseIf sfclass = "SanFit-12-Boarding School" Then
            use = "BOARDING SCHOOL"
        ElseIf sfclass = "SanFit-13-Single Toilet Provision" Then
            use = "-"
        ElseIf sfclass = "SanFit-14-Religious Institutions" Then
            use = "RELIGIOUS INSTITUTIONS"
        ElseIf sfclass = "SanFit-15-Funeral Parlours" Then
            use = "FUNERAL PARLOURS"
        ElseIf sfclass = "SanFit-6A-Sports Stadia" Then
            use = "SPORTS STADIA"
        End If

        Return use
    End Function

End Class
