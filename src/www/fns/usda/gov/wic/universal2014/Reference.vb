' Declares the data contracts that DataContractSerializer reads and writes under the universal2014
' XML namespace. Every class here is a plain property bag: each getter returns its field and each
' setter overwrites it, with no checks or derived values. The types nest into larger messages.
' BenefitBalance holds FoodBenefitBalanceObject entries. CardPresentResult holds a
' MessageHeaderObject and CardPresentUniqueIssuance entries, each of which holds
' CardPresentUniqueIssuanceDetails items. CardholderObject holds name and mailing-address objects.
' Five reply classes derive straight from Object and keep unrecognised XML in ExtensionData, while
' the rest derive from BaseDataObject. No state is shared between instances and no call order is
' required.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
    
    ''' <summary>
    ''' Pairs a begin/end date range with per-category quantity entries and an optional numeric ID.
    ''' The serializer writes base-class members first. Because no member here sets Order, these
    ''' members then follow in ordinal name order: BenefitBeginDate, BenefitEndDate,
    ''' FoodBenefitBalances, UniqueBenefitID. Renaming a property renames its XML element, so a peer
    ''' reading this contract would no longer find it. The DebuggerStepThrough attribute makes
    ''' step-into pass over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="BenefitBalance", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class BenefitBalance
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' A plain Date rather than Nullable. An object never assigned here, or read from XML that
        ''' lacks the element, holds DateTime.MinValue instead of Nothing, so callers that must
        ''' detect "unset" compare against that value.
        ''' </summary>
        Private BenefitBeginDateField As Date
        
        ''' <summary>
        ''' Stored independently of BenefitBeginDate, and neither setter compares the two. Any
        ''' requirement that the range runs forward is left to the code filling the object. The
        ''' serializer also carries the DateTimeKind: a Utc value gains a Z suffix, a Local value
        ''' gains an offset, and an Unspecified value gets neither.
        ''' </summary>
        Private BenefitEndDateField As Date
        
        ''' <summary>
        ''' Holds the caller's array reference as given. Nothing is written as a nil element and an
        ''' empty array as an empty element, so a reader gets back Nothing or a zero-length array.
        ''' Code walking the entries should handle both.
        ''' </summary>
        Private FoodBenefitBalancesField() As FoodBenefitBalanceObject
        
        ''' <summary>
        ''' Nullable, so "no ID" travels as a nil element distinct from an ID of 0. It is a Long
        ''' here but a Decimal on RedemptionDetailObject. Moving a value from there to here needs a
        ''' narrowing conversion, which rounds any fraction and throws OverflowException outside the
        ''' Long range.
        ''' </summary>
        Private UniqueBenefitIDField As Global.System.Nullable(Of Long)
        
        '''<summary>
        '''Gets or sets the BenefitBeginDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitBeginDate() As Date
            Get
                Return Me.BenefitBeginDateField
            End Get
            Set
                Me.BenefitBeginDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitEndDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitEndDate() As Date
            Get
                Return Me.BenefitEndDateField
            End Get
            Set
                Me.BenefitEndDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the FoodBenefitBalances value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FoodBenefitBalances() As FoodBenefitBalanceObject()
            Get
                ' Returns the stored array itself, not a copy, so changing an element through this
                ' getter changes what this object will serialize.
                Return Me.FoodBenefitBalancesField
            End Get
            Set
                ' No defensive copy is made. After this assignment the caller and this object
                ' share one array, and a later write by either side is visible to both.
                Me.FoodBenefitBalancesField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UniqueBenefitID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UniqueBenefitID() As Global.System.Nullable(Of Long)
            Get
                ' Check HasValue before reading Value. Reading Value when no ID was received
                ' throws InvalidOperationException.
                Return Me.UniqueBenefitIDField
            End Get
            Set
                Me.UniqueBenefitIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One quantity pair for a single CategoryCode and SubcategoryCode combination, used as the
    ''' element type of BenefitBalance.FoodBenefitBalances. With no Order values, members serialize
    ''' in ordinal name order: BenefitQuantityActiveHold, BenefitQuantityAvailable, CategoryCode,
    ''' SubcategoryCode. That matches the declaration order below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FoodBenefitBalanceObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class FoodBenefitBalanceObject
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' Decimal keeps a quantity such as 1.5 exact rather than as a binary fraction. Being
        ''' non-nullable, it reads 0 both when the sender wrote 0 and when the element was absent.
        ''' </summary>
        Private BenefitQuantityActiveHoldField As Decimal
        
        ''' <summary>
        ''' Independent of BenefitQuantityActiveHold. Nothing here subtracts one from the other or
        ''' checks that either is non-negative, so any relation between them comes from the sender.
        ''' </summary>
        Private BenefitQuantityAvailableField As Decimal
        
        ''' <summary>
        ''' A String, so leading zeros in a code survive. Nothing is serialized as a nil element and
        ''' an empty string as an empty element, and a reader sees these two cases differently.
        ''' </summary>
        Private CategoryCodeField As String
        
        ''' <summary>
        ''' Only meaningful together with CategoryCode. Matching this entry against another object's
        ''' entry, such as a CardPresentUniqueIssuanceDetails item, means comparing both code
        ''' strings.
        ''' </summary>
        Private SubcategoryCodeField As String
        
        '''<summary>
        '''Gets or sets the BenefitQuantityActiveHold value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitQuantityActiveHold() As Decimal
            Get
                Return Me.BenefitQuantityActiveHoldField
            End Get
            Set
                ' A negative or fractional value is stored as given; the setter applies no range
                ' check.
                Me.BenefitQuantityActiveHoldField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitQuantityAvailable value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitQuantityAvailable() As Decimal
            Get
                Return Me.BenefitQuantityAvailableField
            End Get
            Set
                Me.BenefitQuantityAvailableField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryCode() As String
            Get
                Return Me.CategoryCodeField
            End Get
            Set
                Me.CategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryCode() As String
            Get
                Return Me.SubcategoryCodeField
            End Get
            Set
                Me.SubcategoryCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries one quantity with its category and subcategory codes plus their long descriptions.
    ''' Members serialize in the order BenefitQuantity, CategoryCode, CategoryLongDescription,
    ''' SubcategoryCode, SubcategoryLongDescription. It shares codes and a quantity with
    ''' CardPresentUniqueIssuanceDetails but has its own contract name, so the two cannot stand in
    ''' for each other in an array typed for the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UniqueIssuanceObjectDetailObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class UniqueIssuanceObjectDetailObject
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' A single quantity, unlike the available and on-hold pair in FoodBenefitBalanceObject. It
        ''' reads 0 when the element is missing.
        ''' </summary>
        Private BenefitQuantityField As Decimal
        
        Private CategoryCodeField As String
        
        ''' <summary>
        ''' The description travels beside the code, and the setters keep them unrelated. Updating
        ''' CategoryCode leaves this text unchanged unless it is set as well.
        ''' </summary>
        Private CategoryLongDescriptionField As String
        
        Private SubcategoryCodeField As String
        
        ''' <summary>
        ''' The same pairing applies to the subcategory: code and description are assigned
        ''' separately and never checked against each other.
        ''' </summary>
        Private SubcategoryLongDescriptionField As String
        
        '''<summary>
        '''Gets or sets the BenefitQuantity value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitQuantity() As Decimal
            Get
                Return Me.BenefitQuantityField
            End Get
            Set
                Me.BenefitQuantityField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryCode() As String
            Get
                Return Me.CategoryCodeField
            End Get
            Set
                Me.CategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryLongDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryLongDescription() As String
            Get
                Return Me.CategoryLongDescriptionField
            End Get
            Set
                Me.CategoryLongDescriptionField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryCode() As String
            Get
                Return Me.SubcategoryCodeField
            End Get
            Set
                Me.SubcategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryLongDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryLongDescription() As String
            Get
                Return Me.SubcategoryLongDescriptionField
            End Get
            Set
                Me.SubcategoryLongDescriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A single redemption line. It holds requested, approved, paid, deducted, discount and
    ''' recoupment figures, product codes, category codes alongside their Original counterparts, and
    ''' a benefit period. With no Order values, elements follow ordinal name order. For example,
    ''' BenefitUnitDescription comes before BenefitsDeducted because uppercase U sorts ahead of
    ''' lowercase s. The fields below are declared in that same order, which helps when comparing
    ''' against captured XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RedemptionDetailObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class RedemptionDetailObject
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' Every amount and quantity on this class is a separate Decimal, and the class computes
        ''' none from another. Totals or differences, such as requested minus approved, must be
        ''' derived by the caller.
        ''' </summary>
        Private ApprovedItemAmountField As Decimal
        
        ''' <summary>
        ''' Non-nullable, so an omitted approved quantity arrives as 0, the same as an explicit
        ''' zero.
        ''' </summary>
        Private ApprovedQuantityField As Decimal
        
        ''' <summary>
        ''' As on BenefitBalance, these dates read DateTime.MinValue when missing and carry their
        ''' DateTimeKind onto the wire.
        ''' </summary>
        Private BenefitBeginDateField As Date
        
        Private BenefitEndDateField As Date
        
        Private BenefitUnitDescriptionField As String
        
        ''' <summary>
        ''' The plural spelling is part of the wire contract. Renaming it to match the other Benefit
        ''' members would change both the element name and its position in the sort.
        ''' </summary>
        Private BenefitsDeductedField As Decimal
        
        Private CategoryCodeField As String
        
        ''' <summary>
        ''' Held apart from CategoryCode so one line can carry both a current and an original code.
        ''' Neither setter copies one value into the other.
        ''' </summary>
        Private CategoryCodeOriginalField As String
        
        Private CategoryLongDescriptionField As String
        
        ''' <summary>
        ''' Numeric identifiers such as ClinicID and LineItemID are Decimals, which hold up to 28
        ''' significant digits exactly, while LocalAgencyID is text. Converting ClinicID with CInt
        ''' throws OverflowException for values beyond Integer.MaxValue.
        ''' </summary>
        Private ClinicIDField As Decimal
        
        Private DiscountAmountField As Decimal
        
        ''' <summary>
        ''' A free-form String; nothing in this class limits which action codes are accepted.
        ''' </summary>
        Private ItemActionCodeField As String
        
        Private LineItemIDField As Decimal
        
        Private LocalAgencyIDField As String
        
        ''' <summary>
        ''' The property name is used verbatim as the element name. XML names are case-sensitive, so
        ''' the casing must stay as it is for peers to match.
        ''' </summary>
        Private NTEAmountField As Decimal
        
        Private OriginalAmountField As Decimal
        
        ''' <summary>
        ''' Nullable, so a line with no package size differs from a size of 0. Test HasValue before
        ''' arithmetic: Nothing passes through lifted operators, so PackageSize * 2 is Nothing when
        ''' no size was sent.
        ''' </summary>
        Private PackageSizeField As Global.System.Nullable(Of Decimal)
        
        Private PaidAmountField As Decimal
        
        ''' <summary>
        ''' Stored as received, with no sign convention enforced, so a negative figure passes
        ''' through unchanged.
        ''' </summary>
        Private RecoupmentAmountField As Decimal
        
        Private RequestedAmountField As Decimal
        
        Private RequestedQuantityField As Decimal
        
        Private SubcategoryCodeField As String
        
        ''' <summary>
        ''' Paired with SubcategoryCode the same way CategoryCodeOriginal pairs with CategoryCode.
        ''' </summary>
        Private SubcategoryCodeOriginalField As String
        
        Private SubcategoryLongDescriptionField As String
        
        ''' <summary>
        ''' A Decimal here but a Long on BenefitBalance. Copying a BenefitBalance value into this
        ''' field widens without loss, for example 123 becomes 123D. The reverse direction needs a
        ''' narrowing conversion.
        ''' </summary>
        Private UniqueBenefitIDField As Global.System.Nullable(Of Decimal)
        
        ''' <summary>
        ''' Kept as a String so leading zeros in product codes survive; a numeric type would drop
        ''' them.
        ''' </summary>
        Private UpcPluCodeField As String
        
        ''' <summary>
        ''' A String here, while GetWarehouseAuthorizationDetailObject types the same name as
        ''' Integer. Moving a value across means parsing: Integer.Parse("12") gives 12, and
        ''' non-numeric text throws FormatException.
        ''' </summary>
        Private UpcPluDataLengthField As String
        
        Private UpcPluDescriptionField As String
        
        '''<summary>
        '''Gets or sets the ApprovedItemAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ApprovedItemAmount() As Decimal
            Get
                Return Me.ApprovedItemAmountField
            End Get
            Set
                Me.ApprovedItemAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the ApprovedQuantity value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ApprovedQuantity() As Decimal
            Get
                Return Me.ApprovedQuantityField
            End Get
            Set
                Me.ApprovedQuantityField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitBeginDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitBeginDate() As Date
            Get
                Return Me.BenefitBeginDateField
            End Get
            Set
                Me.BenefitBeginDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitEndDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitEndDate() As Date
            Get
                Return Me.BenefitEndDateField
            End Get
            Set
                Me.BenefitEndDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitUnitDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitUnitDescription() As String
            Get
                Return Me.BenefitUnitDescriptionField
            End Get
            Set
                Me.BenefitUnitDescriptionField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitsDeducted value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitsDeducted() As Decimal
            Get
                Return Me.BenefitsDeductedField
            End Get
            Set
                Me.BenefitsDeductedField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryCode() As String
            Get
                Return Me.CategoryCodeField
            End Get
            Set
                Me.CategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryCodeOriginal value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryCodeOriginal() As String
            Get
                Return Me.CategoryCodeOriginalField
            End Get
            Set
                Me.CategoryCodeOriginalField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryLongDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryLongDescription() As String
            Get
                Return Me.CategoryLongDescriptionField
            End Get
            Set
                Me.CategoryLongDescriptionField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the ClinicID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClinicID() As Decimal
            Get
                Return Me.ClinicIDField
            End Get
            Set
                Me.ClinicIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the DiscountAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DiscountAmount() As Decimal
            Get
                Return Me.DiscountAmountField
            End Get
            Set
                Me.DiscountAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the ItemActionCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ItemActionCode() As String
            Get
                Return Me.ItemActionCodeField
            End Get
            Set
                Me.ItemActionCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the LineItemID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LineItemID() As Decimal
            Get
                Return Me.LineItemIDField
            End Get
            Set
                Me.LineItemIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the LocalAgencyID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LocalAgencyID() As String
            Get
                Return Me.LocalAgencyIDField
            End Get
            Set
                Me.LocalAgencyIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the NTEAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NTEAmount() As Decimal
            Get
                Return Me.NTEAmountField
            End Get
            Set
                Me.NTEAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the OriginalAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginalAmount() As Decimal
            Get
                Return Me.OriginalAmountField
            End Get
            Set
                Me.OriginalAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the PackageSize value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackageSize() As Global.System.Nullable(Of Decimal)
            Get
                Return Me.PackageSizeField
            End Get
            Set
                Me.PackageSizeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the PaidAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PaidAmount() As Decimal
            Get
                Return Me.PaidAmountField
            End Get
            Set
                Me.PaidAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the RecoupmentAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RecoupmentAmount() As Decimal
            Get
                Return Me.RecoupmentAmountField
            End Get
            Set
                Me.RecoupmentAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the RequestedAmount value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RequestedAmount() As Decimal
            Get
                Return Me.RequestedAmountField
            End Get
            Set
                Me.RequestedAmountField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the RequestedQuantity value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RequestedQuantity() As Decimal
            Get
                Return Me.RequestedQuantityField
            End Get
            Set
                Me.RequestedQuantityField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryCode() As String
            Get
                Return Me.SubcategoryCodeField
            End Get
            Set
                Me.SubcategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryCodeOriginal value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryCodeOriginal() As String
            Get
                Return Me.SubcategoryCodeOriginalField
            End Get
            Set
                Me.SubcategoryCodeOriginalField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryLongDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryLongDescription() As String
            Get
                Return Me.SubcategoryLongDescriptionField
            End Get
            Set
                Me.SubcategoryLongDescriptionField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UniqueBenefitID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UniqueBenefitID() As Global.System.Nullable(Of Decimal)
            Get
                Return Me.UniqueBenefitIDField
            End Get
            Set
                Me.UniqueBenefitIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UpcPluCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UpcPluCode() As String
            Get
                Return Me.UpcPluCodeField
            End Get
            Set
                Me.UpcPluCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UpcPluDataLength value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UpcPluDataLength() As String
            Get
                Return Me.UpcPluDataLengthField
            End Get
            Set
                Me.UpcPluDataLengthField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UpcPluDescription value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UpcPluDescription() As String
            Get
                Return Me.UpcPluDescriptionField
            End Get
            Set
                Me.UpcPluDescriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds authorization detail for one card and product code within a benefit period. It is the
    ''' only class in this namespace whose data members set Order. After any base-class members,
    ''' members without Order are written first, then ordered ones in ascending Order regardless of
    ''' name. So CardNumber leads, followed by BenefitBeginDate (1) through
    ''' AuthorizationQuantityOriginal (8). A new member needs an Order that puts it where peers
    ''' expect it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetWarehouseAuthorizationDetailObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class GetWarehouseAuthorizationDetailObject
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' This field has no Order, which is why CardNumber is written first. Giving it Order:=0
        ''' would keep it first. With Order:=1 it would tie with BenefitBeginDate, and ties break by
        ''' name, so CardNumber would move to second place.
        ''' </summary>
        Private CardNumberField As String
        
        ''' <summary>
        ''' Order 1 and Order 2 fix these dates ahead of the product code data, even though the
        ''' names would otherwise sort after nothing in particular.
        ''' </summary>
        Private BenefitBeginDateField As Date
        
        Private BenefitEndDateField As Date
        
        ''' <summary>
        ''' A String, so the product code keeps leading zeros exactly as sent.
        ''' </summary>
        Private UpcPluDataField As String
        
        ''' <summary>
        ''' An Integer, so an absent element reads 0. RedemptionDetailObject keeps the same-named
        ''' value as a String.
        ''' </summary>
        Private UpcPluDataLengthField As Integer
        
        ''' <summary>
        ''' The identifiers are kept as Strings, so they are sent and compared exactly as given,
        ''' including any padding or leading zeros.
        ''' </summary>
        Private WICMISAccountIDField As String
        
        Private WICMISVendorIDField As String
        
        ''' <summary>
        ''' Available and Original are independent Decimals. Nothing here keeps Available at or
        ''' below Original, or relates either to the reply's AuthorizationQuantity.
        ''' </summary>
        Private AuthorizationQuantityAvailableField As Decimal
        
        Private AuthorizationQuantityOriginalField As Decimal
        
        '''<summary>
        '''Gets or sets the CardNumber value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                Me.CardNumberField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitBeginDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=1)>  _
        Public Property BenefitBeginDate() As Date
            Get
                ' Returned as stored. If the element was missing, this is DateTime.MinValue.
                Return Me.BenefitBeginDateField
            End Get
            Set
                Me.BenefitBeginDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitEndDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public Property BenefitEndDate() As Date
            Get
                Return Me.BenefitEndDateField
            End Get
            Set
                Me.BenefitEndDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UpcPluData value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=3)>  _
        Public Property UpcPluData() As String
            Get
                Return Me.UpcPluDataField
            End Get
            Set
                Me.UpcPluDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UpcPluDataLength value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=4)>  _
        Public Property UpcPluDataLength() As Integer
            Get
                Return Me.UpcPluDataLengthField
            End Get
            Set
                Me.UpcPluDataLengthField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the WICMISAccountID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=5)>  _
        Public Property WICMISAccountID() As String
            Get
                Return Me.WICMISAccountIDField
            End Get
            Set
                Me.WICMISAccountIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the WICMISVendorID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=6)>  _
        Public Property WICMISVendorID() As String
            Get
                Return Me.WICMISVendorIDField
            End Get
            Set
                Me.WICMISVendorIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the AuthorizationQuantityAvailable value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=7)>  _
        Public Property AuthorizationQuantityAvailable() As Decimal
            Get
                Return Me.AuthorizationQuantityAvailableField
            End Get
            Set
                Me.AuthorizationQuantityAvailableField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the AuthorizationQuantityOriginal value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=8)>  _
        Public Property AuthorizationQuantityOriginal() As Decimal
            Get
                Return Me.AuthorizationQuantityOriginalField
            End Get
            Set
                Me.AuthorizationQuantityOriginalField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One issuance for a benefit period, stamped with an issuing site and a last-update time,
    ''' carrying its quantities as CardPresentUniqueIssuanceDetails items. CardPresentResult holds
    ''' an array of these. Members serialize as BenefitBeginDate, BenefitEndDate, IssuingSiteID,
    ''' LastBenefitUpdateTime, UniqueIssuanceObjectDetails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CardPresentUniqueIssuance", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class CardPresentUniqueIssuance
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        Private BenefitBeginDateField As Date
        
        Private BenefitEndDateField As Date
        
        ''' <summary>
        ''' An Integer ID that reads 0 when the element is absent, so a received 0 may mean either
        ''' an explicit value or no value.
        ''' </summary>
        Private IssuingSiteIDField As Integer
        
        ''' <summary>
        ''' A non-nullable timestamp. As with the date fields, a missing value means
        ''' DateTime.MinValue, and its DateTimeKind decides whether a zone marker is written.
        ''' </summary>
        Private LastBenefitUpdateTimeField As Date
        
        ''' <summary>
        ''' The wrapper element takes the property name, UniqueIssuanceObjectDetails. Each item
        ''' inside is written as a CardPresentUniqueIssuanceDetails element in the universal2014
        ''' namespace, taken from that class's contract name. Changing the property name or the
        ''' item's DataContract Name changes the XML.
        ''' </summary>
        Private UniqueIssuanceObjectDetailsField() As CardPresentUniqueIssuanceDetails
        
        '''<summary>
        '''Gets or sets the BenefitBeginDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitBeginDate() As Date
            Get
                Return Me.BenefitBeginDateField
            End Get
            Set
                Me.BenefitBeginDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the BenefitEndDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitEndDate() As Date
            Get
                Return Me.BenefitEndDateField
            End Get
            Set
                Me.BenefitEndDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the IssuingSiteID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssuingSiteID() As Integer
            Get
                Return Me.IssuingSiteIDField
            End Get
            Set
                Me.IssuingSiteIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the LastBenefitUpdateTime value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastBenefitUpdateTime() As Date
            Get
                Return Me.LastBenefitUpdateTimeField
            End Get
            Set
                Me.LastBenefitUpdateTimeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UniqueIssuanceObjectDetails value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UniqueIssuanceObjectDetails() As CardPresentUniqueIssuanceDetails()
            Get
                Return Me.UniqueIssuanceObjectDetailsField
            End Get
            Set
                ' Stores the reference without copying, so the caller's array and this object stay
                ' linked.
                Me.UniqueIssuanceObjectDetailsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Quantity plus category and subcategory codes for one line of a CardPresentUniqueIssuance.
    ''' Unlike UniqueIssuanceObjectDetailObject, it has no long descriptions, so display text is not
    ''' available from this object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CardPresentUniqueIssuanceDetails", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class CardPresentUniqueIssuanceDetails
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' Decimal so fractional quantities stay exact. A missing element reads 0.
        ''' </summary>
        Private BenefitQuantityField As Decimal
        
        Private CategoryCodeField As String
        
        Private SubcategoryCodeField As String
        
        '''<summary>
        '''Gets or sets the BenefitQuantity value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BenefitQuantity() As Decimal
            Get
                Return Me.BenefitQuantityField
            End Get
            Set
                Me.BenefitQuantityField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryCode() As String
            Get
                Return Me.CategoryCodeField
            End Get
            Set
                Me.CategoryCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the SubcategoryCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SubcategoryCode() As String
            Get
                Return Me.SubcategoryCodeField
            End Get
            Set
                Me.SubcategoryCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Top-level card-present reply. It holds a MessageHeaderObject, card and hot-card status
    ''' fields, a household ID, a PIN activity code, an optional replacement date, and issuances
    ''' nested two levels deep. Unlike the five reply classes below, it derives from BaseDataObject
    ''' and declares no ExtensionData of its own. Wire order is CardHotCardReason,
    ''' CardPresentTraceNumber, HotCardUpdateDateTime, HouseholdID, LastCardUpdateTime,
    ''' MessageHeader, PINActivityCode, ReplacementAllowedDate, UniqueIssuanceObjects.
    ''' HotCardUpdateDateTime precedes HouseholdID because t sorts before u.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CardPresentResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class CardPresentResult
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        ''' <summary>
        ''' An Integer code, so an absent element and an explicit 0 read the same. This class
        ''' assigns no meaning to any particular number.
        ''' </summary>
        Private CardHotCardReasonField As Integer
        
        ''' <summary>
        ''' Text rather than a number, so any leading zeros in the trace value are kept.
        ''' </summary>
        Private CardPresentTraceNumberField As String
        
        ''' <summary>
        ''' Non-nullable, so an unset hot-card time reads DateTime.MinValue rather than Nothing.
        ''' </summary>
        Private HotCardUpdateDateTimeField As Date
        
        Private HouseholdIDField As String
        
        Private LastCardUpdateTimeField As Date
        
        ''' <summary>
        ''' A reference to a MessageHeaderObject, written as a nested element. Nothing becomes a nil
        ''' element, so code reading the header should check for Nothing first.
        ''' </summary>
        Private MessageHeaderField As MessageHeaderObject
        
        Private PINActivityCodeField As String
        
        ''' <summary>
        ''' Nullable, unlike HotCardUpdateDateTime and LastCardUpdateTime. A missing value here
        ''' reads Nothing and is tested with HasValue, whereas the other two read DateTime.MinValue
        ''' and must be compared against that.
        ''' </summary>
        Private ReplacementAllowedDateField As Global.System.Nullable(Of Date)
        
        ''' <summary>
        ''' Top of the nesting from CardPresentResult to CardPresentUniqueIssuance to
        ''' CardPresentUniqueIssuanceDetails. Either array level can be Nothing or empty, so loops
        ''' reaching the details should guard each level.
        ''' </summary>
        Private UniqueIssuanceObjectsField() As CardPresentUniqueIssuance
        
        '''<summary>
        '''Gets or sets the CardHotCardReason value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardHotCardReason() As Integer
            Get
                Return Me.CardHotCardReasonField
            End Get
            Set
                Me.CardHotCardReasonField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CardPresentTraceNumber value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardPresentTraceNumber() As String
            Get
                Return Me.CardPresentTraceNumberField
            End Get
            Set
                Me.CardPresentTraceNumberField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the HotCardUpdateDateTime value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HotCardUpdateDateTime() As Date
            Get
                Return Me.HotCardUpdateDateTimeField
            End Get
            Set
                Me.HotCardUpdateDateTimeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the HouseholdID value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HouseholdID() As String
            Get
                Return Me.HouseholdIDField
            End Get
            Set
                Me.HouseholdIDField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the LastCardUpdateTime value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastCardUpdateTime() As Date
            Get
                Return Me.LastCardUpdateTimeField
            End Get
            Set
                Me.LastCardUpdateTimeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the PINActivityCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PINActivityCode() As String
            Get
                Return Me.PINActivityCodeField
            End Get
            Set
                Me.PINActivityCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the ReplacementAllowedDate value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReplacementAllowedDate() As Global.System.Nullable(Of Date)
            Get
                Return Me.ReplacementAllowedDateField
            End Get
            Set
                Me.ReplacementAllowedDateField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the UniqueIssuanceObjects value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UniqueIssuanceObjects() As CardPresentUniqueIssuance()
            Get
                Return Me.UniqueIssuanceObjectsField
            End Get
            Set
                ' The array is shared with the caller after assignment; no copy is taken.
                Me.UniqueIssuanceObjectsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one cardholder: card number, optional birth date, several code fields, and nested
    ''' CardholderNameObject and CardholderMailingAddressObject parts. Serialized order is
    ''' CardNumber, DateOfBirth, Gender, LanguageCode, MailingAddress, Name, PhoneNumber,
    ''' ReasonCode, Relationship, StatusCode, TypeCode. ReasonCode comes before Relationship because
    ''' a sorts before l.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CardholderObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class CardholderObject
        Inherits TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.crossroads.BaseDataObject
        
        Private CardNumberField As String
        
        ''' <summary>
        ''' Nullable, so an unknown birth date travels as a nil element instead of
        ''' DateTime.MinValue.
        ''' </summary>
        Private DateOfBirthField As Global.System.Nullable(Of Date)
        
        Private GenderField As String
        
        Private LanguageCodeField As String
        
        ''' <summary>
        ''' A nested object reference. Assignment shares the instance, so later edits to the
        ''' assigned address object also change what this cardholder serializes.
        ''' </summary>
        Private MailingAddressField As CardholderMailingAddressObject
        
        ''' <summary>
        ''' The property is called Name, so its XML element is Name, while the CardholderNameObject
        ''' type decides the elements nested inside it.
        ''' </summary>
        Private NameField As CardholderNameObject
        
        ''' <summary>
        ''' Kept as a String so formatting characters and leading zeros survive; nothing here
        ''' validates its shape.
        ''' </summary>
        Private PhoneNumberField As String
        
        Private ReasonCodeField As String
        
        Private RelationshipField As String
        
        ''' <summary>
        ''' StatusCode, ReasonCode and TypeCode are independent strings; setting one never updates
        ''' another.
        ''' </summary>
        Private StatusCodeField As String
        
        Private TypeCodeField As String
        
        '''<summary>
        '''Gets or sets the CardNumber value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                Me.CardNumberField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the DateOfBirth value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DateOfBirth() As Global.System.Nullable(Of Date)
            Get
                Return Me.DateOfBirthField
            End Get
            Set
                Me.DateOfBirthField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the Gender value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Gender() As String
            Get
                Return Me.GenderField
            End Get
            Set
                Me.GenderField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the LanguageCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LanguageCode() As String
            Get
                Return Me.LanguageCodeField
            End Get
            Set
                Me.LanguageCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MailingAddress value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MailingAddress() As CardholderMailingAddressObject
            Get
                Return Me.MailingAddressField
            End Get
            Set
                Me.MailingAddressField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the Name value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As CardholderNameObject
            Get
                Return Me.NameField
            End Get
            Set
                Me.NameField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the PhoneNumber value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PhoneNumber() As String
            Get
                Return Me.PhoneNumberField
            End Get
            Set
                Me.PhoneNumberField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the ReasonCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReasonCode() As String
            Get
                Return Me.ReasonCodeField
            End Get
            Set
                Me.ReasonCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the Relationship value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Relationship() As String
            Get
                Return Me.RelationshipField
            End Get
            Set
                Me.RelationshipField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the StatusCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StatusCode() As String
            Get
                Return Me.StatusCodeField
            End Get
            Set
                Me.StatusCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the TypeCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TypeCode() As String
            Get
                Return Me.TypeCodeField
            End Get
            Set
                Me.TypeCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A reply carrying only a MessageHeaderObject. It derives straight from Object and implements
    ''' IExtensibleDataObject instead of inheriting BaseDataObject. During deserialization, elements
    ''' it does not recognise are kept in ExtensionData and written back out if the same instance is
    ''' serialized again.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddCardholderCardResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class AddCardholderCardResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Not a DataMember itself; the serializer fills and reads it through the
        ''' IExtensibleDataObject interface. Copying only MessageHeader into a new instance drops
        ''' whatever unknown elements this holds.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The only data member, so the serialized body is this single MessageHeader element plus
        ''' any extension content.
        ''' </summary>
        Private MessageHeaderField As MessageHeaderObject
        
        ''' <summary>
        ''' Bound to the interface member through Implements, which is how the serializer finds it.
        ''' The property name itself is never written as an element.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as AddCardholderCardResult, a MessageHeader plus round-tripped unknown content in
    ''' ExtensionData, under the contract name AddUpdateBenefitsResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddUpdateBenefitsResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class AddUpdateBenefitsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Nothing on a newly constructed instance, so a reply built in code carries no extra
        ''' elements.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Another header-only reply, named AddEBAResult on the wire, with the same extension-data
    ''' handling.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddEBAResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class AddEBAResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the same members as the other three header-only replies and is told apart from them by
    ''' its contract name, AddUpdatePinResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AddUpdatePinResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class AddUpdatePinResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to a warehouse authorization request. It carries an AuthorizationCode, one
    ''' AuthorizationQuantity, the CardNumber and a MessageHeader, written in that alphabetical
    ''' order, plus unknown elements kept in ExtensionData. It holds a single quantity, whereas
    ''' GetWarehouseAuthorizationDetailObject carries available and original quantities and fixes
    ''' its element order with Order values that this class does not use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RequestWarehouseAuthorizationResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class RequestWarehouseAuthorizationResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A String, so a reply without a code arrives as Nothing; check for it before use.
        ''' </summary>
        Private AuthorizationCodeField As String
        
        ''' <summary>
        ''' Decimal defaulting to 0, so a reply missing this element reads the same as an
        ''' authorization of zero.
        ''' </summary>
        Private AuthorizationQuantityField As Decimal
        
        ''' <summary>
        ''' CardNumber also appears on GetWarehouseAuthorizationDetailObject. The objects are
        ''' independent, and any matching between them is done by comparing these strings.
        ''' </summary>
        Private CardNumberField As String
        
        ''' <summary>
        ''' Serialized last here because M sorts after A and C; Nothing becomes a nil element.
        ''' </summary>
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the AuthorizationCode value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthorizationCode() As String
            Get
                Return Me.AuthorizationCodeField
            End Get
            Set
                Me.AuthorizationCodeField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the AuthorizationQuantity value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthorizationQuantity() As Decimal
            Get
                Return Me.AuthorizationQuantityField
            End Get
            Set
                Me.AuthorizationQuantityField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the CardNumber value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                Me.CardNumberField = value
            End Set
        End Property
        
        '''<summary>
        '''Gets or sets the MessageHeader value.
        '''</summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
End Namespace
