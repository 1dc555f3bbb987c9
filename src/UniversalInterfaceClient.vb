' Wraps a service contract in a client proxy so that callers run remote operations as ordinary
' method calls. Each operation appears twice. The blocking form returns the reply object, and the
' Async form returns a Task of the same reply type. Both forms pass their arguments, unchanged and
' in the same order, to the channel that the base class builds from the chosen binding and
' address. The constructors only choose where that binding and address come from. The channel is
' created and opened on the first operation call, so endpoint and credential settings must be made
' before that call. Every operation takes a message header object as its last argument, and the
' proxy adds no checks, defaults or retries of its own.
Option Strict On
Option Explicit On



''' <summary>
''' DebuggerStepThrough makes the debugger step over every member of this class. To watch a request
''' leave, break at the caller or inspect the traffic on the channel instead.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class UniversalInterfaceClient
    Inherits System.ServiceModel.ClientBase(Of TALMEBEX.CDPEBTHostService.Services.UniversalInterface)
    Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface
    
    ''' <summary>
    ''' Reads the single client endpoint for this contract from the application configuration. It
    ''' throws InvalidOperationException when there is no such endpoint or when there is more than
    ''' one.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Selects the client endpoint element whose name attribute equals endpointConfigurationName.
    ''' An unknown name throws InvalidOperationException instead of falling back to another
    ''' endpoint.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' Takes the binding and behaviors from the named configuration entry but replaces its address
    ''' with remoteAddress. The string must be an absolute URI; a malformed one throws
    ''' UriFormatException while the address is being built.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Like the string overload, but the caller supplies a ready EndpointAddress. That object can
    ''' also carry an identity and address headers, which a bare URI string cannot.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Reads nothing from the client endpoint configuration. Binding and address come entirely from
    ''' code, which makes this the form to use when no configuration file is available.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Reading MyBase.Channel on the first call opens the client. The call then blocks until the
    ''' reply arrives or the binding's send timeout passes. A timeout raises TimeoutException, a
    ''' fault declared by the service raises FaultException, and transport problems raise
    ''' CommunicationException. All of these propagate unchanged, because nothing here catches them.
    ''' </summary>
    Public Function AddCardholderCard(ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddCardholderCardResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddCardholderCard
        Return MyBase.Channel.AddCardholderCard(Cardholder, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Returns a Task of the same result type. Remote failures that the blocking form throws
    ''' directly arrive through this Task and are raised where it is awaited.
    ''' </summary>
    Public Function AddCardholderCardAsync(ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddCardholderCardResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddCardholderCardAsync
        Return MyBase.Channel.AddCardholderCardAsync(Cardholder, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' ActionCode, CardNumber, WICMISAccountID and ReasonCode are four adjacent Strings that are
    ''' passed by position. Swapping two of them still compiles and sends wrong data.
    ''' MonthlyFoodBenefits goes to the channel exactly as given, so Nothing and an empty array are
    ''' not told apart here.
    ''' </summary>
    Public Function AddUpdateBenefits(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdateBenefitsResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddUpdateBenefits
        Return MyBase.Channel.AddUpdateBenefits(ActionCode, CardNumber, WICMISAccountID, ReasonCode, MonthlyFoodBenefits, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Uses the same argument list and order as AddUpdateBenefits. When the interface changes,
    ''' update both members, because each Implements clause checks only its own signature.
    ''' </summary>
    Public Function AddUpdateBenefitsAsync(ByVal ActionCode As String, ByVal CardNumber As String, ByVal WICMISAccountID As String, ByVal ReasonCode As String, ByVal MonthlyFoodBenefits() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdateBenefitsResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddUpdateBenefitsAsync
        Return MyBase.Channel.AddUpdateBenefitsAsync(ActionCode, CardNumber, WICMISAccountID, ReasonCode, MonthlyFoodBenefits, MessageHeader)
    End Function
    
    ''' <summary>
    ''' ReasonCode comes before TypeCode here, but GetEbaDetails puts TypeCode first, so argument
    ''' lists copied between these calls need reordering. HeadOfHousehold is passed through without
    ''' any check for Nothing.
    ''' </summary>
    Public Function AddEba(ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddEBAResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddEba
        Return MyBase.Channel.AddEba(HeadOfHousehold, ReasonCode, TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of AddEba with identical parameters; await the Task to observe the
    ''' result or any failure.
    ''' </summary>
    Public Function AddEbaAsync(ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddEBAResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddEbaAsync
        Return MyBase.Channel.AddEbaAsync(HeadOfHousehold, ReasonCode, TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' EncryptedPINBlock is a plain String that the proxy neither builds, checks nor alters. Its
    ''' format is entirely the caller's responsibility. ActionCode selects the action and is also
    ''' passed through uninterpreted.
    ''' </summary>
    Public Function AddUpdatePIN(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdatePinResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddUpdatePIN
        Return MyBase.Channel.AddUpdatePIN(ActionCode, CardNumber, EncryptedPINBlock, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of AddUpdatePIN; the PIN block string goes to the channel exactly
    ''' as it arrives.
    ''' </summary>
    Public Function AddUpdatePINAsync(ByVal ActionCode As String, ByVal CardNumber As String, ByVal EncryptedPINBlock As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.AddUpdatePinResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.AddUpdatePINAsync
        Return MyBase.Channel.AddUpdatePINAsync(ActionCode, CardNumber, EncryptedPINBlock, MessageHeader)
    End Function
    
    ''' <summary>
    ''' BenefitBeginDate and BenefitEndDate are non-nullable Date values, so a value is always sent.
    ''' A Date variable never assigned holds 01/01/0001 00:00:00 and is sent as that value.
    ''' AuthorizationQuantity is a Decimal and UpcPluDataLength an Integer, and neither is
    ''' range-checked before sending.
    ''' </summary>
    Public Function RequestWarehouseAuthorization(ByVal AuthorizationQuantity As Decimal, ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.RequestWarehouseAuthorizationResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.RequestWarehouseAuthorization
        Return MyBase.Channel.RequestWarehouseAuthorization(AuthorizationQuantity, CardNumber, BenefitBeginDate, BenefitEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of RequestWarehouseAuthorization; the same nine arguments go to the
    ''' channel in the same order.
    ''' </summary>
    Public Function RequestWarehouseAuthorizationAsync(ByVal AuthorizationQuantity As Decimal, ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.RequestWarehouseAuthorizationResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.RequestWarehouseAuthorizationAsync
        Return MyBase.Channel.RequestWarehouseAuthorizationAsync(AuthorizationQuantity, CardNumber, BenefitBeginDate, BenefitEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' UniqueBenefitID and both search dates are Nullable, so a caller can pass Nothing to leave
    ''' any of them unset. A plain Long or Date widens to the Nullable form implicitly, even under
    ''' Option Strict.
    ''' </summary>
    Public Function GetBenefitBalance(ByVal UniqueBenefitID As System.Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.BenefitBalanceResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetBenefitBalance
        Return MyBase.Channel.GetBenefitBalance(UniqueBenefitID, WICMISAccountID, CardNumber, SearchStartDate, SearchEndDate, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetBenefitBalance; Nothing values in the Nullable parameters
    ''' pass through unchanged.
    ''' </summary>
    Public Function GetBenefitBalanceAsync(ByVal UniqueBenefitID As System.Nullable(Of Long), ByVal WICMISAccountID As String, ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.BenefitBalanceResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetBenefitBalanceAsync
        Return MyBase.Channel.GetBenefitBalanceAsync(UniqueBenefitID, WICMISAccountID, CardNumber, SearchStartDate, SearchEndDate, MessageHeader)
    End Function
    
    ''' <summary>
    ''' The request dates are required Date values here, unlike the Nullable dates of
    ''' GetBenefitBalance. HouseholdID comes before CardNumber, the reverse of GetRedemptionHistory.
    ''' </summary>
    Public Function GetBenefitHistory(ByVal HouseholdID As String, ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetBenefitHistoryResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetBenefitHistory
        Return MyBase.Channel.GetBenefitHistory(HouseholdID, CardNumber, RequestBeginDate, RequestEndDate, TransactionTypeCode, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetBenefitHistory, with the same argument order.
    ''' </summary>
    Public Function GetBenefitHistoryAsync(ByVal HouseholdID As String, ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetBenefitHistoryResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetBenefitHistoryAsync
        Return MyBase.Channel.GetBenefitHistoryAsync(HouseholdID, CardNumber, RequestBeginDate, RequestEndDate, TransactionTypeCode, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Takes eleven parameters. Five are Strings (Relationship, CardNumber, StatusCode, TypeCode
    ''' and WICMISAccountID), and the three dates and two objects may be Nothing. Named arguments at
    ''' call sites, such as CardNumber:=value, guard against positional mix-ups that still compile.
    ''' </summary>
    Public Function GetCardholdersCards(ByVal MailingAddress As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As System.Nullable(Of Date), ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal Name As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetCardholdersCards
        Return MyBase.Channel.GetCardholdersCards(MailingAddress, Relationship, CardNumber, DateOfBirth, SearchStartDate, SearchEndDate, Name, StatusCode, TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetCardholdersCards; the same eleven arguments are forwarded in
    ''' declaration order.
    ''' </summary>
    Public Function GetCardholdersCardsAsync(ByVal MailingAddress As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject, ByVal Relationship As String, ByVal CardNumber As String, ByVal DateOfBirth As System.Nullable(Of Date), ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal Name As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderNameObject, ByVal StatusCode As String, ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetCardholdersCardsAsync
        Return MyBase.Channel.GetCardholdersCardsAsync(MailingAddress, Relationship, CardNumber, DateOfBirth, SearchStartDate, SearchEndDate, Name, StatusCode, TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' The smallest query here: two Strings and the header. TypeCode comes first, unlike the order
    ''' in AddEba.
    ''' </summary>
    Public Function GetEbaDetails(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetEbaDetailsResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetEbaDetails
        Return MyBase.Channel.GetEbaDetails(TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetEbaDetails.
    ''' </summary>
    Public Function GetEbaDetailsAsync(ByVal TypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetEbaDetailsResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetEbaDetailsAsync
        Return MyBase.Channel.GetEbaDetailsAsync(TypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' SearchStartDate and SearchEndDate are required Date values here, whereas GetCardholdersCards
    ''' accepts Nothing for its search dates. CardholderTypeCode and WICMISAccountID are adjacent
    ''' Strings.
    ''' </summary>
    Public Function GetCardHistory(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardHistoryResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetCardHistory
        Return MyBase.Channel.GetCardHistory(CardNumber, SearchStartDate, SearchEndDate, CardholderTypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetCardHistory, with the same argument order.
    ''' </summary>
    Public Function GetCardHistoryAsync(ByVal CardNumber As String, ByVal SearchStartDate As Date, ByVal SearchEndDate As Date, ByVal CardholderTypeCode As String, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetCardHistoryResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetCardHistoryAsync
        Return MyBase.Channel.GetCardHistoryAsync(CardNumber, SearchStartDate, SearchEndDate, CardholderTypeCode, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' CardNumber comes first and the header last. HouseholdID and VendorID are adjacent Strings,
    ''' so swapping them compiles and goes unnoticed by the proxy.
    ''' </summary>
    Public Function GetRedemptionHistory(ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetRedemptionHistoryResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetRedemptionHistory
        Return MyBase.Channel.GetRedemptionHistory(CardNumber, RequestBeginDate, RequestEndDate, TransactionTypeCode, HouseholdID, VendorID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetRedemptionHistory.
    ''' </summary>
    Public Function GetRedemptionHistoryAsync(ByVal CardNumber As String, ByVal RequestBeginDate As Date, ByVal RequestEndDate As Date, ByVal TransactionTypeCode As String, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetRedemptionHistoryResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetRedemptionHistoryAsync
        Return MyBase.Channel.GetRedemptionHistoryAsync(CardNumber, RequestBeginDate, RequestEndDate, TransactionTypeCode, HouseholdID, VendorID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' The search dates are Nullable here, but the otherwise similar GetWarehouseAuthorizationCode
    ''' requires both dates. VendorId and messageHeader differ from other methods only in letter
    ''' case. Visual Basic names ignore case, so named arguments written either way still bind.
    ''' </summary>
    Public Function GetWarehouseAuthorizations(ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorId As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationsResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetWarehouseAuthorizations
        Return MyBase.Channel.GetWarehouseAuthorizations(CardNumber, SearchStartDate, SearchEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorId, messageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetWarehouseAuthorizations; Nothing dates pass through as given.
    ''' </summary>
    Public Function GetWarehouseAuthorizationsAsync(ByVal CardNumber As String, ByVal SearchStartDate As System.Nullable(Of Date), ByVal SearchEndDate As System.Nullable(Of Date), ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorId As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationsResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetWarehouseAuthorizationsAsync
        Return MyBase.Channel.GetWarehouseAuthorizationsAsync(CardNumber, SearchStartDate, SearchEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorId, messageHeader)
    End Function
    
    ''' <summary>
    ''' Uses the same parameter shape as VoidWarehouseAuthorization: card, two required dates, code,
    ''' Integer length, household, vendor, header. A caller can reuse one argument set for both
    ''' calls in this order.
    ''' </summary>
    Public Function GetWarehouseAuthorizationCode(ByVal CardNumber As String, ByVal BenefitAuthorizationBeginDate As Date, ByVal BenefitAuthorizationEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationCodeResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetWarehouseAuthorizationCode
        Return MyBase.Channel.GetWarehouseAuthorizationCode(CardNumber, BenefitAuthorizationBeginDate, BenefitAuthorizationEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, messageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of GetWarehouseAuthorizationCode.
    ''' </summary>
    Public Function GetWarehouseAuthorizationCodeAsync(ByVal CardNumber As String, ByVal BenefitAuthorizationBeginDate As Date, ByVal BenefitAuthorizationEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal messageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.GetWarehouseAuthorizationCodeResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.GetWarehouseAuthorizationCodeAsync
        Return MyBase.Channel.GetWarehouseAuthorizationCodeAsync(CardNumber, BenefitAuthorizationBeginDate, BenefitAuthorizationEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, messageHeader)
    End Function
    
    ''' <summary>
    ''' Mixes numeric types: CardGrocerStatusReasonCode is Short, while CardHotCardReason and
    ''' CardPresentResultCode are Integer. Under Option Strict an Integer variable needs CShort, and
    ''' CShort(40000) throws OverflowException because Short holds only -32768 to 32767. All three
    ''' timestamps are required Date values.
    ''' </summary>
    Public Function CardPresent(ByVal CardGrocerStatusReasonCode As Short, ByVal CardHotCardReason As Integer, ByVal CardNumber As String, ByVal CardPresentResultCode As Integer, ByVal LastCardUpdateTime As Date, ByVal LastGrocerStatusUpdateDateTime As Date, ByVal HotCardUpdateDateTime As Date, ByVal HouseholdID As String, ByVal UniqueIssuanceObjects() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentUniqueIssuance, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.CardPresent
        Return MyBase.Channel.CardPresent(CardGrocerStatusReasonCode, CardHotCardReason, CardNumber, CardPresentResultCode, LastCardUpdateTime, LastGrocerStatusUpdateDateTime, HotCardUpdateDateTime, HouseholdID, UniqueIssuanceObjects, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of CardPresent. The Short narrowing still happens at the call site,
    ''' before any Task exists, so an overflow is thrown there rather than through the Task.
    ''' </summary>
    Public Function CardPresentAsync(ByVal CardGrocerStatusReasonCode As Short, ByVal CardHotCardReason As Integer, ByVal CardNumber As String, ByVal CardPresentResultCode As Integer, ByVal LastCardUpdateTime As Date, ByVal LastGrocerStatusUpdateDateTime As Date, ByVal HotCardUpdateDateTime As Date, ByVal HouseholdID As String, ByVal UniqueIssuanceObjects() As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentUniqueIssuance, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardPresentResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.CardPresentAsync
        Return MyBase.Channel.CardPresentAsync(CardGrocerStatusReasonCode, CardHotCardReason, CardNumber, CardPresentResultCode, LastCardUpdateTime, LastGrocerStatusUpdateDateTime, HotCardUpdateDateTime, HouseholdID, UniqueIssuanceObjects, MessageHeader)
    End Function
    
    ''' <summary>
    ''' MessageDateTime is a required Date, and the two Strings follow it in the order
    ''' FunctionReturnCode, then UniqueTransactionIdentifierOriginal. The proxy does not relate the
    ''' identifier to any earlier call; it only forwards it.
    ''' </summary>
    Public Function ConfirmMessageCompletion(ByVal MessageDateTime As Date, ByVal FunctionReturnCode As String, ByVal UniqueTransactionIdentifierOriginal As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmMessageCompletionResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ConfirmMessageCompletion
        Return MyBase.Channel.ConfirmMessageCompletion(MessageDateTime, FunctionReturnCode, UniqueTransactionIdentifierOriginal, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of ConfirmMessageCompletion.
    ''' </summary>
    Public Function ConfirmMessageCompletionAsync(ByVal MessageDateTime As Date, ByVal FunctionReturnCode As String, ByVal UniqueTransactionIdentifierOriginal As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmMessageCompletionResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ConfirmMessageCompletionAsync
        Return MyBase.Channel.ConfirmMessageCompletionAsync(MessageDateTime, FunctionReturnCode, UniqueTransactionIdentifierOriginal, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Forwards only CardPresentTraceNumber and the header. The proxy keeps no record linking this
    ''' value to an earlier CardPresent result, so the caller must carry it over.
    ''' </summary>
    Public Function ConfirmSmartCardUpdate(ByVal CardPresentTraceNumber As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmSmartCardUpdateResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ConfirmSmartCardUpdate
        Return MyBase.Channel.ConfirmSmartCardUpdate(CardPresentTraceNumber, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of ConfirmSmartCardUpdate.
    ''' </summary>
    Public Function ConfirmSmartCardUpdateAsync(ByVal CardPresentTraceNumber As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ConfirmSmartCardUpdateResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ConfirmSmartCardUpdateAsync
        Return MyBase.Channel.ConfirmSmartCardUpdateAsync(CardPresentTraceNumber, MessageHeader)
    End Function
    
    ''' <summary>
    ''' EffectiveDate is a required Date here, whereas UpdateEBA accepts Nothing for its effective
    ''' date. CardNumberReplacement is forwarded even when it is Nothing or empty.
    ''' </summary>
    Public Function UpdateCardholderCard(ByVal ActionCode As String, ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateCardholderCardResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.UpdateCardholderCard
        Return MyBase.Channel.UpdateCardholderCard(ActionCode, Cardholder, CardNumberReplacement, EffectiveDate, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of UpdateCardholderCard, with the same argument order.
    ''' </summary>
    Public Function UpdateCardholderCardAsync(ByVal ActionCode As String, ByVal Cardholder As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.CardholderObject, ByVal CardNumberReplacement As String, ByVal EffectiveDate As Date, ByVal WICMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateCardholderCardResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.UpdateCardholderCardAsync
        Return MyBase.Channel.UpdateCardholderCardAsync(ActionCode, Cardholder, CardNumberReplacement, EffectiveDate, WICMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' WICMISAccountID and NewMISAccountID are adjacent Strings, so reversing them compiles and
    ''' sends the accounts the other way round. EffectiveDate is Nullable and may be Nothing.
    ''' </summary>
    Public Function UpdateEBA(ByVal ActionCode As String, ByVal EffectiveDate As System.Nullable(Of Date), ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateEBAResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.UpdateEBA
        Return MyBase.Channel.UpdateEBA(ActionCode, EffectiveDate, HeadOfHousehold, ReasonCode, WICMISAccountID, NewMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of UpdateEBA.
    ''' </summary>
    Public Function UpdateEBAAsync(ByVal ActionCode As String, ByVal EffectiveDate As System.Nullable(Of Date), ByVal HeadOfHousehold As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject, ByVal ReasonCode As String, ByVal WICMISAccountID As String, ByVal NewMISAccountID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.UpdateEBAResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.UpdateEBAAsync
        Return MyBase.Channel.UpdateEBAAsync(ActionCode, EffectiveDate, HeadOfHousehold, ReasonCode, WICMISAccountID, NewMISAccountID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' EncryptedPIN is forwarded as received, and the result object is returned without the proxy
    ''' reading it. Any pass or fail decision lives in the returned ValidatePinResult.
    ''' </summary>
    Public Function ValidatePin(ByVal CardNumber As String, ByVal EncryptedPIN As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ValidatePinResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ValidatePin
        Return MyBase.Channel.ValidatePin(CardNumber, EncryptedPIN, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of ValidatePin.
    ''' </summary>
    Public Function ValidatePinAsync(ByVal CardNumber As String, ByVal EncryptedPIN As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.ValidatePinResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.ValidatePinAsync
        Return MyBase.Channel.ValidatePinAsync(CardNumber, EncryptedPIN, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Takes the same arguments as RequestWarehouseAuthorization minus the leading Decimal
    ''' quantity, in the same order, so both calls can share one set of card, date, code, household
    ''' and vendor values.
    ''' </summary>
    Public Function VoidWarehouseAuthorization(ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.VoidWarehouseAuthorizationResult Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.VoidWarehouseAuthorization
        Return MyBase.Channel.VoidWarehouseAuthorization(CardNumber, BenefitBeginDate, BenefitEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, MessageHeader)
    End Function
    
    ''' <summary>
    ''' Asynchronous counterpart of VoidWarehouseAuthorization and the last contract operation this
    ''' class exposes.
    ''' </summary>
    Public Function VoidWarehouseAuthorizationAsync(ByVal CardNumber As String, ByVal BenefitBeginDate As Date, ByVal BenefitEndDate As Date, ByVal UpcPluCode As String, ByVal UpcPluDataLength As Integer, ByVal HouseholdID As String, ByVal VendorID As String, ByVal MessageHeader As TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As System.Threading.Tasks.Task(Of TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014.VoidWarehouseAuthorizationResult) Implements TALMEBEX.CDPEBTHostService.Services.UniversalInterface.VoidWarehouseAuthorizationAsync
        Return MyBase.Channel.VoidWarehouseAuthorizationAsync(CardNumber, BenefitBeginDate, BenefitEndDate, UpcPluCode, UpcPluDataLength, HouseholdID, VendorID, MessageHeader)
    End Function
End Class
