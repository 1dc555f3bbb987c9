Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects

Public Class LaptopTests

    ''' <summary>
    ''' Reads the one saved diffgram for a dataset name and version. Assert.Single fails on zero or
    ''' several rows, so each test uses a fresh version from NewId.
    ''' </summary>
    Private Shared Function Saved(ByVal name As String, ByVal version As String) As Byte()
        Return CType(Assert.Single(Rows("SELECT diffgram FROM laptop_diffgram WHERE dataset_nm = @p0 AND dataset_version = @p1", name, version))(0), Byte())
    End Function

    <Fact>
    Public Sub Laptop_AddEBA_saves_the_household_compressed_and_answers_empty()
        Dim version As String = NewId()
        Dim householdID As String = NewId()
        Dim incfID As Guid = Guid.NewGuid()

        ' Connected type 2 returns an empty string instead of a host code and stores the request
        ' rather than sending it.
        Assert.Equal("", Service().AddEBA(Session, 2, version, incfID, NewHousehold(householdID), Header("1000")))

        Dim entity As EBAEntity
        ' The stored bytes are a gzip stream of DataContract XML. The listed known types let the
        ' serializer read the household parts inside EBAEntity.
        Using gzip As New GZipStream(New MemoryStream(Saved("AddEBA", version)), CompressionMode.Decompress)
            entity = CType(New DataContractSerializer(GetType(EBAEntity), {GetType(Household), GetType(HeadOfHousehold), GetType(HouseholdMailingAddress)}).ReadObject(gzip), EBAEntity)
        End Using
        Assert.Equal(incfID, entity.IncfId)
        Assert.Equal(householdID, entity.Household.HouseholdID)
        Assert.Equal("Ann", entity.Household.HeadOfHouseholdPerson.FirstName)
        ' Nothing reaches the message log in this mode.
        Assert.Empty(Dispositions(incfID))
    End Sub

    <Fact>
    Public Sub Laptop_mode_saves_each_write_and_replaying_the_bytes_reaches_the_host()
        Dim version As String = NewId()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()
        Dim cardNumber As String = NewId()
        Dim card As CardHolder = NewCardHolder(householdID, cardNumber)
        Dim s = Service()

        ' All six writes in type 2 return an empty string and log nothing. Each is saved under its
        ' own dataset name and this version.
        Assert.Equal("", s.AddEBA(Session, 2, version, incfID, NewHousehold(householdID), Header("1000")))
        Assert.Equal("", s.UpdateEBA(Session, 2, version, incfID, "C", Nothing, NewHousehold(householdID, "Cleo"), "01", Nothing, Header("1100")))
        Assert.Equal("", s.AddCardholderCard(Session, 2, version, incfID, card, Header("1300")))
        Assert.Equal("", s.UpdateCardholderCard(Session, 2, version, incfID, "U", card, Nothing, Date.Today, Header("1400")))
        Assert.Equal("", s.AddUpdatePIN(Session, 2, version, incfID, "S", cardNumber, "0A1B2C3D4E5F6071", Header("1700")))
        Assert.Equal("", s.AdjustBenefits(Session, 2, version, incfID, BenefitTests.NewBenefit(householdID, cardNumber,
            New MonthlyFoodBenefit With {.BenefitIsuuanceID = "I1", .BenefitBeginDate = #1/1/2027#, .BenefitEndDate = #1/31/2027#, .Foodbenefits = New List(Of Foodbenefit)}), Header("2000")))
        Assert.Empty(Dispositions(incfID))

        ' Replays the saved bytes through the byte-array overloads in type 1, in the order they
        ' were saved. The card writes are saved as AddCardHolder and UpdateCardHolder, not under
        ' the method names.
        Assert.Equal("0000", s.AddEBA(Session, 1, Saved("AddEBA", version)))
        Assert.Equal("0000", s.UpdateEBA(Session, 1, Saved("UpdateEBA", version)))
        Assert.Equal("0000", s.AddCardholderCard(Session, 1, Saved("AddCardHolder", version)))
        Assert.Equal("0000", s.UpdateCardholderCard(Session, 1, Saved("UpdateCardHolder", version)))
        Assert.Equal("0000", s.AddUpdatePIN(Session, 1, Saved("AddUpdatePIN", version)))
        Assert.Equal("0000", s.AdjustBenefits(Session, 1, Saved("AdjustBenefits", version)))

        ' The replayed PIN write reached the host, since the card's PIN status is now Y.
        Assert.Equal("Y", HostCard(cardNumber).PINStatusCode)
        ' Only the 1300, 1400, 1700 and 2000 responses get a resend date. The replayed 1000 and
        ' 1100 do not.
        Dim stamped = Rows("SELECT l.ebt_message_type_cd FROM ebt_message_log l JOIN ebt_message_log_response r ON r.ebtml_id = l.id WHERE l.incf_id = @p0 AND r.resend_dt IS NOT NULL ORDER BY 1", incfID)
        Assert.Equal({"1300", "1400", "1700", "2000"}, stamped.Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub The_entity_operations_send_the_entity()
        Dim incfID As Guid = Guid.NewGuid()
        Dim householdID As String = NewId()

        ' The entity overloads take the income family, payload and header in one object, and they
        ' log the same way as the separate-argument calls.
        Assert.Equal("0000", Service().AddEBA(Session, 1, New EBAEntity With {.IncfId = incfID, .Household = NewHousehold(householdID), .MessageHeader = Header("1000")}))
        Assert.Equal("0000", Service().AddCardholderCard(Session, 1, New CardHolderAddEntity With {.IncfId = incfID, .CardHolder = NewCardHolder(householdID, NewId()), .MessageHeader = Header("1300")}))

        Assert.Equal({"1000:S", "1300:S"}, Dispositions(incfID))
    End Sub

End Class
