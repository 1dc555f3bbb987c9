' Defines the reply shape for a GetEbaDetails request: a MessageHeaderObject, a nested
' HeadOfHouseholdObject, and a status code, type code and WICMISAccountID stored as strings. There
' is no array member, so a reply carries a single WICMISAccountID value. Each property stores and
' returns its field unchanged.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetEbaDetailsResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class GetEbaDetailsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nested contract held by reference. Nothing round-trips as a nil element.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HeadOfHouseholdField As HeadOfHouseholdObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageHeaderField As MessageHeaderObject
    
    ''' <summary>
    ''' StatusCode and TypeCode are plain strings, so no range or format check happens on set or
    ''' during deserialization.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private StatusCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TypeCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private WICMISAccountIDField As String
    
    ''' <summary>
    ''' Keeps elements this contract does not declare. If the property is left untouched, a
    ''' read-modify-write cycle preserves them.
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
    ''' Serialized first, ahead of MessageHeader, StatusCode, TypeCode and WICMISAccountID, because
    ''' of ordinal name ordering.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property HeadOfHousehold() As HeadOfHouseholdObject
        Get
            Return Me.HeadOfHouseholdField
        End Get
        Set
            Me.HeadOfHouseholdField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MessageHeader() As MessageHeaderObject
        Get
            Return Me.MessageHeaderField
        End Get
        Set
            Me.MessageHeaderField = value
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
            ' Returns Nothing if the account ID element was missing or nil.
            Return Me.WICMISAccountIDField
        End Get
        Set
            Me.WICMISAccountIDField = value
        End Set
    End Property
End Class
End Namespace
