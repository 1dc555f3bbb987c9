Imports System.ServiceModel
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class ResendTests

    <Fact>
    Public Sub ResendMessages_resends_each_households_failures_in_order_until_one_fails()
        ' ResendMessages with the system session looks at every logged message, so both log tables
        ' are emptied first. Responses go first because they point at messages by ebtml_id.
        Execute("DELETE FROM ebt_message_log_response")
        Execute("DELETE FROM ebt_message_log")
        Dim reached As Guid = Guid.NewGuid()
        Dim reachedID As String = NewId()
        Dim refused As Guid = Guid.NewGuid()
        Dim refusedID As String = NewId()
        ' Puts refusedID at the host under a throwaway income family. The log is then wiped again,
        ' so that family leaves no rows.
        Assert.Equal("0000", Service().AddEBA(Session, 1, "1", Guid.NewGuid(), NewHousehold(refusedID), Header("1000")))
        Execute("DELETE FROM ebt_message_log_response")
        Execute("DELETE FROM ebt_message_log")
        ' The refused family's add of the same ID now answers 0202 and is logged with disposition
        ' A.
        Assert.Equal("0202", Service().AddEBA(Session, 1, "1", refused, NewHousehold(refusedID), Header("1000")))
        ' With the host address pointing nowhere, each write returns an empty string and is logged
        ' with T.
        WhileHostIsDown(Sub()
                            Assert.Equal("", Service().AddEBA(Session, 1, "1", reached, NewHousehold(reachedID), Header("1000")))
                            Assert.Equal("", Service().AddCardholderCard(Session, 1, "1", reached, NewCardHolder(reachedID, NewId()), Header("1300")))
                            Assert.Equal("", Service().AddCardholderCard(Session, 1, "1", refused, NewCardHolder(refusedID, NewId()), Header("1300")))
                        End Sub)

        Dim packed As Long = Service().ResendMessages(SystemSession)

        ' The expected value has 4 in the high 32 bits and 2 in the low bits. Four logged messages
        ' lack an S, and two of them, both reached's, end with one after the resend.
        Assert.Equal((4L << 32) + 2, packed)
        Assert.Equal({"1000:T", "1000:S", "1300:T", "1300:S"}, Dispositions(reached))
        ' Refused's 1000 is resent and answered A again, so its later 1300 stays at T with no new
        ' row.
        Assert.Equal({"1000:A", "1000:A", "1300:T"}, Dispositions(refused))
        ' An ordinary session cannot call ResendMessages.
        Assert.Throws(Of FaultException(Of TALMEBEXServiceException))(Function() Service().ResendMessages(Session))
    End Sub

    <Fact>
    Public Sub Connected_type_4_takes_the_configured_system_session_only()
        Dim householdID As String = NewId()
        ' Reads SystemSessionID from the test process's own configuration. The in-process service
        ' accepts type 4 with this value and refuses the SystemSession field.
        Dim configured As New Guid(System.Configuration.ConfigurationManager.AppSettings("SystemSessionID"))
        Using service As New CDPEBTHostService()
            Assert.Throws(Of FaultException(Of TALMEBEXServiceException))(Function() service.AddEBA(SystemSession, 4, "1", Guid.NewGuid(), NewHousehold(householdID), Header("1000")))
            ' The refused call never reached the host, since the same household then adds with
            ' 0000 rather than 0202.
            Assert.Equal("0000", service.AddEBA(configured, 4, "1", Guid.NewGuid(), NewHousehold(householdID), Header("1000")))
        End Using
    End Sub

    <Fact>
    Public Sub ResendMessagesForIncomeFamily_resends_the_familys_benefit_adjustments()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        AddAccountWithCard(incfID, householdID, cardNumber)
        Dim failing As Guid = Guid.NewGuid()
        ' The adjustment is logged as failed while the host is down, and it is sent later when
        ' ResendMessages is called for this income family.
        WhileHostIsDown(Sub() Service().AdjustBenefits(Session, 1, "1", incfID, BenefitTests.NewBenefit(householdID, cardNumber,
            New TALMEBEX.Services.CDPEBTHost.BusinessObjects.MonthlyFoodBenefit With {.BenefitIsuuanceID = "I1", .BenefitBeginDate = #1/1/2027#, .BenefitEndDate = #1/31/2027#,
                .Foodbenefits = New List(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.Foodbenefit)}), Header("2000")))
        ' An adjustment with no card number, for a household the host has never seen, logged under
        ' a second family.
        Service().AdjustBenefits(Session, 1, "1", failing, BenefitTests.NewBenefit(NewId(), Nothing), Header("2000"))

        ' The first family-scoped resend expects 1000, a second one expects 1002, and the other
        ' family expects 1001. Afterwards the host holds the one resent month.
        Assert.Equal(1000L, Service().ResendMessages(SystemSession, incfID))
        Assert.Equal(1002L, Service().ResendMessages(SystemSession, incfID))
        Assert.Equal(1001L, Service().ResendMessages(SystemSession, failing))
        Assert.Equal(1, Host().GetBenefitBalance(Nothing, householdID, Nothing, Nothing, Nothing, HostHeader()).BenefitBalances.Length)
    End Sub

End Class
