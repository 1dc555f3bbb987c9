Imports System.ServiceModel
Imports Npgsql
Imports TALMEBEX.EBTHost.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects
Imports TALMEBEX.CDPEBTHostService.Services.www.fns.usda.gov.wic.universal2014

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the running service and EBT host stand-in (.ci/run starts both), a
''' session row, the database, and sample households, cards and headers.
''' </summary>
Public Module TestSupport

    ' The running service's SystemSessionID setting (src/App.config)
    Public ReadOnly SystemSession As New Guid("02565710-22F4-41E3-961B-72445852E401")
    ''' <summary>
    ''' Created once, when the module is first used, by inserting a row into active_session. Every
    ''' test then passes this value as its session.
    ''' </summary>
    Public ReadOnly Session As Guid = NewSession()

    Private Function NewSession() As Guid
        ' A fresh Guid on each run, so the row never clashes with one left by an earlier run.
        Dim id As Guid = Guid.NewGuid()
        Execute("INSERT INTO active_session (session_id) VALUES (@p0)", id)
        Return id
    End Function

    ''' <summary>
    ''' Each call builds a new channel to the running service over plain HTTP, typed by the service
    ''' contract, so callers share no channel state.
    ''' </summary>
    Public Function Service() As ICDPEBTHostService
        Return New ChannelFactory(Of ICDPEBTHostService)(New BasicHttpBinding(), "http://localhost:8080/CDPEBTHostService").CreateChannel()
    End Function

    ''' <summary>
    ''' Client for the host over HTTPS with no client credential. 8443 is the address that
    ''' WhileHostIsDown restores.
    ''' </summary>
    Public Function Host() As UniversalInterfaceClient
        Dim binding As New WSHttpBinding(SecurityMode.Transport)
        binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
        Return New UniversalInterfaceClient(binding, New EndpointAddress("https://localhost:8443/UniversalInterface"))
    End Function

    ''' <summary>
    ''' Header for direct host calls, with a new transaction ID each time. The wrong-password test
    ''' changes only the password.
    ''' </summary>
    Public Function HostHeader() As MessageHeaderObject
        Return New MessageHeaderObject With {.Password = "ebthost-password", .UniqueTransactionID = Guid.NewGuid().ToString(), .TransmissionDateTime = Date.Now}
    End Function

    ''' <summary>
    ''' Service header naming the message type that the log records. Every call gets a new
    ''' UniqueTransactionID, so reusing one header object is how a test repeats a transaction.
    ''' </summary>
    Public Function Header(ByVal messageType As String) As MessageHeader
        Return New MessageHeader With {.MessageType = messageType, .TransmissionDateTime = Date.Now, .StaffPersonId = Guid.NewGuid(),
            .UniqueTransactionID = Guid.NewGuid().ToString(), .InitiatingUserID = "tester"}
    End Function

    Public Function NewId() As String
        ' The N format gives 32 hex digits without hyphens. The first 12 serve as household IDs,
        ' card numbers and dataset versions that are unlikely to repeat between runs.
        Return Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>
    ''' The nine-digit ZIP is what the host splits into primary and extended parts. firstName lets
    ''' the UpdateEBA tests change the head of household.
    ''' </summary>
    Public Function NewHousehold(ByVal householdID As String, Optional ByVal firstName As String = "Ann") As Household
        Return New Household With {.HouseholdID = householdID, .StatusCode = "A", .TypeCode = "W",
            .HeadOfHouseholdPerson = New HeadOfHousehold With {.FirstName = firstName, .LastName = "Lee", .Gender = "F", .DateOfBirth = #1/2/1990#},
            .HouseholdMailingAddress = New HouseholdMailingAddress With {.AddressLine1 = "1 Main St", .City = "Austin", .StateAbbreviation = "TX", .ZIPCode = "787011234"}}
    End Function

    ''' <summary>
    ''' Uses a five-digit ZIP and the first name Bea, which the card searches and history checks
    ''' match on.
    ''' </summary>
    Public Function NewCardHolder(ByVal householdID As String, ByVal cardNumber As String) As CardHolder
        Return New CardHolder With {.CardNumber = cardNumber, .HouseholdID = householdID, .Relationship = "SELF", .StatusCode = "A", .TypeCode = "P",
            .CardholderPerson = New CardHolderPerson With {.FirstName = "Bea", .LastName = "Lee", .Gender = "F", .DateOfBirth = #3/4/1995#},
            .CardholderMailingAddress = New CardHolderMailingAddress With {.AddressLine1 = "1 Main St", .City = "Austin", .StateAbbreviation = "TX", .ZIPCode = "78701"}}
    End Function

    ''' <summary>
    ''' An account with one card at the stand-in, added through the service.
    ''' </summary>
    Public Function AddAccountWithCard(ByVal incfID As Guid, ByVal householdID As String, ByVal cardNumber As String) As CardHolder
        ' Logs a 1000 and then a 1300 message under incfID, so tests reading Dispositions for that
        ' family see both of these first.
        Assert.Equal("0000", Service().AddEBA(Session, 1, "1", incfID, NewHousehold(householdID), Header("1000")))
        Dim card As CardHolder = NewCardHolder(householdID, cardNumber)
        Assert.Equal("0000", Service().AddCardholderCard(Session, 1, "1", incfID, card, Header("1300")))
        Return card
    End Function

    Public Function HostCard(ByVal cardNumber As String) As www.fns.usda.gov.wic.universal2014.CardholderSearchResult
        ' Searches the host by card number alone. SingleOrDefault gives Nothing when the host has
        ' no such card and throws if several match.
        Dim found As GetCardholdersCardsResult = Host().GetCardholdersCards(Nothing, Nothing, cardNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, HostHeader())
        Return found.CardholderResults.SingleOrDefault()
    End Function

    Public Sub Execute(ByVal sql As String, ParamArray values() As Object)
        Using connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection(), command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                ' Parameters are named p0, p1 and so on by position, matching @p0 and @p1 in the
                ' SQL.
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Rows(ByVal sql As String, ParamArray values() As Object) As List(Of Object())
        Dim result As New List(Of Object())
        Using connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection(), command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            Using reader As NpgsqlDataReader = command.ExecuteReader()
                While reader.Read()
                    ' Each row is an object array sized to the column count and filled by
                    ' GetValues in column order.
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The dispositions of the responses to the income family's logged messages, oldest first.
    ''' </summary>
    Public Function Dispositions(ByVal incfID As Guid) As List(Of String)
        ' Joins each logged message to its responses, and trim strips surrounding spaces from
        ' disposition_cd. Ordering by message time and then by response insert time keeps a resent
        ' message's answers in the order they were written.
        Return Rows("SELECT l.ebt_message_type_cd || ':' || trim(r.disposition_cd) FROM ebt_message_log l JOIN ebt_message_log_response r ON r.ebtml_id = l.id WHERE l.incf_id = @p0 ORDER BY l.ebt_message_dt, r.insert_dt", incfID).Select(Function(r) CStr(r(0))).ToList()
    End Function

    ''' <summary>
    ''' Runs the action while the service's EBT host address points where nothing listens.
    ''' </summary>
    Public Sub WhileHostIsDown(ByVal action As Action)
        ' Points the service at a port where nothing listens, so host calls fail. Tests run one at
        ' a time because this setting and the log tables are shared.
        Execute("UPDATE system_parameter SET ebt_host_url = 'https://localhost:8444/UniversalInterface'")
        Try
            action()
        Finally
            ' Finally restores the real address even if the action throws. Without it, every later
            ' test would run against the dead address.
            Execute("UPDATE system_parameter SET ebt_host_url = 'https://localhost:8443/UniversalInterface'")
        End Try
    End Sub

End Module
