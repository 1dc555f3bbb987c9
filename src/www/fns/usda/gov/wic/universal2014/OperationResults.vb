' Defines the reply bodies for the service's authorization, card, PIN, benefit-update and
' message-confirmation operations as plain property bags that DataContractSerializer fills from
' XML and writes back to XML. Each of the eight classes carries a MessageHeaderObject. Some add
' operation-specific values: an authorization code, a quantity, a card number, a status code, or
' an array of authorization detail objects. There is no logic: the serializer creates instances
' without running a constructor and assigns each marked property through its setter. Each class
' also keeps an ExtensionDataObject, so elements it does not recognise survive a read-then-write
' round trip.
Namespace www.fns.usda.gov.wic.universal2014
    
    ''' <summary>
    ''' DataContract makes serialization opt-in, so only properties marked DataMember become XML
    ''' elements; the private fields and ExtensionData are never written as elements of their own.
    ''' DebuggerStepThrough makes the debugger step over these accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetWarehouseAuthorizationsResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class GetWarehouseAuthorizationsResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Holds XML elements met during deserialization that match no data member here, so
        ''' serializing the same instance again writes them back instead of dropping them. It is
        ''' Nothing on objects built in code until the serializer assigns it.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Nothing, not an empty array, when the reply has no such element; an empty array only
        ''' appears when the element is present with no children. Callers must therefore test for
        ''' Nothing before reading Length or looping.
        ''' </summary>
        Private GetWarehouseAuthorizationsDetailField() As GetWarehouseAuthorizationDetailObject
        
        Private MessageHeaderField As MessageHeaderObject
        
        ''' <summary>
        ''' Required by IExtensibleDataObject and read and written by the serializer itself.
        ''' Assigning Nothing discards any unrecognised elements that would otherwise be echoed on
        ''' the next serialization.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order or Name given, the element takes the property's name, and members are
        ''' emitted in alphabetical order: here GetWarehouseAuthorizationsDetail comes before
        ''' MessageHeader. Renaming the property changes the element name the other side must use.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GetWarehouseAuthorizationsDetail() As GetWarehouseAuthorizationDetailObject()
            Get
                Return Me.GetWarehouseAuthorizationsDetailField
            End Get
            Set
                Me.GetWarehouseAuthorizationsDetailField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If the incoming XML lacks this element, the property stays Nothing, so code reading
        ''' header fields should check it first.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''GetWarehouseAuthorizationCodeResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetWarehouseAuthorizationCodeResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class GetWarehouseAuthorizationCodeResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' The XML must match the Name given in the DataContract attribute, not the VB class name,
        ''' so renaming this class alone leaves the wire format unchanged.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private AuthorizationCodeField As String
        
        ''' <summary>
        ''' Decimal is a value type, so an absent element deserializes as 0. A reader cannot tell a
        ''' returned zero from a quantity that was never sent.
        ''' </summary>
        Private AuthorizationQuantityField As Decimal
        
        ''' <summary>
        ''' Kept as a String rather than a number, so any leading zeros or non-digit characters pass
        ''' through unchanged.
        ''' </summary>
        Private CardNumberField As String
        
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Default alphabetical ordering puts the four members as AuthorizationCode,
        ''' AuthorizationQuantity, CardNumber, MessageHeader. A new member named Balance would fall
        ''' between AuthorizationQuantity and CardNumber, so a new name also decides the element's
        ''' position.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthorizationCode() As String
            Get
                Return Me.AuthorizationCodeField
            End Get
            Set
                Me.AuthorizationCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an xs:decimal value; a non-numeric element value makes deserialization of
        ''' the whole reply fail rather than leaving this at 0.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthorizationQuantity() As Decimal
            Get
                Return Me.AuthorizationQuantityField
            End Get
            Set
                Me.AuthorizationQuantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An absent element leaves this Nothing, while an empty element gives an empty String; the
        ''' two cases are distinct.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                Me.CardNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sorts last among this class's members because M follows A and C alphabetically.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''ConfirmMessageCompletionResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConfirmMessageCompletionResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class ConfirmMessageCompletionResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' The reply carries nothing but the header, so everything it returns beyond unrecognised
        ''' elements is found through MessageHeader.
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
        
        ''' <summary>
        ''' Its only data member, so a reply missing this element deserializes into an object whose
        ''' only content may be extension data.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''ConfirmSmartCardUpdateResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConfirmSmartCardUpdateResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class ConfirmSmartCardUpdateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Same header-only shape as ConfirmMessageCompletionResult. The classes stay distinct
        ''' because each DataContract Name maps to its own XML type.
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
        
        ''' <summary>
        ''' Nothing when the element is absent, as in the other result classes.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''UpdateCardholderCardResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UpdateCardholderCardResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class UpdateCardholderCardResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Header-only like the confirmation results; any card-update outcome has to come through
        ''' MessageHeader.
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
        
        ''' <summary>
        ''' Alone among this class's data members, so its position in the XML is unaffected by
        ''' ordering rules.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''UpdateEBAResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="UpdateEBAResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class UpdateEBAResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Compared with the header-only replies, this class adds one extra member, StatusCode.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private MessageHeaderField As MessageHeaderObject
        
        ''' <summary>
        ''' A free-form String with no set of allowed values enforced here; whatever text arrives is
        ''' stored as is, including Nothing when the element is missing.
        ''' </summary>
        Private StatusCodeField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Alphabetically M precedes S, so this element is written and expected before StatusCode.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows MessageHeader in the XML. A member added under a name that sorts between the two
        ''' would be placed between them.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StatusCode() As String
            Get
                Return Me.StatusCodeField
            End Get
            Set
                Me.StatusCodeField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''ValidatePinResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ValidatePinResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class ValidatePinResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Header-only reply; the class itself records no pass or fail flag, so any validation
        ''' result has to come through MessageHeader.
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
        
        ''' <summary>
        ''' Nothing when absent; check it before reading any header field.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MessageHeader() As MessageHeaderObject
            Get
                Return Me.MessageHeaderField
            End Get
            Set
                Me.MessageHeaderField = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''VoidWarehouseAuthorizationResult
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="VoidWarehouseAuthorizationResult", [Namespace]:="http://www.fns.usda.gov/wic/universal2014")>  _
    Public Class VoidWarehouseAuthorizationResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' Of the two data members here, one is AuthorizationQuantity, which sorts before
        ''' MessageHeader.
        ''' </summary>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to 0 when the element is missing, like the quantity in
        ''' GetWarehouseAuthorizationCodeResult, so zero is ambiguous.
        ''' </summary>
        Private AuthorizationQuantityField As Decimal
        
        Private MessageHeaderField As MessageHeaderObject
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written first because A sorts before M under the default member ordering.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AuthorizationQuantity() As Decimal
            Get
                Return Me.AuthorizationQuantityField
            End Get
            Set
                Me.AuthorizationQuantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Second and last element of this reply.
        ''' </summary>
        <Global.System.Runtime.Serialization.DataMemberAttribute()>  _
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
