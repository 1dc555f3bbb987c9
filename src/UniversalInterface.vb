' Declares the contract a WCF client uses to call a SOAP host for cardholder, card, benefit, PIN
' and warehouse-authorization operations, with Option Strict and Option Explicit forcing explicit
' conversions and declarations throughout. Each operation appears twice, once blocking and once
' returning a Task. Both members of a pair carry identical Action and ReplyAction strings, so they
' map to the same request and reply messages. Every operation ends with a MessageHeaderObject
' parameter and returns its own result type. The interface holds no state and enforces no call
' order; a proxy built from it, for example through ChannelFactory(Of UniversalInterface), turns
' each call into one request-reply exchange.
Option Strict On
Option Explicit On



''' <summary>
''' The Namespace here sets the XML namespace of the message bodies. Each Action below spells the
''' same namespace text out as a literal, so changing Namespace alone does not update them.
''' ConfigurationName is the contract name that a client endpoint in configuration must give to be
''' bound to this interface. GeneratedCodeAttribute only tags the type for analysis tools and
''' changes nothing at run time.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.ebthost.example/UniversalInterface/Version/2014", ConfigurationName:="UniversalInterface")>  _
Public Interface UniversalInterface
    
    ''' <summary>
    ''' Action and ReplyAction are each built from two literals joined with &amp; across a line
    ''' continuation. The split falls inside the word: "AddCardho" &amp; "lderCard" yields
    ''' AddCardholderCard after the shared prefix, and the reply string is the same text plus
    ''' "Response". WCF matches these strings exactly, case included, so editing either half changes
    ''' which message is sent. The blocking call returns only when the reply arrives, and it raises
    ''' an exception instead of returning a result when the exchange fails.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddCardho"& _ 
        "lderCard", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddCardho"& _ 
        "lderCardResponse")>  _
    Function AddCardholderCard(ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddCardholderCardResult
    
    ''' <summary>
    ''' The Task-returning twin repeats the exact Action and ReplyAction of AddCardholderCard. WCF
    ''' treats a Task-returning method whose name ends in Async as the asynchronous form of the
    ''' operation without that suffix, so both members describe one operation and must keep
    ''' identical strings. Failures surface when the Task is awaited, not at the call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddCardho"& _ 
        "lderCard", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddCardho"& _ 
        "lderCardResponse")>  _
    Function AddCardholderCardAsync(ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddCardholderCardResult)
    
    ''' <summary>
    ''' Parameters are sent in the order declared. With no MessageParameter attribute, each
    ''' parameter name becomes its element name in the request body, so renaming or reordering any
    ''' of them changes the message. MonthlyFoodBenefits may be Nothing or empty, because the
    ''' contract sets no minimum count. ActionCode and ReasonCode are free strings, and the contract
    ''' does not check their values.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "Benefits", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "BenefitsResponse")>  _
    Function AddUpdateBenefits(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdateBenefitsResult
    
    ''' <summary>
    ''' Awaiting this Task yields the same AddUpdateBenefitsResult that the blocking form returns.
    ''' There is no CancellationToken parameter, so a pending call ends only when the reply arrives
    ''' or when the binding's send timeout expires and the Task faults.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "Benefits", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "BenefitsResponse")>  _
    Function AddUpdateBenefitsAsync(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdateBenefitsResult)
    
    ''' <summary>
    ''' This pair's Action fits on one line; only the ReplyAction is split, as "AddEbaRespo" &amp;
    ''' "nse". The casing Eba differs from UpdateEBA further down. Because each Action is matched
    ''' exactly, neither spelling may be normalised to the other.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddEba", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddEbaRespo"& _ 
        "nse")>  _
    Function AddEba(ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddEBAResult
    
    ''' <summary>
    ''' This member sends the same message pair as AddEba. ReasonCode, TypeCode and WICMISAccountID
    ''' are plain strings, and the contract applies no validation, so a Nothing value goes to the
    ''' serializer as is.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddEba", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddEbaRespo"& _ 
        "nse")>  _
    Function AddEbaAsync(ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddEBAResult)
    
    ''' <summary>
    ''' EncryptedPINBlock is an opaque string to this contract: nothing here encrypts it, formats it
    ''' or checks its length. The caller must therefore hand over the block already in final form.
    ''' The Action is split after "AddUpdate", which gives AddUpdatePIN with PIN in capitals.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "PIN", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "PINResponse")>  _
    Function AddUpdatePIN(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdatePinResult
    
    ''' <summary>
    ''' Callers that must not block a UI or request thread use this form. The returned Task
    ''' completes when the reply arrives and carries the same AddUpdatePinResult as the blocking
    ''' member.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "PIN", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/AddUpdate"& _ 
        "PINResponse")>  _
    Function AddUpdatePINAsync(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdatePinResult)
    
    ''' <summary>
    ''' AuthorizationQuantity is a Decimal, so fractional quantities keep their exact value; for
    ''' example, 1.5 stays exactly 1.5 with no binary rounding. UpcPluCode and UpcPluDataLength are
    ''' sent as separate values, and neither is derived from the other: a 12-character code with a
    ''' length of 11 goes out exactly as given. BenefitBeginDate and BenefitEndDate are
    ''' non-nullable, so an unset Date is sent as Date.MinValue rather than omitted.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Request"& _ 
        "WarehouseAuthorization", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Request"& _ 
        "WarehouseAuthorizationResponse")>  _
    Function RequestWarehouseAuthorization(ByVal AuthorizationQuantity As Decimal, ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.RequestWarehouseAuthorizationResult
    
    ''' <summary>
    ''' This member performs the same exchange as RequestWarehouseAuthorization. The Decimal, Date
    ''' and Integer arguments are passed ByVal as copies, so changing the caller's variables after
    ''' the call starts cannot alter the request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Request"& _ 
        "WarehouseAuthorization", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Request"& _ 
        "WarehouseAuthorizationResponse")>  _
    Function RequestWarehouseAuthorizationAsync(ByVal AuthorizationQuantity As Decimal, ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.RequestWarehouseAuthorizationResult)
    
    ''' <summary>
    ''' UniqueBenefitID, SearchStartDate and SearchEndDate are Nullable, unlike the required Date
    ''' parameters of several other operations, so a caller can pass Nothing instead of a
    ''' placeholder value. The contract does not require any particular combination of identifier
    ''' and dates to be filled. It also does not require the start date to precede the end date.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itBalance", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itBalanceResponse")>  _
    Function GetBenefitBalance(ByVal UniqueBenefitID As System.Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.BenefitBalanceResult
    
    ''' <summary>
    ''' This is the awaitable form of GetBenefitBalance. The Nullable arguments behave the same way,
    ''' and the Task's result is the same BenefitBalanceResult type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itBalance", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itBalanceResponse")>  _
    Function GetBenefitBalanceAsync(ByVal UniqueBenefitID As System.Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.BenefitBalanceResult)
    
    ''' <summary>
    ''' RequestBeginDate and RequestEndDate are plain Date values, so a date is always sent. A Date
    ''' left at its default is #1/1/0001#, and that is the date that goes out. HouseholdID and
    ''' CardNumber are both offered, and the contract does not say which one applies when both are
    ''' given.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itHistory", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itHistoryResponse")>  _
    Function GetBenefitHistory(ByVal HouseholdID As String, ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetBenefitHistoryResult
    
    ''' <summary>
    ''' This member returns GetBenefitHistoryResult through a Task. Its Action split, "GetBenef"
    ''' &amp; "itHistory", must match the blocking member character for character.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itHistory", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetBenef"& _ 
        "itHistoryResponse")>  _
    Function GetBenefitHistoryAsync(ByVal HouseholdID As String, ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetBenefitHistoryResult)
    
    ''' <summary>
    ''' With eleven parameters, this is the widest operation in the contract. MailingAddress and
    ''' Name are object parameters that may be Nothing, and DateOfBirth and both search dates are
    ''' Nullable, so any of these can be left unset. Relationship, StatusCode and TypeCode are free
    ''' strings. Parameter order is the element order of the request body, so reordering changes the
    ''' message.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardho"& _ 
        "ldersCards", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardho"& _ 
        "ldersCardsResponse")>  _
    Function GetCardholdersCards(ByVal MailingAddress As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As System.Nullable(Of Date), ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal Name As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult
    
    ''' <summary>
    ''' This is the Task-based twin. Callers using named-argument syntax such as Relationship:= or
    ''' Name:= are checked against these names at compile time. Renaming a parameter here therefore
    ''' breaks such callers as well as changing the wire message.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardho"& _ 
        "ldersCards", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardho"& _ 
        "ldersCardsResponse")>  _
    Function GetCardholdersCardsAsync(ByVal MailingAddress As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As System.Nullable(Of Date), ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal Name As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult)
    
    ''' <summary>
    ''' This operation takes only TypeCode and WICMISAccountID plus the header, one of the shortest
    ''' lists in the contract. The Action spells Eba with this casing, matching AddEba but not
    ''' UpdateEBA.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetEbaDe"& _ 
        "tails", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetEbaDe"& _ 
        "tailsResponse")>  _
    Function GetEbaDetails(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetEbaDetailsResult
    
    ''' <summary>
    ''' In the awaitable form, both members yield the same GetEbaDetailsResult type, so code written
    ''' against either one can share its handling of the reply.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetEbaDe"& _ 
        "tails", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetEbaDe"& _ 
        "tailsResponse")>  _
    Function GetEbaDetailsAsync(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetEbaDetailsResult)
    
    ''' <summary>
    ''' SearchStartDate and SearchEndDate are required Date values here, whereas GetBenefitBalance
    ''' and GetCardholdersCards take Nullable search dates with the same names. Passing Nothing from
    ''' VB still compiles here, but it becomes Date.MinValue rather than an empty value.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardHi"& _ 
        "story", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardHi"& _ 
        "storyResponse")>  _
    Function GetCardHistory(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardHistoryResult
    
    ''' <summary>
    ''' This Task-returning twin of GetCardHistory has the same six parameters and the same split
    ''' Action, "GetCardHi" &amp; "story".
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardHi"& _ 
        "story", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetCardHi"& _ 
        "storyResponse")>  _
    Function GetCardHistoryAsync(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardHistoryResult)
    
    ''' <summary>
    ''' This operation combines CardNumber, HouseholdID and VendorID with a required date range and
    ''' a TransactionTypeCode. GetBenefitHistory takes a parameter of the same name. The contract
    ''' defines no shared list of allowed values for it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetRedem"& _ 
        "ptionHistory", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetRedem"& _ 
        "ptionHistoryResponse")>  _
    Function GetRedemptionHistory(ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetRedemptionHistoryResult
    
    ''' <summary>
    ''' In this awaitable version, a SOAP fault from the host is raised as an exception when the
    ''' Task is awaited. Anything the host sends as a normal reply arrives inside
    ''' GetRedemptionHistoryResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetRedem"& _ 
        "ptionHistory", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetRedem"& _ 
        "ptionHistoryResponse")>  _
    Function GetRedemptionHistoryAsync(ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetRedemptionHistoryResult)
    
    ''' <summary>
    ''' The last parameter is spelled messageHeader and the vendor parameter VendorId, whereas most
    ''' operations use MessageHeader and VendorID. Because parameter names become element names,
    ''' these exact spellings are part of what this operation sends and must be kept as written.
    ''' UpcPluDataLength is a plain Integer, so it is always sent; if the caller does not set it, it
    ''' is 0. SearchStartDate and SearchEndDate are Nullable here.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizations", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationsResponse")>  _
    Function GetWarehouseAuthorizations(ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorId As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationsResult
    
    ''' <summary>
    ''' This member mirrors GetWarehouseAuthorizations, including the lower-case messageHeader and
    ''' the VendorId spelling. These must match the blocking member so that both build the same
    ''' request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizations", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationsResponse")>  _
    Function GetWarehouseAuthorizationsAsync(ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorId As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationsResult)
    
    ''' <summary>
    ''' Unlike the Nullable search dates of GetWarehouseAuthorizations, this operation takes a
    ''' required authorization date range, and it repeats the UpcPluCode and UpcPluDataLength pair
    ''' unchecked. Like the operation before it, it spells its last parameter messageHeader in lower
    ''' case.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationCode", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationCodeResponse")>  _
    Function GetWarehouseAuthorizationCode(ByVal CardNumber As String, ByVal BenefitAuthorizationBeginDate As Date, ByVal BenefitAuthorizationEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationCodeResult
    
    ''' <summary>
    ''' This is the Task form of GetWarehouseAuthorizationCode. Its parameter list is identical in
    ''' order and spelling to the blocking member's.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationCode", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/GetWareho"& _ 
        "useAuthorizationCodeResponse")>  _
    Function GetWarehouseAuthorizationCodeAsync(ByVal CardNumber As String, ByVal BenefitAuthorizationBeginDate As Date, ByVal BenefitAuthorizationEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationCodeResult)
    
    ''' <summary>
    ''' This operation mixes numeric widths. CardGrocerStatusReasonCode is a Short, limited to
    ''' -32768 through 32767, while CardHotCardReason and CardPresentResultCode are Integer. With
    ''' Option Strict On, passing an Integer variable needs an explicit CShort, which throws
    ''' OverflowException for a value such as 40000. All three Date parameters are required.
    ''' UniqueIssuanceObjects may be Nothing or empty.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/CardPres"& _ 
        "ent", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/CardPres"& _ 
        "entResponse")>  _
    Function CardPresent(ByVal CardGrocerStatusReasonCode As Short, ByVal CardHotCardReason As Integer, ByVal CardNumber As String, ByVal CardPresentResultCode As Integer, ByVal LastCardUpdateTime As Date, ByVal LastGrocerStatusUpdateDateTime As Date, ByVal HotCardUpdateDateTime As Date, ByVal HouseholdID As String, ByVal UniqueIssuanceObjects() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentUniqueIssuance, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentResult
    
    ''' <summary>
    ''' In the awaitable twin, the Short, Integer and Date parameters keep the same types, so the
    ''' same explicit conversions apply when calling it.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/CardPres"& _ 
        "ent", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/CardPres"& _ 
        "entResponse")>  _
    Function CardPresentAsync(ByVal CardGrocerStatusReasonCode As Short, ByVal CardHotCardReason As Integer, ByVal CardNumber As String, ByVal CardPresentResultCode As Integer, ByVal LastCardUpdateTime As Date, ByVal LastGrocerStatusUpdateDateTime As Date, ByVal HotCardUpdateDateTime As Date, ByVal HouseholdID As String, ByVal UniqueIssuanceObjects() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentUniqueIssuance, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentResult)
    
    ''' <summary>
    ''' This operation carries a required MessageDateTime, a FunctionReturnCode string and
    ''' UniqueTransactionIdentifierOriginal. The contract neither parses that identifier nor links
    ''' it to any other call made through this interface.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "MessageCompletion", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "MessageCompletionResponse")>  _
    Function ConfirmMessageCompletion(ByVal MessageDateTime As Date, ByVal FunctionReturnCode As String, ByVal UniqueTransactionIdentifierOriginal As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmMessageCompletionResult
    
    ''' <summary>
    ''' This is the Task form of ConfirmMessageCompletion, with the same three values plus the
    ''' header, in the same order.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "MessageCompletion", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "MessageCompletionResponse")>  _
    Function ConfirmMessageCompletionAsync(ByVal MessageDateTime As Date, ByVal FunctionReturnCode As String, ByVal UniqueTransactionIdentifierOriginal As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmMessageCompletionResult)
    
    ''' <summary>
    ''' This is the shortest operation: one CardPresentTraceNumber string plus the header. No code
    ''' in this interface carries a value from a CardPresent reply into this call, so whatever
    ''' string the caller passes is sent as is.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "SmartCardUpdate", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "SmartCardUpdateResponse")>  _
    Function ConfirmSmartCardUpdate(ByVal CardPresentTraceNumber As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmSmartCardUpdateResult
    
    ''' <summary>
    ''' This awaitable form has only two arguments, but it is still a full request-reply round trip,
    ''' because no operation in this contract is marked one-way.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "SmartCardUpdate", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Confirm"& _ 
        "SmartCardUpdateResponse")>  _
    Function ConfirmSmartCardUpdateAsync(ByVal CardPresentTraceNumber As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmSmartCardUpdateResult)
    
    ''' <summary>
    ''' EffectiveDate is a required Date here, while UpdateEBA's EffectiveDate is Nullable, so
    ''' passing Nothing here sends Date.MinValue. CardNumberReplacement is sent as given. Cardholder
    ''' is the same CardholderObject type that AddCardholderCard takes.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateCar"& _ 
        "dholderCard", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateCar"& _ 
        "dholderCardResponse")>  _
    Function UpdateCardholderCard(ByVal ActionCode As String, ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateCardholderCardResult
    
    ''' <summary>
    ''' In this Task-based counterpart, the Action split falls at "UpdateCar" &amp; "dholderCard".
    ''' Both members must keep that split identical.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateCar"& _ 
        "dholderCard", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateCar"& _ 
        "dholderCardResponse")>  _
    Function UpdateCardholderCardAsync(ByVal ActionCode As String, ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateCardholderCardResult)
    
    ''' <summary>
    ''' The whole operation name UpdateEBA sits in the first literal of the Action, and the
    ''' ReplyAction is split as "UpdateEBAResp" &amp; "onse". EBA is in capitals here, unlike AddEba
    ''' and GetEbaDetails, and it is matched exactly. WICMISAccountID and NewMISAccountID are both
    ''' plain strings, and the contract does not require them to differ.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateEBA"& _ 
        "", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateEBAResp"& _ 
        "onse")>  _
    Function UpdateEBA(ByVal ActionCode As String, ByVal EffectiveDate As System.Nullable(Of Date), ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateEBAResult
    
    ''' <summary>
    ''' In the awaitable form, EffectiveDate stays Nullable(Of Date), so Nothing is carried as no
    ''' value instead of being converted to Date.MinValue.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateEBA"& _ 
        "", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/UpdateEBAResp"& _ 
        "onse")>  _
    Function UpdateEBAAsync(ByVal ActionCode As String, ByVal EffectiveDate As System.Nullable(Of Date), ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateEBAResult)
    
    ''' <summary>
    ''' EncryptedPIN is passed through as an opaque string, like EncryptedPINBlock in AddUpdatePIN,
    ''' and the contract does no encryption or format check on it. The outcome comes back only
    ''' inside ValidatePinResult or as a raised fault.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Validate"& _ 
        "Pin", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Validate"& _ 
        "PinResponse")>  _
    Function ValidatePin(ByVal CardNumber As String, ByVal EncryptedPIN As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ValidatePinResult
    
    ''' <summary>
    ''' This is the Task form of ValidatePin; awaiting it gives the same ValidatePinResult.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Validate"& _ 
        "Pin", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/Validate"& _ 
        "PinResponse")>  _
    Function ValidatePinAsync(ByVal CardNumber As String, ByVal EncryptedPIN As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ValidatePinResult)
    
    ''' <summary>
    ''' This operation takes the same CardNumber, required date pair, UpcPluCode, UpcPluDataLength,
    ''' HouseholdID and VendorID as RequestWarehouseAuthorization, but no AuthorizationQuantity. It
    ''' uses the capitalised MessageHeader and VendorID rather than the lower-case forms of the two
    ''' lookups above. The contract does not itself link a void to any earlier request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/VoidWare"& _ 
        "houseAuthorization", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/VoidWare"& _ 
        "houseAuthorizationResponse")>  _
    Function VoidWarehouseAuthorization(ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.VoidWarehouseAuthorizationResult
    
    ''' <summary>
    ''' In the final pair, this Task twin shares the split Action "VoidWare" &amp;
    ''' "houseAuthorization" and returns VoidWarehouseAuthorizationResult when awaited.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/VoidWare"& _ 
        "houseAuthorization", ReplyAction:="http://www.ebthost.example/UniversalInterface/Version/2014/UniversalInterface/VoidWare"& _ 
        "houseAuthorizationResponse")>  _
    Function VoidWarehouseAuthorizationAsync(ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.VoidWarehouseAuthorizationResult)
    
End Interface
