' Checks delinquency fee arithmetic and unit-list lookups and sorting on in-memory objects, with
' no database. Fee builds a PostableDelinquencyFee with every argument but amount, fee type, stage
' and the optional flag held fixed. Item wraps fees in a DelinquencyUnit of process 7. The tests
' that total fees first call RunProcessMaxStageProcess, and only then call TotalFeeAmount.
Imports Delinquency
Imports Xunit

Public Class FeeTests
    Private Shared Function Fee(amount As Decimal, feeType As Integer, stage As Integer, isOptional As Boolean) As PostableDelinquencyFee
        Return New PostableDelinquencyFee(1, amount, "Late fee", feeType, "Late", Date.Today, 10, 7, stage, isOptional, 0)
    End Function

    ''' <summary>
    ''' isPercentage arrives as an integer and is turned into the Boolean flag when it is passed to
    ''' SetFeeDefinition.
    ''' </summary>
    <Theory>
    <InlineData(5, 0, 25, 1200, 25)>   ' lower-of: 5% of 1200 = 60, capped at the defined 25
    <InlineData(5, 0, 25, 200, 10)>    ' lower-of: 5% of 200 = 10, under the cap
    <InlineData(0, 1, 4, 1000, 40)>    ' percentage: the defined amount is the rate
    <InlineData(0, 0, 15, 1000, 15)>   ' flat
    Public Sub ComputeAmountForBase_FollowsTheFeeDefinition(lowerOfRate As Decimal, isPercentage As Integer, defined As Decimal, base As Decimal, expected As Decimal)
        ' The fee's own amount is 0, so any result comes from the definition set on the next line.
        Dim f = Fee(0, 1, 1, False)
        f.SetFeeDefinition(3, defined, isPercentage = 1, lowerOfRate, base)
        Assert.Equal(expected, f.ComputeAmountForBase(base))
    End Sub

    <Fact>
    Public Sub FeeAmount_IsRoundedToCents()
        ' 10.125 gives 10.12, not 10.13, so a half cent goes to the even digit.
        Assert.Equal(10.12D, Fee(10.125D, 1, 1, False).FeeAmount)
    End Sub

    ''' <summary>
    ''' Every unit built here belongs to process 7, so its fees share one process's stage levels.
    ''' </summary>
    Private Shared Function Item(stage As Integer, ParamArray fees() As PostableDelinquencyFee) As DelinquencyUnit
        Dim du As New DelinquencyUnit With {.ProcessID = 7, .StageDisplayOrder = stage}
        For Each f In fees
            du.AddDelinquencyFee(f)
        Next
        Return du
    End Function

    <Fact>
    Public Sub TotalFeeAmount_ChargesADefinitionOnceOnThePooledBase_AndSkipsOptionalFeesUpToTheCurrentStage()
        ' a and b both use definition 3, so their own amounts of 2 and 3 are replaced by one
        ' charge on the pooled base.
        Dim a = Fee(2, 1, 2, False) : a.SetFeeDefinition(3, 5, True, 0, 40)
        Dim b = Fee(3, 1, 5, False) : b.SetFeeDefinition(3, 5, True, 0, 60)
        ' This optional fee sits at stage 3, which is not past the current stage of 3, so it is
        ' dropped. The stage-4 fee is kept and adds its 4 to the 5.
        Dim skipped = Fee(9, 2, 3, True)
        Dim kept = Fee(4, 2, 4, True)
        Dim items As New DelinquencyUnitItems(1)
        items.NewDelinquencyItems.Add(Item(2, a))
        items.NewDelinquencyItems.Add(Item(5, b, skipped, kept))
        items.MostAdvancedDelStageProcessDisplayOrder = 3
        items.RunProcessMaxStageProcess()

        ' 5% of (40 + 60) once, plus the optional fee past stage 3.
        Assert.Equal(9D, items.TotalFeeAmount())
    End Sub

    ''' <summary>
    ''' A non-repeating item at the current stage 4 loses the fee, a repeating one at stage 4 keeps
    ''' it, and a repeating one at stage 3, below the current stage, loses it.
    ''' </summary>
    <Theory>
    <InlineData(False, 4, False)>
    <InlineData(True, 4, True)>
    <InlineData(True, 3, False)>
    Public Sub TotalFeeAmount_KeepsAnOptionalFeeAtTheCurrentStageOnlyOnARepeatingItem(repeating As Boolean, stage As Integer, kept As Boolean)
        Dim f = Fee(5, 2, stage, True)
        Dim ed As New ExistingDelinquencyUnitItem(False) With {.IsRepeating = repeating, .ProcessID = 7, .StageDisplayOrder = stage, .PostableDelinquencyFees = New ArrayList From {f}}
        Dim items As New DelinquencyUnitItems(1) With {.MostAdvancedDelStageProcessDisplayOrder = 4}
        items.ExistingDelinquencyItems.Add(ed)
        items.RunProcessMaxStageProcess()
        items.TotalFeeAmount()
        Assert.Equal(kept, ed.PostableDelinquencyFees.Contains(f))
    End Sub

    <Fact>
    Public Sub TotalFeeAmount_CombinedPostsTheLargestFeeOfEachType()
        ' Type 1's largest fee is 25 (10 is dropped) and type 2's is 4, giving 29.
        Dim items As New DelinquencyUnitItems(1) With {.CombineFees = True}
        items.NewDelinquencyItems.Add(Item(1, Fee(10, 1, 1, False), Fee(4, 2, 1, False)))
        items.NewDelinquencyItems.Add(Item(2, Fee(25, 1, 2, False)))
        items.RunProcessMaxStageProcess()
        Assert.Equal(29D, items.TotalFeeAmount())
    End Sub

    <Fact>
    Public Sub SendLetter_IsSetByTheTemplatesOfTheCheckedItemsWithALetter()
        Dim items As New DelinquencyUnitItems(1)
        ' Only this unit sets SendLetterProperty, so only template 12 is collected and 13 is not.
        items.NewDelinquencyItems.Add(New DelinquencyUnit With {.ProcessID = 7, .StageDisplayOrder = 2, .SendLetterProperty = True, .TemplateID = 12})
        items.NewDelinquencyItems.Add(New DelinquencyUnit With {.ProcessID = 7, .StageDisplayOrder = 3, .TemplateID = 13})
        Assert.True(items.SendLetter)
        Assert.Equal({12}, items.TemplateIDS.Cast(Of Integer)().ToArray())
    End Sub

    <Fact>
    Public Sub RunProcessMaxStageProcess_FloorsEachProcessAtTheCurrentStage()
        ' This sets MostAdvancedDelStageDisplayOrder, a different property from the
        ' MostAdvancedDelStageProcessDisplayOrder used above.
        Dim items As New DelinquencyUnitItems(1) With {.MostAdvancedDelStageDisplayOrder = 6}
        items.NewDelinquencyItems.Add(Item(2))
        items.NewDelinquencyItems.Add(Item(5))
        items.RunProcessMaxStageProcess()
        ' Process 7's units reach only stage 5, yet its maximum is raised to the current stage of
        ' 6, while PrimaryProcStage keeps 5.
        Assert.Equal(6, CType(items.ProcessAndStages(items.ProcessIDs.IndexOf(7)), ProcessAndMaxStageDisplayOrder).MaxDisplayOrder)
        Assert.Equal(5, items.PrimaryProcStage.MaxDisplayOrder)
    End Sub
End Class

Public Class UnitListTests
    Private Shared Function Unit(id As Integer, address As String, unitNumber As String) As DelinquencyUnitItems
        Return New DelinquencyUnitItems(1) With {.UnitAccountID = id, .Address = address, .UnitNumber = unitNumber, .UnitAccountNumber = "A" & id}
    End Function

    <Fact>
    Public Sub Units_AreFoundByUnitAccountID_AndRemovedTogetherWithIt()
        ' Contains and IndexOf here take a UnitAccountID integer, not a unit object.
        Dim list As New ClientDelinquencyUnits
        Dim u5 = Unit(5, "", "")
        list.Add(Unit(4, "", ""))
        list.Add(u5)
        Assert.True(list.Contains(5))
        Assert.Same(u5, list(list.IndexOf(5)))
        list.Remove(u5)
        Assert.False(list.Contains(5))
        Assert.Equal(1, list.Count)
    End Sub

    <Theory>
    <InlineData(True, "4,3,1,2")>
    <InlineData(False, "2,1,3,4")>
    Public Sub AddressSort_OrdersByStreetThenDirectionThenNumber(ascending As Boolean, expected As String)
        Dim list As New ClientDelinquencyUnits
        list.Add(Unit(1, "5 S Oak St", ""))
        list.Add(Unit(2, "9 S Oak St", ""))
        list.Add(Unit(3, "12 N Oak St", ""))
        list.Add(Unit(4, "30 Elm St", ""))
        ' ArrayList.Adapter lets the list be sorted in place with the UnitSorter comparer.
        ArrayList.Adapter(list).Sort(New ClientDelinquencyUnits.UnitSorter(AlmeVo.Enums.DelinquencyListSortTypes.address, ascending))
        Assert.Equal(expected, String.Join(",", list.Cast(Of DelinquencyUnitItems).Select(Function(u) u.UnitAccountID)))
        ' IndexOf on the unit object and IndexOf on its ID must agree after the sort.
        Assert.Equal(list.IndexOf(CObj(list(0))), list.IndexOf(CType(list(0), DelinquencyUnitItems).UnitAccountID))
    End Sub

    ''' <summary>
    ''' 9 comes before 10 by number, not text. A bare 12 comes before 12B. 12B comes after 12A by
    ''' suffix. A5, with no leading number, comes before 3.
    ''' </summary>
    <Theory>
    <InlineData("9", "10", -1)>
    <InlineData("12", "12B", -1)>
    <InlineData("12B", "12A", 1)>
    <InlineData("A5", "3", -1)>
    Public Sub UnitNumberSort_ComparesTheNumberThenTheSuffix(x As String, y As String, expected As Integer)
        Dim s As New ClientDelinquencyUnits.UnitSorter(AlmeVo.Enums.DelinquencyListSortTypes.unitnumber, True)
        ' Only the sign of Compare is checked, since its size is not fixed.
        Assert.Equal(expected, Math.Sign(s.Compare(Unit(1, "", x), Unit(2, "", y))))
    End Sub
End Class
