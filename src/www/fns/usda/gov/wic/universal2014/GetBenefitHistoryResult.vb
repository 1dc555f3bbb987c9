' Defines the reply shape for a benefit-history request: a MessageHeaderObject plus an array of
' BenefitHistoryObject records. Each of those records nests its own UniqueIssuanceObject array.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="GetBenefitHistoryResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class GetBenefitHistoryResult
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MessageHeaderField As MessageHeaderObject
    
    ''' <summary>
    ''' The element is named UniqueIssuanceObjects, but its items are BenefitHistoryObject records.
    ''' The element name comes from the property name, so it has to stay as it is to match the
    ''' contract.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniqueIssuanceObjectsField() As BenefitHistoryObject
    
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
    ''' Written before UniqueIssuanceObjects because, with no Order given, members are sorted by
    ''' name.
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
    Public Property UniqueIssuanceObjects() As BenefitHistoryObject()
        Get
            ' Returns Nothing if the reply carried no element or a nil one, so check before
            ' iterating.
            Return Me.UniqueIssuanceObjectsField
        End Get
        Set
            Me.UniqueIssuanceObjectsField = value
        End Set
    End Property
End Class
End Namespace
