''' <summary>
''' Checks SanFitCalculator's string head-counts for each sex and the fitment counts worked out from
''' them. Each test builds its own calculator and may set SFNewCode or PNAP297_Bool first. The male
''' string is passed into the female and fitment calls, so male must be computed first. One test
''' changes a flag partway through to show the same inputs giving a different result.
''' </summary>
Public Class SanFitCalculatorTests

    ' The chain as SFZoneRequirement runs it: males, females, then WCs and basins from them.
    <Fact>
    Public Sub OfficeOfHundredGetsFitmentsFromItsSplit()
        Dim n As New SanFitCalculator()
        Dim m As String = n.SanFitMale(8, 100)
        Dim f As String = n.SanFitFemale(8, 100, m)
        Assert.Equal("50", m)
        Assert.Equal("50", f)
        Assert.Equal(2, n.SanFitMaleWC(8, 100, m))
        Assert.Equal(3, n.SanFitFemaleWC(8, 100, f))
        ' The third argument, 2, is the male WC count asserted on the line above.
        Assert.Equal(1, n.SanFitMaleUrinal(8, m, 2))
    End Sub

    <Theory>
    <InlineData(0, 5, 100, "67", "33")>
    <InlineData(1, 1, 7, "3", "4")>
    <InlineData(1, 2, 30, "-", "-")>
    Public Sub SplitFollowsTheRuleSetAndGroup(newCode As Integer, gid As Integer, capacity As Integer, male As String, female As String)
        Dim n As New SanFitCalculator With {.SFNewCode = newCode}
        Dim m As String = n.SanFitMale(gid, capacity)
        Assert.Equal(male, m)
        Assert.Equal(female, n.SanFitFemale(gid, capacity, m))
    End Sub

    <Fact>
    Public Sub PNAP297FlagOverridesTheOldRules()
        Dim n As New SanFitCalculator With {.SFNewCode = 0, .PNAP297_Bool = 1}
        Assert.Equal("1:1.5", n.SanFitMFRatio(1))
        Assert.Equal("200", n.SanFitMale(1, 500))
        Assert.Equal(4, n.SanFitMaleBasin(1, "1200", 4))
        Assert.Equal(1, n.SanFitMaleWC(14, 150, "150"))
        n.PNAP297_Bool = 0
        ' This is the same call as before with the flag cleared, and the result goes from 1 to 2,
        ' so the flag is read on each call.
        Assert.Equal(2, n.SanFitMaleWC(14, 150, "150"))
    End Sub

    <Fact>
    Public Sub WCBandsAddOnePerStartedStep()
        Dim n As New SanFitCalculator()
        Assert.Equal(4, n.SanFitMaleWC(1, 3000, "1200"))
        Assert.Equal(3, n.SanFitMaleWC(2, 21, "-"))
        n.SFNewCode = 0
        Assert.Equal(5, n.SanFitMaleWC(1, 3600, "1800"))
    End Sub

    <Fact>
    Public Sub RestaurantUnderTwentyFiveHasNoFemaleProvision()
        Dim n As New SanFitCalculator()
        Assert.Equal(0, n.SanFitFemaleWC(7, 24, "15"))
        Assert.Equal(0, n.SanFitFemaleBasin(7, 24, "15", 0))
        Assert.Equal(1, n.SanFitFemaleWC(7, 25, "15"))
        ' At 24 the ratio is "-", and at 25 it becomes a ratio, in step with the female WC count
        ' appearing at 25.
        Assert.Equal("-", n.SanFitMFRatio(7, 24))
        Assert.Equal("1:1.5", n.SanFitMFRatio(7, 25))
    End Sub

    <Fact>
    Public Sub ClassNamesMapExactly()
        Dim n As New SanFitCalculator()
        Assert.Equal(16, n.SanFitIndex("SanFit-6A-Sports Stadia"))
        Assert.Equal(0, n.SanFitIndex("sanfit-5-office"))
        ' A name that has no match gives index 0 and Nothing from SanFitUse.
        Assert.Null(n.SanFitUse("sanfit-5-office"))
    End Sub

End Class
