Imports System.ServiceModel
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects
Imports TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014

Public Class AccountTests

    <Fact>
    Public Sub AddEBA_creates_the_account_at_the_host_and_logs_a_success_then_a_duplicate_fails()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()

        ' Connected type 1 sends the household to the host at once and returns the host's code.
        ' The nine-digit ZIP 787011234 from NewHousehold arrives at the host split into 78701 and
        ' 1234, as the checks below show.
        Assert.Equal("0000", Service().AddEBA(Session, 1, "1", incfID, NewHousehold(householdID), Header("1000")))

        Dim details As GetEbaDetailsResult = Host().GetEbaDetails(Nothing, householdID, HostHeader())
        Assert.Equal("0000", details.MessageHeader.FunctionReturnCode)
        Assert.Equal("Ann", details.HeadOfHousehold.HeadOfHouseholdName.First)
        Assert.Equal("78701", details.HeadOfHousehold.HouseholdMailingAddress.ZipCode.ZipCodePrimary)
        Assert.Equal("1234", details.HeadOfHousehold.HouseholdMailingAddress.ZipCode.ZipCodeExtended)
        ' Dispositions reads every response logged under this income family, so a single S row
        ' means the add was logged exactly once.
        Assert.Equal({"1000:S"}, Dispositions(incfID))

        ' Adding the same household ID again passes on the host's 0202 answer, and the log gains a
        ' row with disposition A after the first S.
        Assert.Equal("0202", Service().AddEBA(Session, 1, "1", incfID, NewHousehold(householdID), Header("1000")))
        Assert.Equal({"1000:S", "1000:A"}, Dispositions(incfID))
    End Sub

    <Fact>
    Public Sub UpdateEBA_changes_the_head_of_household_and_the_MIS_account_id()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim renamedID As String = NewId()
        Assert.Equal("0000", Service().AddEBA(Session, 1, "1", incfID, NewHousehold(householdID), Header("1000")))

        ' The renamedID argument becomes the account's ID at the host. Afterwards the old ID looks
        ' up with 0201, and the new one carries the new head's first name and the C status passed
        ' here.
        Assert.Equal("0000", Service().UpdateEBA(Session, 1, "1", incfID, "C", Date.Today, NewHousehold(householdID, "Cleo"), "01", renamedID, Header("1100")))

        Assert.Equal("0201", Host().GetEbaDetails(Nothing, householdID, HostHeader()).MessageHeader.FunctionReturnCode)
        Dim details As GetEbaDetailsResult = Host().GetEbaDetails(Nothing, renamedID, HostHeader())
        Assert.Equal("Cleo", details.HeadOfHousehold.HeadOfHouseholdName.First)
        Assert.Equal("C", details.StatusCode)
    End Sub

    <Fact>
    Public Sub An_unknown_session_gives_the_fault_and_logs_nothing()
        Dim incfID As Guid = Guid.NewGuid()

        ' A random Guid has no active_session row, unlike Session, so the service refuses the call
        ' with a typed fault.
        Dim fault = Assert.Throws(Of FaultException(Of TALMEBEXServiceException))(
            Function() Service().AddEBA(Guid.NewGuid(), 1, "1", incfID, NewHousehold(NewId()), Header("1000")))

        Assert.Equal("Session does not exist", fault.Detail.Message)
        ' No log rows for this income family means the session check comes before anything is
        ' written to the message log.
        Assert.Empty(Dispositions(incfID))
    End Sub

    <Fact>
    Public Sub UniversalInterfaceClient_calls_the_host_and_returns_its_result()
        Dim householdID As String = NewId()
        Dim head As New HeadOfHouseholdObject With {.HeadOfHouseholdName = New HeadOfHouseholdNameObject With {.First = "Dee"}}

        ' Calls the host directly, without the service. A first add gives 0000, the same ID again
        ' gives 0202, and a wrong password gives 0101 even for a fresh ID.
        Assert.Equal("0000", Host().AddEba(head, "A", "W", householdID, HostHeader()).MessageHeader.FunctionReturnCode)
        Assert.Equal("0202", Host().AddEba(head, "A", "W", householdID, HostHeader()).MessageHeader.FunctionReturnCode)
        Dim wrongPassword As MessageHeaderObject = HostHeader()
        wrongPassword.Password = "wrong"
        Assert.Equal("0101", Host().AddEba(head, "A", "W", NewId(), wrongPassword).MessageHeader.FunctionReturnCode)
    End Sub

End Class
