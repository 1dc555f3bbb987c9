Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects

Public Class CardTests

    <Fact>
    Public Sub AddCardholderCard_puts_the_card_on_the_account()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()

        ' Adds the account and then the card through the service. HostCard then reads the card
        ' back from the host by its number.
        AddAccountWithCard(Guid.NewGuid(), householdID, cardNumber)

        Dim card = HostCard(cardNumber)
        ' At the host the card's WICMISAccountID is the household ID, and the cardholder keeps
        ' NewCardHolder's name and ZIP.
        Assert.Equal(householdID, card.WICMISAccountID)
        Assert.Equal("Bea", card.CardholderObject.Name.First)
        Assert.Equal("78701", card.CardholderObject.MailingAddress.ZipCode.ZipCodePrimary)
    End Sub

    <Fact>
    Public Sub UpdateCardholderCard_replaces_the_card_and_the_history_shows_it()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        Dim replacement As String = NewId()
        Dim card As CardHolder = AddAccountWithCard(incfID, householdID, cardNumber)
        ' The status passed with the replace action is the status the old card ends up with at the
        ' host.
        card.StatusCode = "L"

        ' Action R with a replacement number leaves the old card at L and creates the replacement
        ' card with status A.
        Assert.Equal("0000", Service().UpdateCardholderCard(Session, 1, "1", incfID, "R", card, replacement, Date.Today, Header("1400")))

        Assert.Equal("L", HostCard(cardNumber).CardholderObject.StatusCode)
        Assert.Equal("A", HostCard(replacement).CardholderObject.StatusCode)
        ' A range from yesterday to tomorrow takes in every entry this test wrote, and the newest
        ' entry names the replacement card.
        Dim history = Service().GetCardHistory(Session, 1, incfID, cardNumber, Date.Today.AddDays(-1), Date.Now.AddDays(1), Nothing, householdID, Header("1500"))
        Assert.Equal(replacement, history.Result.Last().ReplacementCardNumber)
    End Sub

    <Fact>
    Public Sub AddUpdatePIN_sets_the_PIN_block_of_the_card()
        Dim incfID As Guid = Guid.NewGuid()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, NewId(), cardNumber)
        ' A card added without a PIN shows PIN status N at the host. After the PIN block is set,
        ' it shows Y.
        Assert.Equal("N", HostCard(cardNumber).PINStatusCode)

        Assert.Equal("0000", Service().AddUpdatePIN(Session, 1, "1", incfID, "S", cardNumber, "0A1B2C3D4E5F6071", Header("1700")))

        Assert.Equal("Y", HostCard(cardNumber).PINStatusCode)
    End Sub

    <Fact>
    Public Sub GetCardHistory_returns_the_cards_entries_with_the_cardholders_name()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, householdID, cardNumber)
        Service().AddUpdatePIN(Session, 1, "1", incfID, "S", cardNumber, "0A1B2C3D4E5F6071", Header("1700"))

        ' With P as the filter, the history holds the card's ADD entry and then the S PIN entry,
        ' in that order.
        Dim history = Service().GetCardHistory(Session, 1, incfID, cardNumber, Date.Today.AddDays(-1), Date.Now.AddDays(1), "P", householdID, Header("1500"))

        Assert.Equal("0000", history.ReturnCode)
        Assert.Equal({"ADD", "S"}, history.Result.Select(Function(h) h.ActionCode))
        Assert.Equal("S", history.Result(1).PINActivityCode)
        ' Every history entry carries the cardholder's first name from NewCardHolder.
        Assert.All(history.Result, Sub(h) Assert.Equal("Bea", h.CardholderPerson.FirstName))
    End Sub

    <Fact>
    Public Sub GetCardholdersCards_hands_on_each_cardholder_with_address_and_person()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, householdID, cardNumber)

        ' Searches by ZIP, first name and household ID. Because the household ID is fresh, exactly
        ' one cardholder should match.
        Dim found = Service().GetCardholdersCards(Session, 1, incfID, New CardHolderMailingAddress With {.ZIPCode = "78701"}, Nothing, Nothing,
            Nothing, Nothing, Nothing, New CardHolderPerson With {.FirstName = "Bea"}, Nothing, Nothing, householdID, Header("1600"))

        Assert.Equal("0000", found.ReturnCode)
        Dim result = Assert.Single(found.Result.CardholderSearchResults)
        Assert.Equal(householdID, result.HouseholdID)
        Assert.Equal(cardNumber, result.Cardholder.CardNumber)
        ' The result carries the cardholder's full mailing address, such as the city, and not only
        ' the searched fields.
        Assert.Equal("Austin", result.Cardholder.CardholderMailingAddress.City)
        Assert.Equal("Bea", result.Cardholder.CardholderPerson.FirstName)
    End Sub

End Class
