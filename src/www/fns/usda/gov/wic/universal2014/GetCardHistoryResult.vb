' Defines the reply shape for a card-history request: a MessageHeaderObject followed by an array
' of GetCardHistorySearchResult entries. Both members are stored references with no checks
' applied.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetCardHistoryResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class GetCardHistoryResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageHeaderField As MessageHeaderObject
    
    ''' <summary>
    ''' Items use the GetCardHistorySearchResult contract name in the same namespace. Nothing and an
    ''' empty array serialize differently (nil element versus empty element).
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SearchResultsField() As GetCardHistorySearchResult
    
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
    ''' Sorted ahead of SearchResults by name, so the header element is always written first in this
    ''' contract.
    ''' </summary>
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
    Public Property SearchResults() As GetCardHistorySearchResult()
        Get
            ' No copy is made: the caller receives the same array instance held here, so edits to
            ' its entries change this result.
            Return Me.SearchResultsField
        End Get
        Set
            Me.SearchResultsField = value
        End Set
    End Property
End Class
End Namespace
