Imports System.Runtime.Serialization
Imports TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads

Namespace www.fns.usda.gov.wic.universal2014

    ''' <summary>
    ''' The header that every request to the EBT host and every answer from it carries.
    ''' FunctionReturnCode is the host's answer ("0000" success, "0121" duplicate transaction).
    ''' </summary>
    <DataContract(Name:="MessageHeaderObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class MessageHeaderObject
        Inherits BaseDataObject
        ''' <summary>
        ''' With no Order on any DataMember, DataContractSerializer writes these members
        ''' alphabetically after the base type's members, which here matches the order in which they
        ''' are declared.
        ''' </summary>
        <DataMember()> Public Property ClinicID As String
        ''' <summary>
        ''' A string, so "0000" keeps its leading zeros and compares as text, as HandleResponse
        ''' does.
        ''' </summary>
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
    End Class

    <DataContract(Name:="HeadOfHouseholdObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class HeadOfHouseholdObject
        Inherits BaseDataObject
        ''' <summary>
        ''' Nullable here, unlike HouseholdMember's DateOfBirth, so a missing date is written as a
        ''' nil element rather than as a year-1 date.
        ''' </summary>
        <DataMember()> Public Property DateOfBirth As Nullable(Of Date)
        <DataMember()> Public Property Gender As String
        ''' <summary>
        ''' The name is a nested object with First and Last, whereas HouseholdMember keeps FirstName
        ''' and LastName as flat fields.
        ''' </summary>
        <DataMember()> Public Property HeadOfHouseholdName As HeadOfHouseholdNameObject
        ''' <summary>
        ''' The address sits inside the head of household here, not beside it as in the service's
        ''' Household.
        ''' </summary>
        <DataMember()> Public Property HouseholdMailingAddress As HouseholdMailingAddressObject
        <DataMember()> Public Property LanguageCode As String
    End Class

    <DataContract(Name:="HeadOfHouseholdNameObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class HeadOfHouseholdNameObject
        Inherits BaseDataObject
        <DataMember()> Public Property First As String
        <DataMember()> Public Property Last As String
        <DataMember()> Public Property MiddleInitial As String
        <DataMember()> Public Property Suffix As String
    End Class

    ''' <summary>
    ''' Same members as HeadOfHouseholdNameObject, but the contract name differs, so the XML of one
    ''' does not read as the other.
    ''' </summary>
    <DataContract(Name:="CardholderNameObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class CardholderNameObject
        Inherits BaseDataObject
        <DataMember()> Public Property First As String
        <DataMember()> Public Property Last As String
        <DataMember()> Public Property MiddleInitial As String
        <DataMember()> Public Property Suffix As String
    End Class

    <DataContract(Name:="HouseholdMailingAddressObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class HouseholdMailingAddressObject
        Inherits BaseDataObject
        <DataMember()> Public Property AddressLine1 As String
        <DataMember()> Public Property AddressLine2 As String
        <DataMember()> Public Property City As String
        <DataMember()> Public Property State As String
        ''' <summary>
        ''' ZipCode is an object with primary and extended parts, where MailingAddress keeps a
        ''' single ZIPCode string.
        ''' </summary>
        <DataMember()> Public Property ZipCode As HouseholdMailingAddressZipCodeObject
    End Class

    <DataContract(Name:="CardholderMailingAddressObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class CardholderMailingAddressObject
        Inherits BaseDataObject
        <DataMember()> Public Property AddressLine1 As String
        <DataMember()> Public Property AddressLine2 As String
        <DataMember()> Public Property City As String
        <DataMember()> Public Property State As String
        <DataMember()> Public Property ZipCode As CardholderMailingAddressZipCodeObject
    End Class

    <DataContract(Name:="HouseholdMailingAddressZipCodeObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class HouseholdMailingAddressZipCodeObject
        Inherits BaseDataObject
        ''' <summary>
        ''' Alphabetical order puts ZipCodeExtended before ZipCodePrimary in the written XML,
        ''' whatever order the code sets them in.
        ''' </summary>
        <DataMember()> Public Property ZipCodeExtended As String
        <DataMember()> Public Property ZipCodePrimary As String
    End Class

    <DataContract(Name:="CardholderMailingAddressZipCodeObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class CardholderMailingAddressZipCodeObject
        Inherits BaseDataObject
        <DataMember()> Public Property ZipCodeExtended As String
        <DataMember()> Public Property ZipCodePrimary As String
    End Class

    ''' <summary>
    ''' One month of food benefits for an account, identified by the MIS's issuance id.
    ''' </summary>
    <DataContract(Name:="MonthlyFoodBenefitObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class MonthlyFoodBenefitObject
        Inherits BaseDataObject
        ''' <summary>
        ''' Begin and end dates are plain Dates, so both are always written; a month cannot carry a
        ''' nil date.
        ''' </summary>
        <DataMember()> Public Property BenefitBeginDate As Date
        <DataMember()> Public Property BenefitEndDate As Date
        <DataMember()> Public Property BenefitIssuanceID As String
        ''' <summary>
        ''' An array: Nothing and an empty array are different values and serialize differently, as
        ''' a nil element versus an empty one.
        ''' </summary>
        <DataMember()> Public Property FoodBenefits As FoodBenefitObject()
    End Class

    <DataContract(Name:="FoodBenefitObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class FoodBenefitObject
        Inherits BaseDataObject
        <DataMember()> Public Property BenefitQuantity As Decimal
        <DataMember()> Public Property CategoryCode As String
        <DataMember()> Public Property CategoryLongDescription As String
        <DataMember()> Public Property SubcategoryCode As String
        <DataMember()> Public Property SubcategoryLongDescription As String
    End Class

    ''' <summary>
    ''' The host's answer to GetBenefitBalance: one BenefitBalance per unique benefit.
    ''' </summary>
    <DataContract(Name:="BenefitBalanceResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>
    Public Class BenefitBalanceResult
        Implements IExtensibleDataObject
        ''' <summary>
        ''' Implements IExtensibleDataObject itself instead of inheriting BaseDataObject, with the
        ''' same effect: unknown elements of the answer are kept on read and written back.
        ''' </summary>
        Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
        <DataMember()> Public Property BenefitBalances As BenefitBalance()
        <DataMember()> Public Property CardNumber As String
        ''' <summary>
        ''' The answer's header carries the host's FunctionReturnCode for this balance request.
        ''' </summary>
        <DataMember()> Public Property MessageHeader As MessageHeaderObject
        <DataMember()> Public Property WICMISAccountID As String
    End Class

End Namespace
