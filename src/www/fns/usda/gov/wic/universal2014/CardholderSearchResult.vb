' Holds one match from a cardholder search: a nested CardholderObject plus the effective date,
' PINStatusCode and WICMISAccountID that go with it. GetCardholdersCardsResult returns an array of
' these, and each property simply stores and returns its field.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="CardholderSearchResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class CardholderSearchResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' The nested contract is held by reference. Nothing is written as a nil element and read back
    ''' as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardholderObjectField As CardholderObject
    
    ''' <summary>
    ''' Non-nullable, so an absent EffectiveDate element leaves Date.MinValue rather than signalling
    ''' that no date was sent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EffectiveDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PINStatusCodeField As String
    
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
    ''' Members are serialized in ordinal name order: CardholderObject, EffectiveDate,
    ''' PINStatusCode, WICMISAccountID. A new member is placed on the wire by its name, not by where
    ''' it sits in this file.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CardholderObject() As CardholderObject
        Get
            Return Me.CardholderObjectField
        End Get
        Set
            Me.CardholderObjectField = value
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
    Public Property PINStatusCode() As String
        Get
            Return Me.PINStatusCodeField
        End Get
        Set
            Me.PINStatusCodeField = value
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
