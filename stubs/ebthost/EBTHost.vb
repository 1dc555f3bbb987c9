' STAND-IN for the state's EBT host (see Program.vb): the contract it serves and the work it does.
Imports System.ServiceModel
Imports TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014

''' <summary>
''' The operations of the EBT host's UniversalInterface that the service calls, with the same
''' contract namespace, operation names, parameter names and actions.
''' </summary>
<ServiceContract(Name:="UniversalInterface", [Namespace]:="http://www.ebthost.example/UniversalInterface/Version/2014")>
Public Interface IUniversalInterface
    <OperationContract(Action:=EBTHost.Actions & "AddEba", ReplyAction:=EBTHost.Actions & "AddEbaResponse")>
    Function AddEba(ByVal HeadOfHousehold As HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As AddEBAResult
    <OperationContract(Action:=EBTHost.Actions & "UpdateEBA", ReplyAction:=EBTHost.Actions & "UpdateEBAResponse")>
    Function UpdateEBA(ByVal ActionCode As String, ByVal EffectiveDate As Nullable(Of Date), ByVal HeadOfHousehold As HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As UpdateEBAResult
    <OperationContract(Action:=EBTHost.Actions & "GetEbaDetails", ReplyAction:=EBTHost.Actions & "GetEbaDetailsResponse")>
    Function GetEbaDetails(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetEbaDetailsResult
    <OperationContract(Action:=EBTHost.Actions & "AddCardholderCard", ReplyAction:=EBTHost.Actions & "AddCardholderCardResponse")>
    Function AddCardholderCard(ByVal Cardholder As CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As AddCardholderCardResult
    <OperationContract(Action:=EBTHost.Actions & "UpdateCardholderCard", ReplyAction:=EBTHost.Actions & "UpdateCardholderCardResponse")>
    Function UpdateCardholderCard(ByVal ActionCode As String, ByVal Cardholder As CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As UpdateCardholderCardResult
    <OperationContract(Action:=EBTHost.Actions & "AddUpdatePIN", ReplyAction:=EBTHost.Actions & "AddUpdatePINResponse")>
    Function AddUpdatePIN(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As MessageHeaderObject) As AddUpdatePinResult
    <OperationContract(Action:=EBTHost.Actions & "AddUpdateBenefits", ReplyAction:=EBTHost.Actions & "AddUpdateBenefitsResponse")>
    Function AddUpdateBenefits(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As MonthlyFoodBenefitObject, ByVal MessageHeader As MessageHeaderObject) As AddUpdateBenefitsResult
    <OperationContract(Action:=EBTHost.Actions & "GetBenefitBalance", ReplyAction:=EBTHost.Actions & "GetBenefitBalanceResponse")>
    Function GetBenefitBalance(ByVal UniqueBenefitID As Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As Nullable(Of Date), ByVal SearchEndDate As Nullable(Of Date), ByVal MessageHeader As MessageHeaderObject) As BenefitBalanceResult
    <OperationContract(Action:=EBTHost.Actions & "GetCardHistory", ReplyAction:=EBTHost.Actions & "GetCardHistoryResponse")>
    Function GetCardHistory(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetCardHistoryResult
    <OperationContract(Action:=EBTHost.Actions & "GetCardholdersCards", ReplyAction:=EBTHost.Actions & "GetCardholdersCardsResponse")>
    Function GetCardholdersCards(ByVal MailingAddress As CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As Nullable(Of Date), ByVal SearchStartDate As Nullable(Of Date), ByVal SearchEndDate As Nullable(Of Date), ByVal Name As CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetCardholdersCardsResult
End Interface

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Single)>
Public Class EBTHost
    Implements IUniversalInterface

    Public Const Actions As String = "http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/"

    Private Class Account
        Public HeadOfHousehold As HeadOfHouseholdObject
        Public StatusCode As String
        Public TypeCode As String
    End Class

    Private Class Card
        Public Holder As CardholderObject
        Public AccountID As String
        Public EffectiveDate As Date
        Public PINBlock As String
    End Class

    Private Class Benefit
        Public AccountID As String
        Public UniqueBenefitID As Long
        Public IssuanceID As String
        Public BeginDate As Date
        Public EndDate As Date
        Public Foods As New List(Of FoodBenefitBalanceObject)
    End Class

    Private ReadOnly password As String
    Private ReadOnly seenTransactions As New HashSet(Of String)
    Private ReadOnly accounts As New Dictionary(Of String, Account)
    Private ReadOnly cards As New Dictionary(Of String, Card)
    Private ReadOnly benefits As New List(Of Benefit)
    Private ReadOnly history As New List(Of GetCardHistorySearchResult)
    Private lastUniqueBenefitID As Long

    Public Sub New(ByVal password As String)
        Me.password = password
    End Sub

    ''' <summary>
    ''' The answer's header: the request's, with the return code. Checks the password and the
    ''' transaction id first; "0000" means the operation may go on.
    ''' </summary>
    Private Function Answer(ByVal request As MessageHeaderObject, ByRef code As String) As MessageHeaderObject
        If request Is Nothing OrElse request.Password <> password Then
            code = "0101"
        ElseIf Not seenTransactions.Add(request.UniqueTransactionID) Then
            code = "0121"
        Else
            code = "0000"
        End If
        Dim header As New MessageHeaderObject With {.FunctionReturnCode = code}
        If request IsNot Nothing Then
            header.ClinicID = request.ClinicID
            header.ICDVersion = request.ICDVersion
            header.InitiatingUserID = request.InitiatingUserID
            header.LocalAgencyID = request.LocalAgencyID
            header.MessageType = request.MessageType
            header.TransmissionDateTime = request.TransmissionDateTime
            header.UniqueTransactionID = request.UniqueTransactionID
            header.Username = request.Username
            header.WICEBTSystemID = request.WICEBTSystemID
            header.WICMISSystemID = request.WICMISSystemID
            header.WICStateAgencyID = request.WICStateAgencyID
            header.WorkstationID = request.WorkstationID
        End If
        Return header
    End Function

    Private Sub AddHistory(ByVal card As Card, ByVal actionCode As String, ByVal effectiveDate As Date, ByVal request As MessageHeaderObject,
                           Optional ByVal pinActivityCode As String = Nothing, Optional ByVal replacementCardNumber As String = Nothing)
        history.Add(New GetCardHistorySearchResult With {
            .ActionCode = actionCode, .CardNumber = card.Holder.CardNumber, .DateTimeLocalTransaction = Date.Now,
            .EffectiveDate = effectiveDate, .InitiatingUserID = request.InitiatingUserID, .Name = card.Holder.Name,
            .PINActivityCode = pinActivityCode, .ReasonCode = card.Holder.ReasonCode, .Relationship = card.Holder.Relationship,
            .ReplacementCardNumber = replacementCardNumber, .StatusCode = card.Holder.StatusCode, .TypeCode = card.Holder.TypeCode,
            .WICMISAccountID = card.AccountID})
    End Sub

    Private Shared Function Given(ByVal value As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(value)
    End Function

    Private Shared Function Given(ByVal value As Nullable(Of Date)) As Boolean
        Return value.HasValue AndAlso value.Value <> Date.MinValue
    End Function

    Private Shared Function Same(ByVal wanted As String, ByVal value As String) As Boolean
        Return Not Given(wanted) OrElse String.Equals(wanted.Trim(), If(value, "").Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function AddEba(ByVal HeadOfHousehold As HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As AddEBAResult Implements IUniversalInterface.AddEba
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        If code = "0000" Then
            If Not Given(WICMISAccountID) OrElse HeadOfHousehold Is Nothing Then
                code = "0401"
            ElseIf accounts.ContainsKey(WICMISAccountID) Then
                code = "0202"
            Else
                accounts.Add(WICMISAccountID, New Account With {.HeadOfHousehold = HeadOfHousehold, .StatusCode = ReasonCode, .TypeCode = TypeCode})
            End If
        End If
        header.FunctionReturnCode = code
        Return New AddEBAResult With {.MessageHeader = header}
    End Function

    Public Function UpdateEBA(ByVal ActionCode As String, ByVal EffectiveDate As Nullable(Of Date), ByVal HeadOfHousehold As HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As UpdateEBAResult Implements IUniversalInterface.UpdateEBA
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        If code = "0000" Then
            Dim account As Account = Nothing
            If WICMISAccountID Is Nothing OrElse Not accounts.TryGetValue(WICMISAccountID, account) Then
                code = "0201"
            ElseIf Given(NewMISAccountID) AndAlso NewMISAccountID <> WICMISAccountID AndAlso accounts.ContainsKey(NewMISAccountID) Then
                code = "0202"
            Else
                If HeadOfHousehold IsNot Nothing Then account.HeadOfHousehold = HeadOfHousehold
                If Given(ActionCode) Then account.StatusCode = ActionCode
                If Given(NewMISAccountID) AndAlso NewMISAccountID <> WICMISAccountID Then
                    accounts.Remove(WICMISAccountID)
                    accounts.Add(NewMISAccountID, account)
                    For Each card As Card In cards.Values.Where(Function(c) c.AccountID = WICMISAccountID)
                        card.AccountID = NewMISAccountID
                    Next
                    For Each benefit As Benefit In benefits.Where(Function(b) b.AccountID = WICMISAccountID)
                        benefit.AccountID = NewMISAccountID
                    Next
                End If
            End If
        End If
        header.FunctionReturnCode = code
        Return New UpdateEBAResult With {.MessageHeader = header}
    End Function

    Public Function GetEbaDetails(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetEbaDetailsResult Implements IUniversalInterface.GetEbaDetails
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        Dim result As New GetEbaDetailsResult With {.MessageHeader = header, .WICMISAccountID = WICMISAccountID}
        Dim account As Account = Nothing
        If code = "0000" AndAlso (WICMISAccountID Is Nothing OrElse Not accounts.TryGetValue(WICMISAccountID, account)) Then
            code = "0201"
        ElseIf code = "0000" Then
            result.HeadOfHousehold = account.HeadOfHousehold
            result.StatusCode = account.StatusCode
            result.TypeCode = account.TypeCode
        End If
        header.FunctionReturnCode = code
        Return result
    End Function

    Public Function AddCardholderCard(ByVal Cardholder As CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As AddCardholderCardResult Implements IUniversalInterface.AddCardholderCard
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        If code = "0000" Then
            If Cardholder Is Nothing OrElse Not Given(Cardholder.CardNumber) Then
                code = "0401"
            ElseIf WICMISAccountID Is Nothing OrElse Not accounts.ContainsKey(WICMISAccountID) Then
                code = "0201"
            ElseIf cards.ContainsKey(Cardholder.CardNumber) Then
                code = "0302"
            Else
                Dim card As New Card With {.Holder = Cardholder, .AccountID = WICMISAccountID, .EffectiveDate = Date.Today}
                cards.Add(Cardholder.CardNumber, card)
                AddHistory(card, "ADD", card.EffectiveDate, MessageHeader)
            End If
        End If
        header.FunctionReturnCode = code
        Return New AddCardholderCardResult With {.MessageHeader = header}
    End Function

    ''' <summary>
    ''' Updates the card's holder; with a replacement number the holder moves to a new card with
    ''' the old card's status, and the old card keeps the status sent.
    ''' </summary>
    Public Function UpdateCardholderCard(ByVal ActionCode As String, ByVal Cardholder As CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As UpdateCardholderCardResult Implements IUniversalInterface.UpdateCardholderCard
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        Dim card As Card = Nothing
        If code = "0000" Then
            If Cardholder Is Nothing OrElse Cardholder.CardNumber Is Nothing OrElse Not cards.TryGetValue(Cardholder.CardNumber, card) OrElse Not Same(WICMISAccountID, card.AccountID) Then
                code = "0301"
            ElseIf Given(CardNumberReplacement) AndAlso cards.ContainsKey(CardNumberReplacement) Then
                code = "0302"
            Else
                Dim previousStatus As String = card.Holder.StatusCode
                card.Holder = Cardholder
                card.EffectiveDate = EffectiveDate
                AddHistory(card, ActionCode, EffectiveDate, MessageHeader, replacementCardNumber:=CardNumberReplacement)
                If Given(CardNumberReplacement) Then
                    Dim holder As New CardholderObject With {
                        .CardNumber = CardNumberReplacement, .DateOfBirth = Cardholder.DateOfBirth, .Gender = Cardholder.Gender,
                        .LanguageCode = Cardholder.LanguageCode, .MailingAddress = Cardholder.MailingAddress, .Name = Cardholder.Name,
                        .PhoneNumber = Cardholder.PhoneNumber, .ReasonCode = Cardholder.ReasonCode, .Relationship = Cardholder.Relationship,
                        .StatusCode = previousStatus, .TypeCode = Cardholder.TypeCode}
                    Dim replacement As New Card With {.Holder = holder, .AccountID = card.AccountID, .EffectiveDate = EffectiveDate}
                    cards.Add(CardNumberReplacement, replacement)
                    AddHistory(replacement, ActionCode, EffectiveDate, MessageHeader)
                End If
            End If
        End If
        header.FunctionReturnCode = code
        Return New UpdateCardholderCardResult With {.MessageHeader = header}
    End Function

    Public Function AddUpdatePIN(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As MessageHeaderObject) As AddUpdatePinResult Implements IUniversalInterface.AddUpdatePIN
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        Dim card As Card = Nothing
        If code = "0000" Then
            If CardNumber Is Nothing OrElse Not cards.TryGetValue(CardNumber, card) Then
                code = "0301"
            ElseIf Not Given(EncryptedPINBlock) Then
                code = "0401"
            Else
                card.PINBlock = EncryptedPINBlock
                AddHistory(card, ActionCode, Date.Today, MessageHeader, pinActivityCode:=ActionCode)
            End If
        End If
        header.FunctionReturnCode = code
        Return New AddUpdatePinResult With {.MessageHeader = header}
    End Function

    ''' <summary>
    ''' Adds each monthly benefit, or replaces the one of the account with the same issuance id;
    ''' each new one gets the next unique benefit id.
    ''' </summary>
    Public Function AddUpdateBenefits(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As MonthlyFoodBenefitObject, ByVal MessageHeader As MessageHeaderObject) As AddUpdateBenefitsResult Implements IUniversalInterface.AddUpdateBenefits
        Dim code As String = Nothing
        Dim header As MessageHeaderObject = Answer(MessageHeader, code)
        Dim card As Card = Nothing
        If code = "0000" Then
            If WICMISAccountID Is Nothing OrElse Not accounts.ContainsKey(WICMISAccountID) Then
                code = "0201"
            ElseIf Given(CardNumber) AndAlso (Not cards.TryGetValue(CardNumber, card) OrElse card.AccountID <> WICMISAccountID) Then
                code = "0301"
            ElseIf MonthlyFoodBenefits Is Nothing OrElse MonthlyFoodBenefits.Length = 0 Then
                code = "0401"
            Else
                For Each monthly As MonthlyFoodBenefitObject In MonthlyFoodBenefits
                    Dim benefit As Benefit = benefits.FirstOrDefault(Function(b) b.AccountID = WICMISAccountID AndAlso Given(monthly.BenefitIssuanceID) AndAlso b.IssuanceID = monthly.BenefitIssuanceID)
                    If benefit Is Nothing Then
                        lastUniqueBenefitID += 1
                        benefit = New Benefit With {.AccountID = WICMISAccountID, .UniqueBenefitID = lastUniqueBenefitID, .IssuanceID = monthly.BenefitIssuanceID}
                        benefits.Add(benefit)
                    End If
                    benefit.BeginDate = monthly.BenefitBeginDate
                    benefit.EndDate = monthly.BenefitEndDate
                    benefit.Foods.Clear()
                    For Each food As FoodBenefitObject In If(monthly.FoodBenefits, New FoodBenefitObject() {})
                        benefit.Foods.Add(New FoodBenefitBalanceObject With {.CategoryCode = food.CategoryCode, .SubcategoryCode = food.SubcategoryCode, .BenefitQuantityAvailable = food.BenefitQuantity})
                    Next
                Next
            End If
        End If
        header.FunctionReturnCode = code
        Return New AddUpdateBenefitsResult With {.MessageHeader = header}
    End Function

    ''' <summary>
    ''' The balances of the account's (or the card's account's) benefits that have the unique
    ''' benefit id and overlap the dates, where these are given.
    ''' </summary>
    Public Function GetBenefitBalance(ByVal UniqueBenefitID As Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As Nullable(Of Date), ByVal SearchEndDate As Nullable(Of Date), ByVal MessageHeader As MessageHeaderObject) As BenefitBalanceResult Implements IUniversalInterface.GetBenefitBalance
        Dim code As String = Nothing
        Dim result As New BenefitBalanceResult With {.MessageHeader = Answer(MessageHeader, code), .CardNumber = CardNumber, .WICMISAccountID = WICMISAccountID}
        Dim card As Card = Nothing
        If code = "0000" Then
            If Given(CardNumber) AndAlso Not cards.TryGetValue(CardNumber, card) Then
                code = "0301"
            ElseIf Not Given(WICMISAccountID) AndAlso card Is Nothing Then
                code = "0401"
            Else
                Dim accountID As String = If(Given(WICMISAccountID), WICMISAccountID, card.AccountID)
                If Not accounts.ContainsKey(accountID) Then
                    code = "0201"
                Else
                    result.WICMISAccountID = accountID
                    result.BenefitBalances = benefits.Where(Function(b) b.AccountID = accountID AndAlso
                        (Not UniqueBenefitID.HasValue OrElse b.UniqueBenefitID = UniqueBenefitID.Value) AndAlso
                        (Not Given(SearchStartDate) OrElse b.EndDate >= SearchStartDate.Value) AndAlso
                        (Not Given(SearchEndDate) OrElse b.BeginDate <= SearchEndDate.Value)).
                        Select(Function(b) New BenefitBalance With {.BenefitBeginDate = b.BeginDate, .BenefitEndDate = b.EndDate,
                            .UniqueBenefitID = b.UniqueBenefitID, .FoodBenefitBalances = b.Foods.ToArray()}).ToArray()
                End If
            End If
        End If
        result.MessageHeader.FunctionReturnCode = code
        Return result
    End Function

    Public Function GetCardHistory(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetCardHistoryResult Implements IUniversalInterface.GetCardHistory
        Dim code As String = Nothing
        Dim result As New GetCardHistoryResult With {.MessageHeader = Answer(MessageHeader, code)}
        If code = "0000" Then
            If Given(CardNumber) AndAlso Not cards.ContainsKey(CardNumber) Then
                code = "0301"
            Else
                result.SearchResults = history.Where(Function(h) Same(CardNumber, h.CardNumber) AndAlso Same(WICMISAccountID, h.WICMISAccountID) AndAlso
                    Same(CardholderTypeCode, h.TypeCode) AndAlso h.DateTimeLocalTransaction >= SearchStartDate AndAlso
                    (Not Given(SearchEndDate) OrElse h.DateTimeLocalTransaction <= SearchEndDate)).ToArray()
            End If
        End If
        result.MessageHeader.FunctionReturnCode = code
        Return result
    End Function

    ''' <summary>
    ''' The cards that match every value given.
    ''' </summary>
    Public Function GetCardholdersCards(ByVal MailingAddress As CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As Nullable(Of Date), ByVal SearchStartDate As Nullable(Of Date), ByVal SearchEndDate As Nullable(Of Date), ByVal Name As CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As MessageHeaderObject) As GetCardholdersCardsResult Implements IUniversalInterface.GetCardholdersCards
        Dim code As String = Nothing
        Dim result As New GetCardholdersCardsResult With {.MessageHeader = Answer(MessageHeader, code)}
        If code = "0000" Then
            Dim address As CardholderMailingAddressObject = If(MailingAddress, New CardholderMailingAddressObject())
            Dim wantedName As CardholderNameObject = If(Name, New CardholderNameObject())
            Dim zip As String = If(address.ZipCode Is Nothing, Nothing, address.ZipCode.ZipCodePrimary)
            result.CardholderResults = cards.Values.Where(Function(c)
                Dim holder As CardholderObject = c.Holder
                Dim holderAddress As CardholderMailingAddressObject = If(holder.MailingAddress, New CardholderMailingAddressObject())
                Dim holderName As CardholderNameObject = If(holder.Name, New CardholderNameObject())
                Return Same(CardNumber, holder.CardNumber) AndAlso Same(WICMISAccountID, c.AccountID) AndAlso Same(Relationship, holder.Relationship) AndAlso
                    Same(StatusCode, holder.StatusCode) AndAlso Same(TypeCode, holder.TypeCode) AndAlso
                    Same(address.AddressLine1, holderAddress.AddressLine1) AndAlso Same(address.City, holderAddress.City) AndAlso
                    Same(address.State, holderAddress.State) AndAlso Same(zip, If(holderAddress.ZipCode Is Nothing, Nothing, holderAddress.ZipCode.ZipCodePrimary)) AndAlso
                    Same(wantedName.First, holderName.First) AndAlso Same(wantedName.Last, holderName.Last) AndAlso
                    (Not Given(DateOfBirth) OrElse (holder.DateOfBirth.HasValue AndAlso holder.DateOfBirth.Value.Date = DateOfBirth.Value.Date)) AndAlso
                    (Not Given(SearchStartDate) OrElse c.EffectiveDate >= SearchStartDate.Value.Date) AndAlso
                    (Not Given(SearchEndDate) OrElse c.EffectiveDate <= SearchEndDate.Value)
            End Function).Select(Function(c) New CardholderSearchResult With {
                .CardholderObject = c.Holder, .EffectiveDate = c.EffectiveDate, .WICMISAccountID = c.AccountID,
                .PINStatusCode = If(c.PINBlock Is Nothing, "N", "Y")}).ToArray()
        End If
        result.MessageHeader.FunctionReturnCode = code
        Return result
    End Function

End Class
