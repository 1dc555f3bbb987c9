' Holds one benefit-history record exchanged with the service as a data contract. It carries
' transaction, card, household, clinic, agency, user and workstation identifiers, a message
' timestamp, and an array of UniqueIssuanceObject entries. Each data member is a property over a
' private field with no validation, so any value the serializer or a caller supplies is stored as
' given. GetBenefitHistoryResult keeps an array of these records in its UniqueIssuanceObjects
' member. Elements the contract does not know are kept in ExtensionData, so a read-modify-write
' cycle sends them back unchanged.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="BenefitHistoryObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class BenefitHistoryObject
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    ''' <summary>
    ''' NonSerialized keeps this field out of Serializable-style formatter output.
    ''' DataContractSerializer reaches it through the IExtensibleDataObject interface instead: it
    ''' fills the field with unrecognized elements on read and writes them out again on write.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets a Serializable-style formatter read a stream that lacks this field
    ''' without throwing. The field then keeps its default value, which is Nothing for a String.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActionCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BenefitReasonCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardNumberField As String
    
    ''' <summary>
    ''' Nullable Decimal, so Nothing can mean no clinic was supplied. The non-nullable Date below
    ''' has no such state.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ClinicIDField As Decimal?
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HouseholdIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InitiatingUserIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private LocalAgencyIDField As String
    
    ''' <summary>
    ''' Plain Date: if a reply omits this element, the field stays at Date.MinValue. Callers cannot
    ''' tell a missing timestamp from one set to that value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageDatetimeField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TransactionTypeCodeField As String
    
    ''' <summary>
    ''' Array of nested issuance records. Nothing is written as a nil element and an empty array as
    ''' an empty element, so the two states differ on the wire.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniqueIssuanceObjectsField() As UniqueIssuanceObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniqueTransactionIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UsernameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private WorkstationIDField As String
    
    ''' <summary>
    ''' Browsable(False) hides this member from designers and property grids. To keep unknown data
    ''' across a round trip, leave it unchanged between reading and writing the object.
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
    ''' No Order is given, so DataContractSerializer writes members in ordinal name order, and
    ''' ActionCode comes first. IsRequired defaults to False, so a missing element never fails
    ''' deserialization. Renaming a property changes both its element name and its position.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ActionCode() As String
        Get
            Return Me.ActionCodeField
        End Get
        Set
            Me.ActionCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BenefitReasonCode() As String
        Get
            Return Me.BenefitReasonCodeField
        End Get
        Set
            Me.BenefitReasonCodeField = value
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
    Public Property ClinicID() As Decimal?
        Get
            ' Returns Nothing when no clinic ID was set or received. Check HasValue first, because
            ' reading Value on Nothing throws InvalidOperationException.
            Return Me.ClinicIDField
        End Get
        Set
            Me.ClinicIDField = value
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
    Public Property LocalAgencyID() As String
        Get
            Return Me.LocalAgencyIDField
        End Get
        Set
            Me.LocalAgencyIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' EmitDefaultValue is left at True, so an unset Date.MinValue is still written out rather than
    ''' omitted.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MessageDatetime() As Date
        Get
            Return Me.MessageDatetimeField
        End Get
        Set
            Me.MessageDatetimeField = value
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
    Public Property UniqueIssuanceObjects() As UniqueIssuanceObject()
        Get
            ' Returns the stored array itself, not a copy. Changing its elements through the
            ' returned reference changes this object.
            Return Me.UniqueIssuanceObjectsField
        End Get
        Set
            ' Stores the caller's array reference directly, so later changes the caller makes to
            ' that array show up here too.
            Me.UniqueIssuanceObjectsField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UniqueTransactionID() As String
        Get
            Return Me.UniqueTransactionIDField
        End Get
        Set
            Me.UniqueTransactionIDField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Username() As String
        Get
            Return Me.UsernameField
        End Get
        Set
            Me.UsernameField = value
        End Set
    End Property
    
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
