Imports System.Runtime.Serialization

Namespace Global.TALMEBEX.Services.Base.BusinessObjects

    ''' <summary>
    ''' A person of the household, as the clinic system sends it.
    ''' </summary>
    <DataContract()>
    Public Class HouseholdMember
        <DataMember()> Public Property FirstName As String
        <DataMember()> Public Property LastName As String
        <DataMember()> Public Property MiddleInitial As String
        <DataMember()> Public Property Suffix As String
        ''' <summary>
        ''' Date is not nullable here, so a member whose birth date element is absent deserializes
        ''' to Date's default, 1 January of year 1, rather than to Nothing.
        ''' </summary>
        <DataMember()> Public Property DateOfBirth As Date
        <DataMember()> Public Property Gender As String
        <DataMember()> Public Property LanguageCode As String
    End Class

    ''' <summary>
    ''' The detail of the faults that the service's operations throw.
    ''' </summary>
    <DataContract()>
    Public Class TALMEBEXServiceException
        ''' <summary>
        ''' Holds a step number of the same kind that LogTrail and WriteErrorLogs in EBTHostService
        ''' return, each of which gives back the step it was passed plus one.
        ''' </summary>
        <DataMember()> Public Property StepCount As Integer
        <DataMember()> Public Property Message As String
        <DataMember()> Public Property StackTrace As String
        <DataMember()> Public Property Source As String
        <DataMember()> Public Property InnerException As String

        Public Sub New(ByVal stepCount As Integer, ByVal message As String, ByVal stackTrace As String, ByVal source As String, ByVal innerException As Exception)
            Me.StepCount = stepCount
            Me.Message = message
            Me.StackTrace = stackTrace
            Me.Source = source
            ' Only the inner exception's Message is kept, as text; its type, stack trace and own
            ' inner exceptions are dropped, and Nothing leaves InnerException as Nothing.
            If innerException IsNot Nothing Then Me.InnerException = innerException.Message
        End Sub
    End Class

End Namespace

Namespace Global.TALMEBEX.Services.EBTHost.BusinessObjects

    ''' <summary>
    ''' Base of HouseholdMailingAddress and CardHolderMailingAddress; ZIPCode is one string here,
    ''' while the EBT host's address objects split the code into primary and extended parts.
    ''' </summary>
    <DataContract()>
    Public Class MailingAddress
        <DataMember()> Public Property AddressLine1 As String
        <DataMember()> Public Property AddressLine2 As String
        <DataMember()> Public Property City As String
        <DataMember()> Public Property StateAbbreviation As String
        <DataMember()> Public Property ZIPCode As String
    End Class

End Namespace
