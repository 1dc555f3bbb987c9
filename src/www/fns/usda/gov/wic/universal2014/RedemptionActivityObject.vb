' Records one redemption transaction as a data contract. It holds institution, acceptor and
' terminal IDs; card and household; four amounts; four timestamps; transaction and message codes;
' a set of POSDataCode strings; trace and peer-group numbers; and an array of
' RedemptionDetailObject line items. It is the item type of
' GetRedemptionHistoryResult.Redemptions. Each property passes straight through to its field, so
' nothing ties the amounts together or checks the details against them. Every numeric and date
' member except MessageReasonCode is non-nullable, so a missing element reads back as zero or
' Date.MinValue rather than as absent.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RedemptionActivityObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class RedemptionActivityObject
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    ''' <summary>
    ''' Not written by Serializable-style formatters. DataContractSerializer fills it with unknown
    ''' elements and writes them back, so unrecognized redemption data survives a round trip.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' AcquiringInstitutionID is a Decimal while ForwardingInstitutionID is a String. Moving a
    ''' value between the two needs an explicit conversion.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AcquiringInstitutionIDField As Decimal
    
    ''' <summary>
    ''' BusinessDate, HostDateTime, LocalDateTime and SettlementDate are all non-nullable Date. Each
    ''' stays at Date.MinValue when its element is missing, so compare against that value before
    ''' using one as a real date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BusinessDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardAcceptorIDCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardAcceptorTerminalIDCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardNumberField As String
    
    ''' <summary>
    ''' A missing DiscountAmount reads as 0, the same as an explicit zero discount.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DiscountAmountField As Decimal
    
    ''' <summary>
    ''' Stored independently of OriginalEBTTransactionID; nothing here checks that one refers to the
    ''' other or that either is present.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EBTTransactionIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ForwardingInstitutionIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HostDateTimeField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HouseholdIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InitiatingUserIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocalDateTimeField As Date
    
    ''' <summary>
    ''' The only nullable numeric member. Nothing means no message reason code was supplied or it
    ''' was nil.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageReasonCodeField As Short?
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OriginalEBTTransactionIDField As String
    
    ''' <summary>
    ''' Each POSDataCode field is free text mapped to its own element. None is limited to a code set
    ''' or validated here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardCaptureCapabilityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardDataInputCapabilityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardDataInputModeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardDataOutputCapabilityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardPresentField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardholderAuthenticationCapabilityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardholderAuthenticationEntityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardholderAuthenticationMethodField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeCardholderPresentField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeOperatingEnvironmentField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodePinCaptureCapabilityField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private POSDataCodeTerminalOutputCapabilityField As String
    
    ''' <summary>
    ''' Integer field, so an absent PeerGroupID element reads as 0.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PeerGroupIDField As Integer
    
    ''' <summary>
    ''' Line-item array. It is Nothing if the element is missing or nil, and its items are never
    ''' summed or compared with the amount fields in this class.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RedemptionDetailsField() As RedemptionDetailObject
    
    ''' <summary>
    ''' RequestedAmount and SettledAmount are stored separately, and no rule here makes
    ''' SettledAmount at most RequestedAmount.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RequestedAmountField As Decimal
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SettledAmountField As Decimal
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SettlementDateField As Date
    
    ''' <summary>
    ''' An omitted SystemTraceAuditNumber reads as 0, so 0 cannot serve as a "not set" marker.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SystemTraceAuditNumberField As Integer
    
    ''' <summary>
    ''' Any Decimal is accepted, including negative values, since nothing restricts the sign.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TotalAdjustmentsField As Decimal
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionReasonCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionTypeCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VendorIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private WorkstationIDField As String
    
    ''' <summary>
    ''' Browsable(False) keeps this out of property grids. The serializer uses it through
    ''' IExtensibleDataObject.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no Order values, members are written in case-sensitive ordinal name order. Uppercase
    ''' sorts before lowercase, so POSDataCodeCardPresent precedes
    ''' POSDataCodeCardholderAuthenticationCapability ('P' before 'h'). Likewise every POSDataCode
    ''' member precedes PeerGroupID ('O' before 'e'). The declarations here already follow that
    ''' order.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AcquiringInstitutionID() As Decimal
        Get
            Return Me.AcquiringInstitutionIDField
        End Get
        Set
            Me.AcquiringInstitutionIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BusinessDate() As Date
        Get
            ' Returns Date.MinValue if the business date was never set or received.
            Return Me.BusinessDateField
        End Get
        Set
            Me.BusinessDateField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CardAcceptorIDCode() As String
        Get
            Return Me.CardAcceptorIDCodeField
        End Get
        Set
            Me.CardAcceptorIDCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CardAcceptorTerminalIDCode() As String
        Get
            Return Me.CardAcceptorTerminalIDCodeField
        End Get
        Set
            Me.CardAcceptorTerminalIDCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CardNumber() As String
        Get
            Return Me.CardNumberField
        End Get
        Set
            Me.CardNumberField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DiscountAmount() As Decimal
        Get
            Return Me.DiscountAmountField
        End Get
        Set
            Me.DiscountAmountField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EBTTransactionID() As String
        Get
            Return Me.EBTTransactionIDField
        End Get
        Set
            Me.EBTTransactionIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ForwardingInstitutionID() As String
        Get
            Return Me.ForwardingInstitutionIDField
        End Get
        Set
            Me.ForwardingInstitutionIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property HostDateTime() As Date
        Get
            Return Me.HostDateTimeField
        End Get
        Set
            Me.HostDateTimeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property HouseholdID() As String
        Get
            Return Me.HouseholdIDField
        End Get
        Set
            Me.HouseholdIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property InitiatingUserID() As String
        Get
            Return Me.InitiatingUserIDField
        End Get
        Set
            Me.InitiatingUserIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property LocalDateTime() As Date
        Get
            Return Me.LocalDateTimeField
        End Get
        Set
            Me.LocalDateTimeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MessageReasonCode() As Short?
        Get
            ' HasValue is False when the code was absent or nil. Reading Value in that case throws
            ' InvalidOperationException.
            Return Me.MessageReasonCodeField
        End Get
        Set
            Me.MessageReasonCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OriginalEBTTransactionID() As String
        Get
            Return Me.OriginalEBTTransactionIDField
        End Get
        Set
            Me.OriginalEBTTransactionIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' A renamed property would change both its element name and its sorted position among the
    ''' POSDataCode members.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardCaptureCapability() As String
        Get
            Return Me.POSDataCodeCardCaptureCapabilityField
        End Get
        Set
            Me.POSDataCodeCardCaptureCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardDataInputCapability() As String
        Get
            Return Me.POSDataCodeCardDataInputCapabilityField
        End Get
        Set
            Me.POSDataCodeCardDataInputCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardDataInputMode() As String
        Get
            Return Me.POSDataCodeCardDataInputModeField
        End Get
        Set
            Me.POSDataCodeCardDataInputModeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardDataOutputCapability() As String
        Get
            Return Me.POSDataCodeCardDataOutputCapabilityField
        End Get
        Set
            Me.POSDataCodeCardDataOutputCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardPresent() As String
        Get
            Return Me.POSDataCodeCardPresentField
        End Get
        Set
            Me.POSDataCodeCardPresentField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardholderAuthenticationCapability() As String
        Get
            Return Me.POSDataCodeCardholderAuthenticationCapabilityField
        End Get
        Set
            Me.POSDataCodeCardholderAuthenticationCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardholderAuthenticationEntity() As String
        Get
            Return Me.POSDataCodeCardholderAuthenticationEntityField
        End Get
        Set
            Me.POSDataCodeCardholderAuthenticationEntityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardholderAuthenticationMethod() As String
        Get
            Return Me.POSDataCodeCardholderAuthenticationMethodField
        End Get
        Set
            Me.POSDataCodeCardholderAuthenticationMethodField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeCardholderPresent() As String
        Get
            Return Me.POSDataCodeCardholderPresentField
        End Get
        Set
            Me.POSDataCodeCardholderPresentField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeOperatingEnvironment() As String
        Get
            Return Me.POSDataCodeOperatingEnvironmentField
        End Get
        Set
            Me.POSDataCodeOperatingEnvironmentField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodePinCaptureCapability() As String
        Get
            Return Me.POSDataCodePinCaptureCapabilityField
        End Get
        Set
            Me.POSDataCodePinCaptureCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property POSDataCodeTerminalOutputCapability() As String
        Get
            Return Me.POSDataCodeTerminalOutputCapabilityField
        End Get
        Set
            Me.POSDataCodeTerminalOutputCapabilityField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property PeerGroupID() As Integer
        Get
            Return Me.PeerGroupIDField
        End Get
        Set
            Me.PeerGroupIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RedemptionDetails() As RedemptionDetailObject()
        Get
            ' Returns the stored array without copying, so edits to its items change this record's
            ' line items.
            Return Me.RedemptionDetailsField
        End Get
        Set
            ' Stores the caller's array reference as is. Nothing here recomputes any amount when
            ' the details change.
            Me.RedemptionDetailsField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RequestedAmount() As Decimal
        Get
            Return Me.RequestedAmountField
        End Get
        Set
            Me.RequestedAmountField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SettledAmount() As Decimal
        Get
            ' Returned unchanged; no arithmetic with DiscountAmount or TotalAdjustments happens
            ' here.
            Return Me.SettledAmountField
        End Get
        Set
            Me.SettledAmountField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SettlementDate() As Date
        Get
            ' Date.MinValue here can mean the settlement date was omitted, not that it was sent.
            Return Me.SettlementDateField
        End Get
        Set
            Me.SettlementDateField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SystemTraceAuditNumber() As Integer
        Get
            Return Me.SystemTraceAuditNumberField
        End Get
        Set
            Me.SystemTraceAuditNumberField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TotalAdjustments() As Decimal
        Get
            Return Me.TotalAdjustmentsField
        End Get
        Set
            Me.TotalAdjustmentsField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TransactionReasonCode() As String
        Get
            Return Me.TransactionReasonCodeField
        End Get
        Set
            Me.TransactionReasonCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TransactionTypeCode() As String
        Get
            Return Me.TransactionTypeCodeField
        End Get
        Set
            Me.TransactionTypeCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property VendorID() As String
        Get
            Return Me.VendorIDField
        End Get
        Set
            Me.VendorIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Last member in name order, so its element is written at the end of the record.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property WorkstationID() As String
        Get
            Return Me.WorkstationIDField
        End Get
        Set
            Me.WorkstationIDField = value
        End Set
    End Property
End Class
End Namespace
