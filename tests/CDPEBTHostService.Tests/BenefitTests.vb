Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects

Public Class BenefitTests

    ''' <summary>
    ''' Builds one food line with a category, a subcategory and the quantity for that month.
    ''' </summary>
    Private Shared Function Food(ByVal category As String, ByVal subcategory As String, ByVal quantity As Decimal) As Foodbenefit
        Return New Foodbenefit With {.CategoryCode = category, .SubcategoryCode = subcategory, .BenefitQuantity = quantity}
    End Function

    ''' <summary>
    ''' Builds one issuance month that ends the day before the same day of the next month. For a
    ''' begin of 1/1/2027 that is 2/1/2027 less one day, so 1/31/2027.
    ''' </summary>
    Private Shared Function Monthly(ByVal issuanceID As String, ByVal begin As Date, ParamArray foods() As Foodbenefit) As MonthlyFoodBenefit
        Return New MonthlyFoodBenefit With {.BenefitIsuuanceID = issuanceID, .BenefitBeginDate = begin, .BenefitEndDate = begin.AddMonths(1).AddDays(-1), .Foodbenefits = foods.ToList()}
    End Function

    ''' <summary>
    ''' Builds an add with action A and reason 01 for one household and card, holding the given
    ''' months. LaptopTests and ResendTests reuse it.
    ''' </summary>
    Public Shared Function NewBenefit(ByVal householdID As String, ByVal cardNumber As String, ParamArray months() As MonthlyFoodBenefit) As HouseholdBenefit
        Return New HouseholdBenefit With {.ActionCode = "A", .ReasonCode = "01", .HouseholdID = householdID, .CardNumber = cardNumber, .MonthlyFoodBenefits = months.ToList()}
    End Function

    <Fact>
    Public Sub AdjustBenefits_adds_the_months_and_retries_a_seen_transaction_with_a_new_id()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, householdID, cardNumber)
        Dim benefit As HouseholdBenefit = NewBenefit(householdID, cardNumber,
            Monthly("I1", #1/1/2027#, Food("01", "001", 2), Food("02", "000", 1)), Monthly("I2", #2/1/2027#, Food("01", "001", 3)))
        ' One header object serves both calls, so the second AdjustBenefits carries the same
        ' UniqueTransactionID as the first.
        Dim sameTransaction As MessageHeader = Header("2000")

        Assert.Equal("0000", Service().AdjustBenefits(Session, 1, "1", incfID, benefit, sameTransaction))
        ' Two issuance months with different begin dates give two balances at the host.
        Assert.Equal(2, Host().GetBenefitBalance(Nothing, householdID, Nothing, Nothing, Nothing, HostHeader()).BenefitBalances.Length)

        ' Sending the already-seen transaction again still answers 0000.
        Assert.Equal("0000", Service().AdjustBenefits(Session, 1, "1", incfID, benefit, sameTransaction))
        ' The filter drops the 1000 and 1300 rows that AddAccountWithCard logs under the same
        ' income family. Each of the two sends leaves one S row.
        Assert.Equal({"2000:S", "2000:S"}, Dispositions(incfID).Where(Function(d) d.StartsWith("2000")))
    End Sub

    <Fact>
    Public Sub GetBenefitBalance_sums_the_balances_per_begin_date_and_food()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, householdID, cardNumber)
        ' I1 and I2 share the begin date 1/1/2027 and I3 begins 2/1/2027, so the balances should
        ' fold into two begin dates.
        Service().AdjustBenefits(Session, 1, "1", incfID, NewBenefit(householdID, cardNumber,
            Monthly("I1", #1/1/2027#, Food("01", "001", 2), Food("02", "000", 1)),
            Monthly("I2", #1/1/2027#, Food("01", "001", 3)),
            Monthly("I3", #2/1/2027#, Food("01", "001", 4))), Header("2000"))

        ' The lookup names only the card number, yet the result carries the household the card
        ' belongs to.
        Dim balance = Service().GetBenefitBalance(Session, 1, incfID, Nothing, Nothing, cardNumber, Nothing, Nothing, Header("1800"))

        Assert.Equal("0000", balance.ReturnCode)
        Assert.Equal(householdID, balance.Result.HouseholdID)
        Dim january = balance.Result.BenefitBalances.Single(Function(b) b.BenefitBeginDate = #1/1/2027#)
        ' January holds I1 and I2, so it lists two benefit IDs with no repeats: the distinct count
        ' equals the full count.
        Assert.Equal(2, january.AllUniqueBenefitIDs.Distinct().Count())
        Assert.Equal(2, january.AllUniqueBenefitIDs.Count)
        ' Category 01 sums across both January issuances, 2 from I1 plus 3 from I2, giving 5.
        ' Category 02 has only I1's 1.
        Assert.Equal(5D, january.FoodBenefitBalances.Single(Function(f) f.CategoryCode = "01").BenefitQuantityAvailable)
        Assert.Equal(1D, january.FoodBenefitBalances.Single(Function(f) f.CategoryCode = "02").BenefitQuantityAvailable)
        Assert.Equal(4D, balance.Result.BenefitBalances.Single(Function(b) b.BenefitBeginDate = #2/1/2027#).FoodBenefitBalances.Single().BenefitQuantityAvailable)
        ' The response to the 1800 message is logged as XML under the income family, and that XML
        ' contains the household ID.
        Dim logged = Rows("SELECT r.ebt_message_response_contents_xml FROM ebt_message_log l JOIN ebt_message_log_response r ON r.ebtml_id = l.id WHERE l.incf_id = @p0 AND l.ebt_message_type_cd = '1800'", incfID)
        Assert.Contains(householdID, CStr(Assert.Single(logged)(0)))
    End Sub

End Class
