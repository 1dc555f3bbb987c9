' Defines the reply shape for a cardholders-and-cards lookup: an array of CardholderSearchResult
' matches and a MessageHeaderObject. On the wire the array comes before the header, because
' CardholderResults sorts ahead of MessageHeader by name.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetCardholdersCardsResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class GetCardholdersCardsResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing when the reply had no array element or a nil one. An empty array means the element
    ''' was present but held no items.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CardholderResultsField() As CardholderSearchResult
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageHeaderField As MessageHeaderObject
    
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
    ''' Item elements use the CardholderSearchResult contract name, so that type's Name setting has
    ''' to match what the service sends.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CardholderResults() As CardholderSearchResult()
        Get
            ' Returns the stored array, not a copy.
            Return Me.CardholderResultsField
        End Get
        Set
            Me.CardholderResultsField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MessageHeader() As MessageHeaderObject
        Get
            Return Me.MessageHeaderField
        End Get
        Set
            ' Stores the header reference directly; no copy is made.
            Me.MessageHeaderField = value
        End Set
    End Property
End Class
End Namespace
