Imports System.Runtime.Serialization

Namespace www.fns.usda.gov.wic.crossroads

    ''' <summary>
    ''' Base of the EBT host's data objects: elements the contract does not know are kept in
    ''' ExtensionData on read and written back when the object is serialized again.
    ''' </summary>
    <DataContract(Name:="BaseDataObject", [Namespace]:="http://www.fns.usda.gov/wic/crossroads")>
    Public Class BaseDataObject
        Implements IExtensibleDataObject

        Public Property ExtensionData As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
    End Class

End Namespace
