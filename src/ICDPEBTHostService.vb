' Declares the WCF service contract for a host that adds and updates EBAs, cardholder cards,
' benefit adjustments and PINs, queries cardholders, balances and card history, and resends
' messages. Each write operation comes in three overloads: separate fields plus a MessageHeader,
' one entity object, or raw byte content. All three overloads return a String. Each query returns
' a generic EBTHostResponse wrapper. Every operation takes a session Guid first and declares
' TALMEBEXServiceException as a typed fault.
Imports System.ServiceModel
Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects
Imports TALMEBEX.Services.Base.BusinessObjects


''' <summary>
''' ServiceContract exposes the interface to WCF. Only members marked OperationContract become
''' callable operations.
''' </summary>
<ServiceContract()>
Public Interface ICDPEBTHostService
    ''' <summary>
    ''' With no Name set, this overload keeps the default operation name AddEBA. The overloads below
    ''' must set distinct names, because WCF rejects a contract with two operations of the same
    ''' name.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal household As Household, ByVal messageHeader As MessageHeader) As String

    ''' <summary>
    ''' Carries the same request as one EBAEntity object instead of separate fields. It is published
    ''' as AddEBAWithEntity.
    ''' </summary>
    <OperationContract(name:="AddEBAWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal entity As EBAEntity) As String

    ''' <summary>
    ''' Takes the request as a byte array that the implementation must interpret. It is published as
    ''' AddEBAWithByte.
    ''' </summary>
    <OperationContract(name:="AddEBAWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Field-based form of adding a cardholder card, following the same three-overload pattern as
    ''' AddEBA.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddCardholderCard(ByVal sessionID As Guid, ByVal conectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal cardHolder As CardHolder, ByVal messageheader As MessageHeader) As String

    ''' <summary>
    ''' Entity form, which takes a CardHolderAddEntity.
    ''' </summary>
    <OperationContract(name:="AddCardholderCardWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddCardholderCard(ByVal sessionID As Guid, ByVal conectedType As Byte, ByVal entity As CardHolderAddEntity) As String

    ''' <summary>
    ''' Byte-content form of AddCardholderCard.
    ''' </summary>
    <OperationContract(name:="AddCardholderCardWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddCardholderCard(ByVal sessionID As Guid, ByVal conectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Query operation with a single overload. Its many filter fields, such as address, card
    ''' number, dates, person, status and type codes, and household ID, are passed individually.
    ''' Results come back wrapped in EBTHostResponse(Of CardholderCards).
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function GetCardholdersCards(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal mailingAddress As CardHolderMailingAddress, ByVal relationship As String, ByVal cardNumber As String, ByVal dateOfBirth As Date, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal cardholderPerson As CardHolderPerson, ByVal statusCode As String, ByVal typeCode As String, ByVal householdID As String, ByVal messageheader As MessageHeader) As EBTHostResponse(Of CardholderCards)

    ''' <summary>
    ''' Field-based update. Besides the cardholder, it carries an action code, a replacement card
    ''' number and an effective date.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateCardholderCard(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal actionCode As String, ByVal cardholder As CardHolder, ByVal replacementCardNumber As String, ByVal effectiveDate As Date, ByVal messageHeader As MessageHeader) As String

    ''' <summary>
    ''' Entity form of UpdateCardholderCard, which takes a CardholderUpdateEntity.
    ''' </summary>
    <OperationContract(name:="UpdateCardholderCardWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateCardholderCard(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal entity As CardholderUpdateEntity) As String

    ''' <summary>
    ''' Byte-content form of UpdateCardholderCard.
    ''' </summary>
    <OperationContract(name:="UpdateCardholderCardWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateCardholderCard(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Field-based EBA update. effectiveDate is Nullable here, unlike in UpdateCardholderCard, so a
    ''' caller may omit it.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal actionCode As String, ByVal effectiveDate As Nullable(Of Date), ByVal household As Household, ByVal reasonCode As String, ByVal newMISAccountID As String, ByVal messageHeader As MessageHeader) As String

    ''' <summary>
    ''' Entity form of UpdateEBA, which takes an EBAUpdateEntity.
    ''' </summary>
    <OperationContract(name:="UpdateEBAWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal entity As EBAUpdateEntity) As String

    ''' <summary>
    ''' Byte-content form of UpdateEBA.
    ''' </summary>
    <OperationContract(name:="UpdateEBAWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function UpdateEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Field-based benefit adjustment that carries a HouseholdBenefit.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AdjustBenefits(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal householdbenefit As HouseholdBenefit, ByVal messageHeader As MessageHeader) As String

    ''' <summary>
    ''' Entity form of AdjustBenefits, which takes a BenefitEntity.
    ''' </summary>
    <OperationContract(name:="AdjustBenefitsWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AdjustBenefits(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal entity As BenefitEntity) As String

    ''' <summary>
    ''' Byte-content form of AdjustBenefits.
    ''' </summary>
    <OperationContract(name:="AdjustBenefitsWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AdjustBenefits(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Field-based PIN add or update. The action code selects between the two, and the PIN arrives
    ''' as an already-encrypted block string.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddUpdatePIN(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal actionCode As String, ByVal cardNumber As String, ByVal encryptedPINBlock As String, ByVal messageHeader As MessageHeader) As String

    ''' <summary>
    ''' Entity form of AddUpdatePIN, which takes an AddUpdatePINEntity.
    ''' </summary>
    <OperationContract(name:="AddUpdatePINWithEntity")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddUpdatePIN(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal entity As AddUpdatePINEntity) As String

    ''' <summary>
    ''' Byte-content form of AddUpdatePIN.
    ''' </summary>
    <OperationContract(name:="AddUpdatePINWithByte")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function AddUpdatePIN(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal content() As Byte) As String

    ''' <summary>
    ''' Balance query. The benefit ID and both search dates are Nullable, so callers may leave those
    ''' filters unset.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function GetBenefitBalance(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal uniquebenefitID As Nullable(Of Long), ByVal householdID As String, ByVal cardNumber As String, ByVal searchStartDate As Nullable(Of Date), ByVal searchEndDate As Nullable(Of Date), ByVal messageHeader As MessageHeader) As EBTHostResponse(Of HouseholdBenefitBalance)

    ''' <summary>
    ''' History query in which both search dates are required. It returns a list of
    ''' CardHistoryResult inside EBTHostResponse.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function GetCardHistory(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal cardNumber As String, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal CardholderTypeCode As String, ByVal householdID As String, ByVal messageHeader As MessageHeader) As EBTHostResponse(Of List(Of CardHistoryResult))

    ''' <summary>
    ''' Takes only the session and returns a Long.
    ''' </summary>
    <OperationContract()> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function ResendMessages(ByVal sessionId As Guid) As Long

    ''' <summary>
    ''' Overload narrowed to one income family. It needs the Name ResendMessagesForIncomeFamily to
    ''' avoid clashing with the operation above.
    ''' </summary>
    <OperationContract(Name:="ResendMessagesForIncomeFamily")> _
    <FaultContract(GetType(TALMEBEXServiceException))> _
    Function ResendMessages(ByVal sessionId As Guid, ByVal incomeFamilyId As Guid) As Long

End Interface
