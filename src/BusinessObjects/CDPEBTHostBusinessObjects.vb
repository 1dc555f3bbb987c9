Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports MailingAddress = TALMEBEX.Services.EBTHost.BusinessObjects.MailingAddress

Namespace Global.TALMEBEX.Services.CDPEBTHost.BusinessObjects

    ''' <summary>
    ''' The header the clinic system sends with each call; StaffPersonId is the staff member who
    ''' logs the message.
    ''' </summary>
    <DataContract()>
    Public Class MessageHeader
        ''' <summary>
        ''' These first fourteen members carry the same names as the members of MessageHeaderObject;
        ''' StaffPersonId is the only one with no counterpart there.
        ''' </summary>
        <DataMember()> Public Property ClinicID As String
        <DataMember()> Public Property FunctionReturnCode As String
        <DataMember()> Public Property ICDVersion As String
        <DataMember()> Public Property InitiatingUserID As String
        <DataMember()> Public Property LocalAgencyID As String
        <DataMember()> Public Property MessageType As String
        <DataMember()> Public Property Password As String
        <DataMember()> Public Property TransmissionDateTime As Date
        <DataMember()> Public Property UniqueTransactionID As String
        <DataMember()> Public Property Username As String
        <DataMember()> Public Property WICEBTSystemID As String
        <DataMember()> Public Property WICMISSystemID As String
        <DataMember()> Public Property WICStateAgencyID As String
        <DataMember()> Public Property WorkstationID As String
        ''' <summary>
        ''' A Guid, so a header sent without it deserializes to Guid.Empty rather than failing.
        ''' </summary>
        <DataMember()> Public Property StaffPersonId As Guid
    End Class

    ''' <summary>
    ''' Adds no members: it gives the head of household its own data contract name while reusing
    ''' HouseholdMember's fields, which DataContractSerializer writes under the base type's contract
    ''' namespace.
    ''' </summary>
    <DataContract()>
    Public Class HeadOfHousehold
        Inherits HouseholdMember
    End Class

    ''' <summary>
    ''' Same shape as HeadOfHousehold, but the two are distinct contract types, so one cannot be
    ''' sent where the other is declared.
    ''' </summary>
    <DataContract()>
    Public Class CardHolderPerson
        Inherits HouseholdMember
    End Class

    ''' <summary>
    ''' Adds no members to MailingAddress; like CardHolderMailingAddress it only gives the address a
    ''' contract name of its own.
    ''' </summary>
    <DataContract()>
    Public Class HouseholdMailingAddress
        Inherits MailingAddress
    End Class

    <DataContract()>
    Public Class CardHolderMailingAddress
        Inherits MailingAddress
    End Class

    ''' <summary>
    ''' The household's benefit account; HouseholdID is its WIC MIS account id.
    ''' </summary>
    <DataContract()>
    Public Class Household
        ''' <summary>
        ''' The person and the address are separate members here, whereas the EBT host's
        ''' HeadOfHouseholdObject nests the mailing address inside the person.
        ''' </summary>
        <DataMember()> Public Property HeadOfHouseholdPerson As HeadOfHousehold
        <DataMember()> Public Property HouseholdMailingAddress As HouseholdMailingAddress
        <DataMember()> Public Property StatusCode As String
        <DataMember()> Public Property TypeCode As String
        <DataMember()> Public Property HouseholdID As String
    End Class

    ''' <summary>
    ''' HouseholdID is a plain string, so the card holder's link to a Household is by matching text.
    ''' </summary>
    <DataContract()>
    Public Class CardHolder
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property CardholderMailingAddress As CardHolderMailingAddress
        <DataMember()> Public Property CardholderPerson As CardHolderPerson
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property PhoneNumber As String
        <DataMember()> Public Property ReasonCode As String
        <DataMember()> Public Property Relationship As String
        <DataMember()> Public Property StatusCode As String
        <DataMember()> Public Property TypeCode As String
    End Class

    ''' <summary>
    ''' Each request entity here pairs an IncfId Guid and a MessageHeader with its payload; like
    ''' StaffPersonId, IncfId becomes Guid.Empty when the element is missing.
    ''' </summary>
    <DataContract()>
    Public Class EBAEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property Household As Household
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    <DataContract()>
    Public Class EBAUpdateEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property ActionCode As String
        ''' <summary>
        ''' Nullable here, so an account update can leave the effective date unset;
        ''' CardholderUpdateEntity's EffectiveDate is a plain Date and always carries a value, 1
        ''' January of year 1 when omitted.
        ''' </summary>
        <DataMember()> Public Property EffectiveDate As Nullable(Of Date)
        <DataMember()> Public Property Household As Household
        <DataMember()> Public Property ReasonCode As String
        <DataMember()> Public Property NewMISAccountID As String
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    <DataContract()>
    Public Class CardHolderAddEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property CardHolder As CardHolder
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    ''' <summary>
    ''' The header property is spelled Messageheader, and with no Name given the data member takes
    ''' that spelling, so its element differs in case from the MessageHeader element of EBAEntity or
    ''' AddUpdatePINEntity.
    ''' </summary>
    <DataContract()>
    Public Class CardholderUpdateEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property ActionCode As String
        <DataMember()> Public Property Cardholder As CardHolder
        <DataMember()> Public Property ReplacementCardNumber As String
        <DataMember()> Public Property EffectiveDate As Date
        <DataMember()> Public Property Messageheader As MessageHeader
    End Class

    ''' <summary>
    ''' Holds search criteria rather than a record; the search dates are plain Dates, so a caller
    ''' that omits them sends year-1 defaults, unlike the nullable dates of BenefitBalanceEntity.
    ''' </summary>
    <DataContract()>
    Public Class CardHolderGetEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property CardholderMailingAddress As CardHolderMailingAddress
        <DataMember()> Public Property CardholderPerson As CardHolderPerson
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property DateOfBirth As Date
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property Relationship As String
        <DataMember()> Public Property SearchStartDate As Date
        <DataMember()> Public Property SearchEndDate As Date
        <DataMember()> Public Property StatusCode As String
        <DataMember()> Public Property TypeCode As String
        <DataMember()> Public Property Messageheader As MessageHeader
    End Class

    <DataContract()>
    Public Class AddUpdatePINEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property ActionCode As String
        <DataMember()> Public Property CardNumber As String
        ''' <summary>
        ''' The PIN block is carried as a string exactly as received; this type checks neither its
        ''' length nor its format.
        ''' </summary>
        <DataMember()> Public Property EncryptedPINBlock As String
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    ''' <summary>
    ''' BenefitQuantity is Decimal, so fractional quantities pass through serialization without
    ''' binary rounding.
    ''' </summary>
    <DataContract()>
    Public Class Foodbenefit
        <DataMember()> Public Property BenefitQuantity As Decimal
        <DataMember()> Public Property CategoryCode As String
        <DataMember()> Public Property CategoryLongDescription As String
        <DataMember()> Public Property SubcategoryCode As String
        <DataMember()> Public Property SubcategoryLongDescription As String
    End Class

    <DataContract()>
    Public Class MonthlyFoodBenefit
        <DataMember()> Public Property BenefitBeginDate As Date
        <DataMember()> Public Property BenefitEndDate As Date
        <DataMember()> Public Property BenefitIsuuanceID As String
        ''' <summary>
        ''' A List here, while the EBT host's MonthlyFoodBenefitObject holds its food benefits in an
        ''' array, so values must be copied between the two shapes.
        ''' </summary>
        <DataMember()> Public Property Foodbenefits As List(Of Foodbenefit)
    End Class

    <DataContract()>
    Public Class HouseholdBenefit
        <DataMember()> Public Property ActionCode As String
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property ReasonCode As String
        ''' <summary>
        ''' Nested one level deeper: an account's benefit holds months, and each month holds its
        ''' food benefits.
        ''' </summary>
        <DataMember()> Public Property MonthlyFoodBenefits As List(Of MonthlyFoodBenefit)
    End Class

    <DataContract()>
    Public Class BenefitEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property HouseholdBenefit As HouseholdBenefit
        <DataMember()> Public Property Messageheader As MessageHeader
    End Class

    <DataContract()>
    Public Class BenefitBalanceEntity
        <DataMember()> Public Property IncfId As Guid
        ''' <summary>
        ''' All four filters are optional: Nothing in UniqueBenefitID or in either search date is
        ''' sent as a nil element, distinct from a zero id or a default date.
        ''' </summary>
        <DataMember()> Public Property UniqueBenefitID As Nullable(Of Long)
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property SearchStartDate As Nullable(Of Date)
        <DataMember()> Public Property SearchEndDate As Nullable(Of Date)
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    <DataContract()>
    Public Class CardHistoryEntity
        <DataMember()> Public Property IncfId As Guid
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property SearchStartDate As Date
        <DataMember()> Public Property SearchEndDate As Date
        <DataMember()> Public Property CardHolderTypeCode As String
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property MessageHeader As MessageHeader
    End Class

    ''' <summary>
    ''' What a read operation answers: the EBT host's return code and what it found.
    ''' </summary>
    <DataContract()>
    Public Class EBTHostResponse(Of T)
        ''' <summary>
        ''' ReturnCode is a string so codes with leading zeros, such as "0000", keep all four
        ''' characters; Result is typed by T, so each read operation gets its own closed contract.
        ''' </summary>
        <DataMember()> Public Property Result As T
        <DataMember()> Public Property ReturnCode As String
    End Class

    <DataContract()>
    Public Class CardholderSearchResult
        <DataMember()> Public Property Cardholder As CardHolder
        <DataMember()> Public Property CardEffectiveDate As Date
        <DataMember()> Public Property CardStatusCode As String
        <DataMember()> Public Property HouseholdID As String
    End Class

    <DataContract()>
    Public Class CardholderCards
        <DataMember()> Public Property MessageHeader As MessageHeader
        ''' <summary>
        ''' The New initializer gives an empty list only to objects built in code;
        ''' DataContractSerializer runs no constructor or initializer when reading, so a received
        ''' object without this element has Nothing here.
        ''' </summary>
        <DataMember()> Public Property CardholderSearchResults As New List(Of CardholderSearchResult)
    End Class

    <DataContract()>
    Public Class FoodBenefitBalance
        <DataMember()> Public Property CategoryCode As String
        <DataMember()> Public Property SubCategoryCode As String
        <DataMember()> Public Property BenefitQuantityAvailable As Decimal
        ''' <summary>
        ''' Two separate Decimal quantities for each category and subcategory pair; neither is
        ''' derived from the other in this type.
        ''' </summary>
        <DataMember()> Public Property BenefitQuantityActiveHold As Decimal
    End Class

    ''' <summary>
    ''' The balances of the benefits that begin on one date: food balances summed per category
    ''' and subcategory, and every unique benefit id that went into them.
    ''' </summary>
    <DataContract()>
    Public Class BenefitBalance
        <DataMember()> Public Property BenefitBeginDate As Date
        <DataMember()> Public Property BenefitEndDate As Date
        <DataMember()> Public Property UniqueBenefitID As Nullable(Of Long)
        ''' <summary>
        ''' One balance can stand for several benefits: if benefits with ids 11 and 12 begin on the
        ''' same date, their quantities share one FoodBenefitBalances list and both ids go here,
        ''' while UniqueBenefitID holds at most a single value.
        ''' </summary>
        <DataMember()> Public Property AllUniqueBenefitIDs As New List(Of Long)
        <DataMember()> Public Property FoodBenefitBalances As New List(Of FoodBenefitBalance)
    End Class

    <DataContract()>
    Public Class HouseholdBenefitBalance
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property HouseholdID As String
        ''' <summary>
        ''' Same initializer rule as CardholderSearchResults: empty when built in code, Nothing when
        ''' a received message omits it.
        ''' </summary>
        <DataMember()> Public Property BenefitBalances As New List(Of BenefitBalance)
    End Class

    <DataContract()>
    Public Class CardHistoryResult
        <DataMember()> Public Property ActionCode As String
        <DataMember()> Public Property CardNumber As String
        <DataMember()> Public Property CardholderPerson As CardHolderPerson
        ''' <summary>
        ''' DateTimeLocalTransaction and EffectiveDate are separate plain Dates; neither is
        ''' nullable, so a history row without one shows the year-1 default.
        ''' </summary>
        <DataMember()> Public Property DateTimeLocalTransaction As Date
        <DataMember()> Public Property EffectiveDate As Date
        <DataMember()> Public Property HouseholdID As String
        <DataMember()> Public Property InitiatingUserID As String
        <DataMember()> Public Property PINActivityCode As String
        <DataMember()> Public Property ReasonCode As String
        <DataMember()> Public Property Relationship As String
        <DataMember()> Public Property ReplacementCardNumber As String
        <DataMember()> Public Property StatusCode As String
        <DataMember()> Public Property TypeCode As String
    End Class

End Namespace
