' Describes one issued benefit: a benefit period with begin and end dates, an optional
' UniqueBenefitID, and an array of UniqueIssuanceObjectDetailObject entries.
' BenefitHistoryObject.UniqueIssuanceObjects holds arrays of this type. Nothing here checks that
' BenefitEndDate falls after BenefitBeginDate.
Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.universal2014
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.SerializableAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="UniqueIssuanceObject", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
Partial Public Class UniqueIssuanceObject
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Both period dates are non-nullable, so a missing element leaves Date.MinValue in place of a
    ''' real boundary.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BenefitBeginDateField As Date
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BenefitEndDateField As Date
    
    ''' <summary>
    ''' Nullable Decimal: Nothing when no benefit ID was sent or it was nil. Check HasValue before
    ''' reading Value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniqueBenefitIDField As Decimal?
    
    ''' <summary>
    ''' Nothing versus an empty array marks a missing or nil element versus an element with no
    ''' items.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UniqueIssuanceObjectDetailObjectField() As UniqueIssuanceObjectDetailObject
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BenefitBeginDate() As Date
        Get
            Return Me.BenefitBeginDateField
        End Get
        Set
            Me.BenefitBeginDateField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BenefitEndDate() As Date
        Get
            Return Me.BenefitEndDateField
        End Get
        Set
            Me.BenefitEndDateField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UniqueBenefitID() As Decimal?
        Get
            Return Me.UniqueBenefitIDField
        End Get
        Set
            Me.UniqueBenefitIDField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The element is named UniqueIssuanceObjectDetailObject, taken from the property name, even
    ''' though it holds an array. Keep the name as it is to match the contract.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UniqueIssuanceObjectDetailObject() As UniqueIssuanceObjectDetailObject()
        Get
            ' Returns the stored array instance, not a copy.
            Return Me.UniqueIssuanceObjectDetailObjectField
        End Get
        Set
            Me.UniqueIssuanceObjectDetailObjectField = value
        End Set
    End Property
End Class
End Namespace
