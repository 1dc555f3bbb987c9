' Describes one card-history entry. It holds the card number and a replacement card number;
' action, status, type, reason and PIN activity codes; a nested CardholderNameObject;
' relationship, account ID and initiating user; and two dates. It is the item type of
' GetCardHistoryResult.SearchResults. Each property passes straight through to its field, so
' nothing here checks that the codes or card numbers agree with each other.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetCardHistorySearchResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class GetCardHistorySearchResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ActionCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardNumberField As String
    
    ''' <summary>
    ''' DateTimeLocalTransaction and EffectiveDate are non-nullable. An omitted element leaves
    ''' Date.MinValue, so code that filters or sorts by these dates should treat that value as
    ''' unset.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateTimeLocalTransactionField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EffectiveDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private InitiatingUserIDField As String
    
    ''' <summary>
    ''' Nested contract held by reference. Nothing here is serialized as a nil Name element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameField As CardholderNameObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PINActivityCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReasonCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RelationshipField As String
    
    ''' <summary>
    ''' Stored independently of CardNumber; no code here links the two numbers or validates either
    ''' one.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReplacementCardNumberField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private WICMISAccountIDField As String
    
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
    ''' Members are written in ordinal name order: ActionCode, CardNumber, DateTimeLocalTransaction,
    ''' EffectiveDate, InitiatingUserID, Name, PINActivityCode, ReasonCode, Relationship,
    ''' ReplacementCardNumber, StatusCode, TypeCode, WICMISAccountID. For example, ReasonCode
    ''' precedes Relationship because 'a' sorts before 'l'.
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
    Public Property CardNumber() As String
        Get
            Return Me.CardNumberField
        End Get
        Set
            Me.CardNumberField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateTimeLocalTransaction() As Date
        Get
            ' Returns the stored value unchanged. Its DateTimeKind is whatever deserialization
            ' produced, and no time-zone conversion happens here.
            Return Me.DateTimeLocalTransactionField
        End Get
        Set
            Me.DateTimeLocalTransactionField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EffectiveDate() As Date
        Get
            Return Me.EffectiveDateField
        End Get
        Set
            Me.EffectiveDateField = value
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
    
    ''' <summary>
    ''' The wire element name is Name, taken from this property, so renaming the property breaks
    ''' compatibility with the contract.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Name() As CardholderNameObject
        Get
            Return Me.NameField
        End Get
        Set
            Me.NameField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property PINActivityCode() As String
        Get
            ' Codes are held as free text; any string the service sends is accepted.
            Return Me.PINActivityCodeField
        End Get
        Set
            Me.PINActivityCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ReasonCode() As String
        Get
            Return Me.ReasonCodeField
        End Get
        Set
            Me.ReasonCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Relationship() As String
        Get
            Return Me.RelationshipField
        End Get
        Set
            Me.RelationshipField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ReplacementCardNumber() As String
        Get
            Return Me.ReplacementCardNumberField
        End Get
        Set
            Me.ReplacementCardNumberField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property StatusCode() As String
        Get
            Return Me.StatusCodeField
        End Get
        Set
            Me.StatusCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TypeCode() As String
        Get
            Return Me.TypeCodeField
        End Get
        Set
            Me.TypeCodeField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property WICMISAccountID() As String
        Get
            Return Me.WICMISAccountIDField
        End Get
        Set
            Me.WICMISAccountIDField = value
        End Set
    End Property
End Class
End Namespace
