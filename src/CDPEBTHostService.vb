Imports System.Xml
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports TALMEBEX.Services.EBTHost
Imports TALMEBEX.Services.EBTHost.DataModel
Imports TALMEBEX.Disconnected.Services
Imports TALMEBEX.Services.Disconnected.BusinessObjects
Imports TALMEBEX.Services.CDPEBTHost.BusinessObjects
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.EBTHost.Services
Imports TALMEBEX.ActiveSessionService.Services
Imports MailingAddress = TALMEBEX.Services.EBTHost.BusinessObjects.MailingAddress

''' <summary>
''' Relays EBA, cardholder card, PIN and benefit requests to a remote EBT host over WCF and records
''' each request and its outcome in a message log. Each main operation checks the session, reads
''' host settings from the system parameter table, maps business objects to the host's universal2014
''' types, and calls the host in a loop that repeats only on return code 0121; it then saves the log
''' through SaveTheMessageLog. Connected type 2 skips the host and stores the parameters as a
''' compressed diffgram, which the byte-array overloads later decompress and replay. ResendMessages
''' rebuilds logged requests with ExtractMessage and replays them through the entity overloads as
''' connected type 4. Compress, Decompress, SaveTheMessageLog and ExtractMessage register the same
''' known types, so what one writes the others can read.
''' </summary>
Public Class CDPEBTHostService
    Inherits EBTHostService
    Implements ICDPEBTHostService, IDisposable
    ''' <summary>
    ''' Dispose(Boolean) sets this flag, so a repeated Dispose call finds it True and skips the
    ''' body; nothing else in the class reads it.
    ''' </summary>
    Private disposedValue As Boolean
    ' The session of the scheduled resend, whose calls come with connected type 4: the setting SystemSessionID
    Private ReadOnly systemSessionID As String = System.Configuration.ConfigurationManager.AppSettings("SystemSessionID")

#Region "Private Methods"

    ''' <summary>
    ''' Converts each object which needs to logged to an xml format
    ''' </summary>
    ''' <typeparam name="T">Generic method</typeparam>
    ''' <param name="entity"></param>
    Private Function SerializeTheResponse(Of T)(ByVal entity As T) As String

        ' Turns a host result into an XML string so the GET operations can store the raw reply in
        ' the response log. Unlike the other serializers in this class, it is built from
        ' GetType(T) alone, with no known-type list.
        Dim stringWriter As New StringWriter()
        Dim writer As XmlWriter = XmlWriter.Create(stringWriter)
        Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(T))
        dcs.WriteObject(writer, entity)
        ' Closing the XmlWriter flushes its buffered output into the StringWriter. If the
        ' StringBuilder were read before this, the document would come back incomplete or empty.
        writer.Close()

        Return stringWriter.GetStringBuilder().ToString()

    End Function
    ''' <summary>
    ''' Saves the response message log record for GET calls
    ''' </summary>
    ''' <param name="emlId"></param>
    ''' <param name="dispositionCode"></param>
    ''' <param name="ebtHostReturnCode"></param>
    Private Sub SaveTheMessageLog(ByVal wicEntity As Models.EBTHostEntities, ByVal emlId As Guid, ByVal dispositionCode As String, ByVal ebtHostReturnCode As String, ByVal responseXML As String, ByVal stfpId As Guid)

        ' Adds one response row under an existing message log identified by emlId, using a context
        ' the caller passes in. The resend methods use it to record the outcome of each replayed
        ' message against the original log entry, so no second log entry is created. The caller
        ' owns the context and reuses it for every message in its loop.
        Try
            ' ResendDt stays Nothing. DispositionDt takes the server's local time with its offset,
            ' while InsertDt is UTC, so the two columns differ by the server's offset from UTC.
            Dim ebtml As New Models.EBTMessageLogResponse With {
                .ID = Guid.NewGuid(),
                .EBTML_ID = emlId,
                .ResendDt = Nothing,
                .DispositionDt = DateTimeOffset.Now,
                .DispositionCd = dispositionCode,
                .EBTHostReturnCd = ebtHostReturnCode,
                .EBTMessageResponseContentsXML = responseXML,
                .InsertStfpID = stfpId,
                .InsertDt = DateTime.UtcNow}

            wicEntity.EBTMessageLogResponses.AddObject(ebtml)
            ' AcceptAllChangesAfterSave marks the new row as unchanged once it is written. The
            ' next call on the same shared context therefore inserts only its own row and does not
            ' try to insert this one again.
            wicEntity.SaveChanges(System.Data.Objects.SaveOptions.AcceptAllChangesAfterSave)


        Catch ex As Exception

            ' Any failure, whether from the context or from the save, is rethrown as
            ' EBTMessageLogException carrying only the message text. This lets the service
            ' operations tell a logging failure apart from a failure of the host call.
            Throw New EBTMessageLogException(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Converts the object into a byte array
    ''' </summary>
    ''' <typeparam name="T">Generic method</typeparam>
    ''' <param name="entity"></param>
    Private Function Compress(Of T)(ByVal entity As T) As Byte()

        ' Serializes a parameter entity with DataContractSerializer straight into a GZipStream.
        ' The resulting bytes are stored as a laptop diffgram when the connected type is 2, and
        ' Decompress reverses the process.
        Dim content As Byte()
        Dim _list As New List(Of Type)

        ' Household, HeadOfHousehold and HouseholdMailingAddress are registered as known types.
        ' Decompress, SaveTheMessageLog(Of T) and ExtractMessage register the same three, and the
        ' four lists must stay identical so that data written by one method can be read by the
        ' others.
        _list.Add(GetType(Household))
        _list.Add(GetType(HeadOfHousehold))
        _list.Add(GetType(HouseholdMailingAddress))

        Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(T), _list)

        Using ms As New MemoryStream

            ' The third argument leaves the MemoryStream open when the GZipStream is disposed.
            ' Disposing the GZipStream is what writes the final compressed block, so the bytes are
            ' complete only after this inner Using ends.
            Using gzip As New System.IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Compress, True)
                dcs.WriteObject(gzip, entity)

            End Using

            ' ToArray is read after the inner Using block so the gzip data includes its final
            ' block. Calling it inside that block would give a truncated stream that Decompress
            ' could not inflate.
            content = ms.ToArray()

        End Using

        Return content

    End Function

    ''' <summary>
    ''' Converts the byte array stored in the database into a the appropriate object
    ''' </summary>
    ''' <typeparam name="T">Generic method</typeparam>
    ''' <param name="content">byte array format</param>
    Private Function Decompress(Of T)(ByVal content As Byte()) As T

        ' Reverses Compress: wraps the stored bytes in a MemoryStream, inflates them through a
        ' GZipStream and deserializes a T. Each byte-array overload of a service operation calls
        ' it with the entity type that the matching operation compressed. A Nothing array makes
        ' the MemoryStream constructor throw, and bytes written for another type fail in
        ' ReadObject; either error reaches the caller's catch.
        Dim _decompressedMessage As T
        Dim _list As New List(Of Type)

        _list.Add(GetType(Household))
        _list.Add(GetType(HeadOfHousehold))
        _list.Add(GetType(HouseholdMailingAddress))

        Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(T), _list)


        Using ms As New MemoryStream(content)

            Using gzip As New System.IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Decompress)
                ' ReadObject consumes the whole inflated stream. The cast succeeds only when the
                ' bytes were produced by Compress for the same entity type.
                _decompressedMessage = CType(dcs.ReadObject(gzip), T)

            End Using

        End Using

        Return _decompressedMessage

    End Function

    ''' <summary>
    ''' Saves the request/response message log record for POST/PUT calls
    ''' </summary>
    ''' <typeparam name="T">A generic type which represents the object which needs to be logged</typeparam>
    ''' <param name="parameters">An object of the generic type, which represents the object which needs to be logged</param>
    ''' <param name="sessionId"></param>
    ''' <param name="incFID"></param>
    ''' <param name="dispositionCode"></param>
    ''' <param name="ebtHostReturnCode"></param>
    Private Sub SaveTheMessageLog(Of T)(ByVal parameters As T, ByVal sessionId As Guid, ByVal incFID As Guid, ByVal dispositionCode As String, ByVal ebtHostReturnCode As String, ByVal responseXML As String, ByVal messageHeader As MessageHeader)

        ' Writes the request XML and its first response in a single save: a new EBTMessageLog row
        ' holding the serialized parameters, plus a child EBTMessageLogResponse with the
        ' disposition and host return code. Each main operation calls it after its retry loop
        ' unless the connected type is 4. ResendMessages later reads EBTMessageContentsXML back
        ' through ExtractMessage, so the serializer set-up here has to match that method.
        Try

            'Serialize the input entity
            Dim writer As XmlWriter
            Dim stringWriter As New StringWriter()
            writer = XmlWriter.Create(stringWriter)
            Dim _list As New List(Of Type)

            _list.Add(GetType(Household))
            _list.Add(GetType(HeadOfHousehold))
            _list.Add(GetType(HouseholdMailingAddress))

            ' The serializer is built for the entity type T, such as EBAEntity or
            ' CardholderUpdateEntity, so the stored XML has the root that ExtractMessage(Of T)
            ' expects when the message is replayed.
            Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(T), _list)
            dcs.WriteObject(writer, parameters)
            writer.Close()

            ' A fresh context is created for each call, unlike the other overload, which shares
            ' the resend loop's context.
            Dim wicEntity As New Models.EBTHostEntities()
            ' The message type, transmission time and staff person come from the caller's
            ' MessageHeader, not from the header sent to the host. The log therefore keeps the
            ' caller's values even though the host saw a regenerated UniqueTransactionID and the
            ' configured password. The DateTimeOffset constructor treats a DateTime of Unspecified
            ' kind as local time.
            Dim ebtml As New Models.EBTMessageLog With {
                .ID = Guid.NewGuid(),
                .Incf_ID = incFID,
                .EBTMessageTypeCd = messageHeader.MessageType,
                .EBTMessageDt = New DateTimeOffset(messageHeader.TransmissionDateTime),
                .EBTMessageContentsXML = stringWriter.GetStringBuilder().ToString(),
                .InsertStfpID = messageHeader.StaffPersonId,
                .InsertDt = DateTime.UtcNow
            }

            Dim ebtResponse As New Models.EBTMessageLogResponse With {
                .ID = Guid.NewGuid(),
                .EBTML_ID = ebtml.ID,
                .ResendDt = Nothing,
                .DispositionDt = DateTimeOffset.Now,
                .DispositionCd = dispositionCode,
                .EBTHostReturnCd = ebtHostReturnCode,
                .EBTMessageResponseContentsXML = responseXML,
                .InsertStfpID = messageHeader.StaffPersonId,
                .InsertDt = DateTime.UtcNow
            }

            ' Adding the response to the log's collection and then adding only the log to the
            ' context is enough: AddObject brings the child along, and EBTML_ID already holds the
            ' new log's ID.
            ebtml.EBTMessageLogResponses.Add(ebtResponse)
            wicEntity.EBTMessageLogs.AddObject(ebtml)
            wicEntity.SaveChanges(System.Data.Objects.SaveOptions.AcceptAllChangesAfterSave)

        Catch ex As Exception

            ' The service operations catch this exception type separately and return their host
            ' result prefixed with "-". A failed log write therefore does not turn a completed
            ' host call into a fault.
            Throw New EBTMessageLogException(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Creates the messageheader based on what is passed to the service
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns></returns>
    Private Function CreateMessageHeader(ByVal source As www.fns.usda.gov.wic.universal2014.MessageHeaderObject) As MessageHeader

        ' Copies each header field from the host's MessageHeaderObject into the service's
        ' MessageHeader. GetCardholdersCards uses this to hand the host's own header, including
        ' its FunctionReturnCode, back to the caller. StaffPersonId is not among the copied fields
        ' and keeps its default.
        Return New MessageHeader With {
            .ClinicID = source.ClinicID,
            .FunctionReturnCode = source.FunctionReturnCode,
            .ICDVersion = source.ICDVersion,
            .InitiatingUserID = source.InitiatingUserID,
            .LocalAgencyID = source.LocalAgencyID,
            .MessageType = source.MessageType,
            .Password = source.Password,
            .TransmissionDateTime = source.TransmissionDateTime,
            .UniqueTransactionID = source.UniqueTransactionID,
            .Username = source.Username,
            .WICEBTSystemID = source.WICEBTSystemID,
            .WICMISSystemID = source.WICMISSystemID,
            .WICStateAgencyID = source.WICStateAgencyID,
            .WorkstationID = source.WorkstationID
        }

    End Function

    ''' <summary>
    ''' Creates the messageheader based on what is passed to the service
    ''' </summary>
    ''' <param name="source"></param>
    ''' <returns></returns>
    Private Function CreateMessageHeader(ByVal source As MessageHeader) As MessageHeader

        ' Makes a field-by-field copy of a local MessageHeader for cases with no host header to
        ' return (no result, a timeout or an exception). Callers then overwrite FunctionReturnCode
        ' on the copy, so the caller's original object is left unchanged.
        Return New MessageHeader With {
            .ClinicID = source.ClinicID,
            .FunctionReturnCode = source.FunctionReturnCode,
            .ICDVersion = source.ICDVersion,
            .InitiatingUserID = source.InitiatingUserID,
            .LocalAgencyID = source.LocalAgencyID,
            .MessageType = source.MessageType,
            .Password = source.Password,
            .TransmissionDateTime = source.TransmissionDateTime,
            .UniqueTransactionID = source.UniqueTransactionID,
            .Username = source.Username,
            .WICEBTSystemID = source.WICEBTSystemID,
            .WICMISSystemID = source.WICMISSystemID,
            .WICStateAgencyID = source.WICStateAgencyID,
            .WorkstationID = source.WorkstationID
        }

    End Function

    ''' <summary>
    ''' Create the binding for each call to the EBT Host
    ''' </summary>
    ''' <param name="hostWebService"></param>
    ''' <returns></returns>
    Private Function CreateBinding(ByVal hostWebService As String) As UniversalInterface

        ' Builds a WCF channel to the host address read from the system parameters. Each operation
        ' creates one channel and reuses it for every attempt in its retry loop.
        Dim clientAddress As New System.ServiceModel.EndpointAddress(hostWebService)
        ' The binding is a WSHttpBinding with transport security, so the address must use HTTPS,
        ' and no HTTP client credential is set. The username and password travel inside each
        ' MessageHeaderObject instead.
        Dim basicAuthentication As New WSHttpBinding()
        With basicAuthentication
            .Security.Mode = SecurityMode.Transport
            .Security.Transport.ClientCredentialType = HttpClientCredentialType.None
            ' The buffer pool, received-message size and array-length quotas are raised to
            ' Int32.MaxValue. Without this, large replies such as long card histories or benefit
            ' lists would hit WCF's default 64 KB message limit.
            .MaxBufferPoolSize = Int32.MaxValue
            .MaxReceivedMessageSize = Int32.MaxValue
            .ReaderQuotas.MaxArrayLength = Int32.MaxValue

            ' Close, open and send each wait up to 15 minutes. A host that does not answer within
            ' that time raises TimeoutException, which the retry loops record with disposition "T"
            ' and do not retry.
            .CloseTimeout = New TimeSpan(0, 15, 0)
            .OpenTimeout = New TimeSpan(0, 15, 0)
            .SendTimeout = New TimeSpan(0, 15, 0)
        End With

        ' A new ChannelFactory is created on every call. CreateChannel returns a proxy typed as
        ' UniversalInterface, which the caller invokes directly.
        Dim channelFactory As New ChannelFactory(Of UniversalInterface)(basicAuthentication, clientAddress)
        Return channelFactory.CreateChannel()

    End Function

#End Region

#Region "Service Operations"


    ''' <summary>
    ''' Sends an Add EBA request for a household to the host and returns the host's return code as a
    ''' string. When the connected type is 2, it instead stores the request for later replay. The
    ''' other operations repeat the same session check, parameter read, retry loop and logging, so a
    ''' change here usually belongs in all of them. The result is an empty string for connected type
    ''' 2 and after a timeout or communication failure.
    ''' </summary>
    Public Function AddEBA( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal version As String, _
        ByVal incfID As System.Guid, _
        ByVal household As TALMEBEX.Services.CDPEBTHost.BusinessObjects.Household, _
        ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.AddEBA

        Dim response As String = String.Empty
        ' Each LogTrail call advances stepCount, and the value is passed to WriteErrorLogs and
        ' into the fault, so a failure reports the last step the operation reached.
        Dim stepCount As Integer = 0
        ' This flag is set only when the active-session lookup fails. The general catch then skips
        ' WriteErrorLogs for an unknown session but still raises the fault.
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                ' For any connected type other than 4, the session must exist in the
                ' active-session service; otherwise the call ends in a fault and no host call is
                ' made.
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                ' For connected type 4 the ID must equal the configured SystemSessionID. New Guid
                ' throws if that setting is absent or not a GUID. A mismatch is thrown without
                ' setting sessionNotExist, so, unlike an unknown user session, it is written to
                ' the error log.
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New EBAEntity
            ' The parameters entity bundles the call's inputs. It is compressed for connected type
            ' 2 and serialized into the message log otherwise, and the entity overloads and
            ' ExtractMessage rebuild calls from it.
            parameters.IncfId = incfID
            parameters.Household = household
            parameters.MessageHeader = messageHeader
            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                ' Compression happens before any host work, so the laptop path never reads the
                ' system parameters and never touches the network.
                compressedMessage = Me.Compress(Of EBAEntity)(parameters)
            End If

            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then

                ' Each LogTrail call passes a new Exception only to carry the step text, and gets
                ' back the updated step counter.
                stepCount = Me.LogTrail(New Exception("Started Add EBA"), sessionID, stepCount, "Add EBA")
                stepCount = Me.LogTrail(New Exception("Getting System Paramaters"), sessionID, stepCount, "Add EBA")

                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                ' Reads the first row of the system parameter table by column position: 1 is the
                ' host password, 2 the retry count, 3 the timeout value and 4 the host web service
                ' address. An empty table makes Rows(0) throw, and a DBNull in any of these
                ' columns fails the CType; both end in a fault.
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                ' The stored count covers retries only. The +1 that follows turns it into the
                ' number of attempts, so a stored 2 allows three calls. A stored 0 still gives one
                ' attempt, while a negative value skips the loop entirely and the log is saved
                ' with empty disposition and return codes.
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1

                ' Mapping starts here, so a household without HeadOfHouseholdPerson or
                ' HouseholdMailingAddress fails with a null reference and the call ends in a fault
                ' before the host is contacted.
                stepCount = Me.LogTrail(New Exception("Mapping the Household object"), sessionID, stepCount, "Add EBA")

                'Map the Parameter to the respective object
                Dim hoh As New www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject With
                    {
                        .DateOfBirth = household.HeadOfHouseholdPerson.DateOfBirth
                    }

                ' Gender is forwarded only when it trims to F or M, in either case; anything else,
                ' including blank, leaves it unset. The untrimmed value is what gets sent, so " f
                ' " passes the test and goes to the host with its spaces.
                If Not String.IsNullOrWhiteSpace(household.HeadOfHouseholdPerson.Gender) Then
                    If (household.HeadOfHouseholdPerson.Gender.Trim().Equals("F", System.StringComparison.CurrentCultureIgnoreCase) _
                        OrElse household.HeadOfHouseholdPerson.Gender.Trim().Equals("M", System.StringComparison.CurrentCultureIgnoreCase)) Then
                        hoh.Gender = household.HeadOfHouseholdPerson.Gender
                    End If
                End If

                ' LanguageCode and the name parts are copied without any check or conversion.
                hoh.LanguageCode = household.HeadOfHouseholdPerson.LanguageCode


                Dim name As New www.fns.usda.gov.wic.universal2014.HeadOfHouseholdNameObject
                name.First = household.HeadOfHouseholdPerson.FirstName
                name.Last = household.HeadOfHouseholdPerson.LastName
                name.MiddleInitial = household.HeadOfHouseholdPerson.MiddleInitial
                name.Suffix = household.HeadOfHouseholdPerson.Suffix

                hoh.HeadOfHouseholdName = name

                Dim hmadr As New www.fns.usda.gov.wic.universal2014.HouseholdMailingAddressObject With
                    {
                        .AddressLine1 = household.HouseholdMailingAddress.AddressLine1,
                        .AddressLine2 = household.HouseholdMailingAddress.AddressLine2,
                        .City = household.HouseholdMailingAddress.City,
                        .[State] = household.HouseholdMailingAddress.StateAbbreviation
                    }

                Dim iHouseholdMailingAddressZipCode As New www.fns.usda.gov.wic.universal2014.HouseholdMailingAddressZipCodeObject
                ' ZIPCode needs at least five characters or Substring throws, and the call ends in
                ' a fault. The extension is set only when the length is 9 or more, since the "> 5"
                ' test adds nothing: "123456789" gives primary "12345" and extension "6789",
                ' "1234567" gives only "12345", and "12345-6789" gives extension "-6789".
                iHouseholdMailingAddressZipCode.ZipCodePrimary = household.HouseholdMailingAddress.ZIPCode.Substring(0, 5)
                If (household.HouseholdMailingAddress.ZIPCode.Length > 5 AndAlso _
                    household.HouseholdMailingAddress.ZIPCode.Length >= 9) Then
                    iHouseholdMailingAddressZipCode.ZipCodeExtended = household.HouseholdMailingAddress.ZIPCode.Substring(5)
                End If
                hmadr.ZipCode = iHouseholdMailingAddressZipCode

                ' The mailing address sits inside the head-of-household object, so the host call
                ' receives the whole household description through one argument.
                hoh.HouseholdMailingAddress = hmadr

                stepCount = Me.LogTrail(New Exception("Mapping the Message Header"), sessionID, stepCount, "Add EBA")

                ' The header sent to the host replaces the caller's password with the configured
                ' one and sets UniqueTransactionID to the current UTC time as 17 digits
                ' (yyyyMMddHHmmssfff). All other fields pass through unchanged.
                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageHeader.ClinicID,
                    .FunctionReturnCode = messageHeader.FunctionReturnCode,
                    .ICDVersion = messageHeader.ICDVersion,
                    .InitiatingUserID = messageHeader.InitiatingUserID,
                    .LocalAgencyID = messageHeader.LocalAgencyID,
                    .MessageType = messageHeader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageHeader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageHeader.Username,
                    .WICEBTSystemID = messageHeader.WICEBTSystemID,
                    .WICMISSystemID = messageHeader.WICMISSystemID,
                    .WICStateAgencyID = messageHeader.WICStateAgencyID,
                    .WorkstationID = messageHeader.WorkstationID
                }

                ' One channel serves every attempt made by this call.
                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                ' Each pass makes one host call. Every outcome except return code 0121 sets
                ' retriesRemaining to 0, so only 0121 repeats the call. With a stored retry count
                ' of 2, three 0121 replies in a row end the loop with disposition "A" and response
                ' "0121".
                While retriesRemaining > 0

                    Try

                        stepCount = Me.LogTrail(New Exception("Sending the request"), sessionID, stepCount, "Add EBA")

                        Dim result As www.fns.usda.gov.wic.universal2014.AddEBAResult = ebtChanel.AddEba( _
                            hoh, _
                            household.StatusCode, _
                            household.TypeCode, _
                            household.HouseholdID, _
                            msgH _
                        )

                        stepCount = Me.LogTrail(New Exception("Request sent"), sessionID, stepCount, "Add EBA")

                        ' Select Case True runs the first case whose expression is True, so the
                        ' order matters. The null check comes first because the later cases read
                        ' result.MessageHeader.FunctionReturnCode and would throw on an absent
                        ' header.
                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                ' Dispositions are padded to four characters, so "A" is stored as
                                ' "A   ". The scheduled resend trims the value before comparing it
                                ' with "S".
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            ' 0000 is the only code this operation records as success, with
                            ' disposition "S   ", and it is returned unchanged.
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            ' Code 0121 is retried with a fresh timestamp as UniqueTransactionID.
                            ' The response and codes are filled in only when retriesRemaining
                            ' reaches 0; until then the loop simply calls the host again.
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            ' Any other return code is final: it is returned as is, recorded with
                            ' disposition "A", and not retried.
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ' Timeouts and communication failures end the loop with an empty return
                        ' code and disposition "T". CommunicationException also covers faults
                        ' returned by the host. The caller gets an empty string, the same value a
                        ' connected type 2 call returns.
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        ' This branch catches failures other than timeouts and channel errors,
                        ' such as a Nothing FunctionReturnCode read inside the Select. They are
                        ' recorded as 9999 and not retried.
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try

                End While

                ' Connected type 4 calls come from the resend paths. Those paths already own a log
                ' entry for the message and add their own response row after HandleResponse, so no
                ' second entry is written here.
                If connectedType <> 4 Then
                    stepCount = Me.LogTrail(New Exception("Saving the Message Log"), sessionID, stepCount, "Add EBA")
                    ' Nothing is passed as the response XML, so only the GET operations store the
                    ' host's reply payload. The request XML stored here is what ResendMessages
                    ' deserializes later.
                    Me.SaveTheMessageLog(Of EBAEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.MessageHeader)
                    stepCount = Me.LogTrail(New Exception("Saved the Message Log"), sessionID, stepCount, "Add EBA")
                End If

                stepCount = Me.LogTrail(New Exception("Ended Add EBA"), sessionID, stepCount, "Add EBA")

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If

            If connectedType = 2 Then

                ' Stores the compressed parameters as a new laptop diffgram named AddEBA, with the
                ' caller's version. The byte-array AddEBA overload reads this format back with
                ' Decompress(Of EBAEntity).
                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()
                    ldf.DatasetNm = "AddEBA"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using

            End If

        Catch ex As EBTMessageLogException

            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddEBA")
            ' SaveTheMessageLog raises this type after the host call has finished, so the host's
            ' code is kept and a leading "-" marks the failed log write. For example, "0000"
            ' becomes "-0000", and a timeout's empty response becomes "-". The resend loops strip
            ' the "-" before calling HandleResponse.
            response = "-" + response

        Catch ex As Exception

            ' Write the Error Logs
            If Not sessionNotExist Then
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddEBA")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            ' The fault carries the step counter, message, stack trace, source and inner
            ' exception, with reason text taken from the wrapped message and fault code "Service".
            ' WCF clients receive it as FaultException(Of TALMEBEXServiceException).
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        ' The return value is the host's return code, an empty string for connected type 2 or a
        ' timeout, or the code prefixed with "-" after a log failure.
        Return response

    End Function

    ''' <summary>
    ''' Follows the same flow as AddEBA to add a cardholder card, with diffgram name AddCardHolder.
    ''' Unlike the household operations, CardholderPerson and CardholderMailingAddress are optional
    ''' here. Each is mapped only when present, so a card without a person sends no name, date of
    ''' birth, gender or language.
    ''' </summary>
    Public Function AddCardholderCard( _
    ByVal sessionID As System.Guid, _
    ByVal connectedType As Byte, _
    ByVal version As String, _
    ByVal incfID As System.Guid, _
    ByVal cardHolder As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardHolder, _
    ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.AddCardholderCard

        Dim response As String = String.Empty
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New CardHolderAddEntity
            ' The entity is built before the connected-type branch because both paths need it: it
            ' is compressed for type 2 and serialized into the message log otherwise.
            parameters.IncfId = incfID
            parameters.CardHolder = cardHolder
            parameters.MessageHeader = messageHeader

            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                compressedMessage = Me.Compress(Of CardHolderAddEntity)(parameters)
            End If

            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then

                stepCount = Me.LogTrail(New Exception("Started Add CardHolder Card"), sessionID, stepCount, "Add CardHolder Card")
                stepCount = Me.LogTrail(New Exception("Getting System Paramaters"), sessionID, stepCount, "Add CardHolder Card")

                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                ' This is the same positional read as in AddEBA, so changing the column order of
                ' the system parameter query affects every operation at once.
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1

                stepCount = Me.LogTrail(New Exception("Mapping the Card Holder object"), sessionID, stepCount, "Add CardHolder Card")

                'Map the Parameter to the respective object
                Dim cardholderObject As New www.fns.usda.gov.wic.universal2014.CardholderObject With
                    {
                        .CardNumber = cardHolder.CardNumber,
                        .PhoneNumber = cardHolder.PhoneNumber,
                        .ReasonCode = cardHolder.ReasonCode,
                        .Relationship = cardHolder.Relationship,
                        .StatusCode = cardHolder.StatusCode,
                        .TypeCode = cardHolder.TypeCode
                    }

                ' When CardholderPerson is Nothing, DateOfBirth, Gender, LanguageCode and Name
                ' stay at their defaults on the outgoing object, and only the card-level fields
                ' set in the initializer are sent.
                If cardHolder.CardholderPerson IsNot Nothing Then
                    cardholderObject.DateOfBirth = cardHolder.CardholderPerson.DateOfBirth

                    If Not String.IsNullOrWhiteSpace(cardHolder.CardholderPerson.Gender) Then
                        ' Gender is filtered as for heads of household: only values that trim to F
                        ' or M, ignoring case, are forwarded, and the untrimmed original is what
                        ' gets sent.
                        If (cardHolder.CardholderPerson.Gender.Trim().Equals("F", System.StringComparison.CurrentCultureIgnoreCase) _
                            OrElse cardHolder.CardholderPerson.Gender.Trim().Equals("M", System.StringComparison.CurrentCultureIgnoreCase)) Then
                            cardholderObject.Gender = cardHolder.CardholderPerson.Gender
                        End If
                    End If

                    cardholderObject.LanguageCode = cardHolder.CardholderPerson.LanguageCode

                    Dim name As New www.fns.usda.gov.wic.universal2014.CardholderNameObject
                    name.First = cardHolder.CardholderPerson.FirstName
                    name.Last = cardHolder.CardholderPerson.LastName
                    name.MiddleInitial = cardHolder.CardholderPerson.MiddleInitial
                    name.Suffix = cardHolder.CardholderPerson.Suffix

                    cardholderObject.Name = name
                End If


                ' The address block is also skipped when CardholderMailingAddress is Nothing. When
                ' the address is present, its ZIPCode needs at least five characters, and a length
                ' of nine or more also yields the extension from the sixth character on.
                If cardHolder.CardholderMailingAddress IsNot Nothing Then
                    Dim cardholderAddress As New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject With
                        {
                            .AddressLine1 = cardHolder.CardholderMailingAddress.AddressLine1,
                            .AddressLine2 = cardHolder.CardholderMailingAddress.AddressLine2,
                            .City = cardHolder.CardholderMailingAddress.City,
                            .[State] = cardHolder.CardholderMailingAddress.StateAbbreviation
                        }

                    Dim cardholderZipCode As New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressZipCodeObject
                    cardholderZipCode.ZipCodePrimary = cardHolder.CardholderMailingAddress.ZIPCode.Substring(0, 5)
                    If (cardHolder.CardholderMailingAddress.ZIPCode.Length > 5 AndAlso _
                        cardHolder.CardholderMailingAddress.ZIPCode.Length >= 9) Then
                        cardholderZipCode.ZipCodeExtended = cardHolder.CardholderMailingAddress.ZIPCode.Substring(5)
                    End If
                    cardholderAddress.ZipCode = cardholderZipCode

                    cardholderObject.MailingAddress = cardholderAddress

                End If

                stepCount = Me.LogTrail(New Exception("Mapping the Message Header"), sessionID, stepCount, "Add CardHolder Card")

                ' The header is built as in AddEBA: configured password and a fresh UTC-timestamp
                ' transaction ID.
                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageHeader.ClinicID,
                    .FunctionReturnCode = messageHeader.FunctionReturnCode,
                    .ICDVersion = messageHeader.ICDVersion,
                    .InitiatingUserID = messageHeader.InitiatingUserID,
                    .LocalAgencyID = messageHeader.LocalAgencyID,
                    .MessageType = messageHeader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageHeader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageHeader.Username,
                    .WICEBTSystemID = messageHeader.WICEBTSystemID,
                    .WICMISSystemID = messageHeader.WICMISSystemID,
                    .WICStateAgencyID = messageHeader.WICStateAgencyID,
                    .WorkstationID = messageHeader.WorkstationID
                }

                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                While retriesRemaining > 0

                    Try

                        stepCount = Me.LogTrail(New Exception("Sending the request"), sessionID, stepCount, "Add CardHolder Card")

                        ' The host call takes the mapped cardholder, the HouseholdID from the
                        ' input CardHolder, and the header; the same channel is reused across 0121
                        ' retries.
                        Dim result As www.fns.usda.gov.wic.universal2014.AddCardholderCardResult = ebtChanel.AddCardholderCard( _
                            cardholderObject, _
                            cardHolder.HouseholdID, _
                            msgH _
                        )
                        stepCount = Me.LogTrail(New Exception("Request Sent"), sessionID, stepCount, "Add CardHolder Card")
                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            ' Code 0121 again retries with a new transaction ID, up to the attempt
                            ' count, and only the final 0121 is returned.
                            Case result.MessageHeader.FunctionReturnCode.Equals("0121")
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ' As in AddEBA, a timeout or any CommunicationException returns an empty
                        ' code with disposition "T".
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try
                End While

                ' This step is skipped for connected type 4, whose caller records the outcome
                ' itself against the existing log entry.
                If connectedType <> 4 Then
                    stepCount = Me.LogTrail(New Exception("Saving the Message Log"), sessionID, stepCount, "Add CardHolder Card")
                    Me.SaveTheMessageLog(Of CardHolderAddEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.MessageHeader)
                    stepCount = Me.LogTrail(New Exception("Saved the Message Log"), sessionID, stepCount, "Add CardHolder Card")
                End If

                stepCount = Me.LogTrail(New Exception("Ended Add CardHolder Card"), sessionID, stepCount, "Add CardHolder Card")

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If

            If connectedType = 2 Then

                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()

                    ' The dataset name AddCardHolder pairs with Decompress(Of CardHolderAddEntity)
                    ' in the byte-array overload.
                    ldf.DatasetNm = "AddCardHolder"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using

            End If

        Catch ex As EBTMessageLogException

            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddCardHolderCard")
            ' The "-" prefix marks a log write that failed after the host call had already
            ' returned its code.
            response = "-" + response


        Catch ex As Exception

            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddCardholderCard")
            End If


            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        Return response

    End Function

    ''' <summary>
    ''' Searches the host for cardholders and their cards and returns the results wrapped in
    ''' EBTHostResponse, with ReturnCode holding the host code. Unlike the add and update
    ''' operations, it has no connected type 2 path and no LogTrail steps: every call goes to the
    ''' host. The serialized host reply is saved in the response log with the request unless the
    ''' connected type is 4.
    ''' </summary>
    Public Function GetCardholdersCards( _
    ByVal sessionID As System.Guid, _
    ByVal connectedType As Byte, _
     ByVal incfID As System.Guid, _
        ByVal mailingAddress As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardHolderMailingAddress, _
        ByVal relationship As String, _
        ByVal cardNumber As String, _
        ByVal dateOfBirth As DateTime, _
        ByVal searchStartDate As DateTime, _
        ByVal searchEndDate As DateTime, _
        ByVal cardholderPerson As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardHolderPerson, _
        ByVal statusCode As String, _
        ByVal typeCode As String, _
        ByVal householdID As String, _
        ByVal messageheader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBTHostResponse(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardholderCards) Implements ICDPEBTHostService.GetCardholdersCards

        ' response.result stays Nothing until a branch of the retry loop assigns a
        ' CardholderCards. Every branch that ends the loop assigns one, so result is Nothing only
        ' when the loop never runs.
        Dim response As New EBTHostResponse(Of CardholderCards)
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New CardHolderGetEntity
            ' All search inputs are copied into CardHolderGetEntity so the message log records
            ' exactly what was searched.
            parameters.IncfId = incfID
            parameters.CardholderMailingAddress = mailingAddress
            parameters.CardholderPerson = cardholderPerson
            parameters.CardNumber = cardNumber
            parameters.DateOfBirth = dateOfBirth
            parameters.HouseholdID = householdID
            parameters.Relationship = relationship
            parameters.SearchEndDate = searchEndDate
            parameters.SearchStartDate = searchStartDate
            parameters.StatusCode = statusCode
            parameters.TypeCode = typeCode
            parameters.Messageheader = messageheader

            'Fetch the system parameters:
            Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
            ' The system parameters are read on every call here, including connected type 4,
            ' because this operation always contacts the host.
            Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
            Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
            Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
            Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
            Dim dispositionCode As String = String.Empty
            Dim ebtHostReturnCode As String = String.Empty
            'Increase the retry by one since we are considering the first one also in the retry
            retriesRemaining = retriesRemaining + 1


            ' Both cardholderPerson and mailingAddress are required. They are read without null
            ' checks, and a Nothing argument ends the call in a fault through the general catch.
            Dim cardholdername As New www.fns.usda.gov.wic.universal2014.CardholderNameObject With
                        {
                            .First = cardholderPerson.FirstName,
                            .Last = cardholderPerson.LastName,
                            .MiddleInitial = cardholderPerson.MiddleInitial,
                            .Suffix = cardholderPerson.Suffix
                       }

            ' ZipCodePrimary is the first five characters of ZIPCode, so ZIPCode needs at least
            ' five. The extension is added afterwards for values of nine or more characters.
            Dim cardholderAddress As New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject With
                {
                        .AddressLine1 = mailingAddress.AddressLine1,
                        .AddressLine2 = mailingAddress.AddressLine2,
                        .City = mailingAddress.City,
                        .[State] = mailingAddress.StateAbbreviation,
                        .ZipCode = New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressZipCodeObject With
                            {
                                .ZipCodePrimary = mailingAddress.ZIPCode.Substring(0, 5)
                            }
             }

            If (mailingAddress.ZIPCode.Length > 5 AndAlso
             mailingAddress.ZIPCode.Length >= 9) Then
                cardholderAddress.ZipCode.ZipCodeExtended = mailingAddress.ZIPCode.Substring(5)

            End If

            ' The header is built as in the add operations: configured password and a 17-digit UTC
            ' transaction ID.
            Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageheader.ClinicID,
                    .FunctionReturnCode = messageheader.FunctionReturnCode,
                    .ICDVersion = messageheader.ICDVersion,
                    .InitiatingUserID = messageheader.InitiatingUserID,
                    .LocalAgencyID = messageheader.LocalAgencyID,
                    .MessageType = messageheader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageheader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageheader.Username,
                    .WICEBTSystemID = messageheader.WICEBTSystemID,
                    .WICMISSystemID = messageheader.WICMISSystemID,
                    .WICStateAgencyID = messageheader.WICStateAgencyID,
                    .WorkstationID = messageheader.WorkstationID
                }

            Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)
            ' Holds the XML of the most recent non-null host result across attempts, so after 0121
            ' retries the log stores the final reply. It stays Nothing when every attempt returns
            ' nothing or throws.
            Dim capturedResponsePayLoad As String = Nothing

            While retriesRemaining > 0

                Try

                    Dim result As www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult = ebtChanel.GetCardholdersCards( _
                        cardholderAddress, _
                        relationship, _
                        cardNumber, _
                        dateOfBirth, _
                        searchStartDate, _
                        searchEndDate, _
                        cardholdername, _
                        statusCode, _
                        typeCode, _
                        householdID, _
                        msgH _
                    )

                    If Not result Is Nothing Then
                        ' The result is serialized before it is examined, so error and 0121
                        ' replies are also kept for the log.
                        capturedResponsePayLoad = Me.SerializeTheResponse(Of www.fns.usda.gov.wic.universal2014.GetCardholdersCardsResult)(result)
                    End If

                    Select Case True
                        ' When there is no usable result, the caller's own header is copied with
                        ' FunctionReturnCode set to 9999, and CardholderSearchResults is set to
                        ' Nothing.
                        Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                            'If the result is not successful make the state as Active
                            ebtHostReturnCode = "9999"    'Do not know the returncode
                            Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(messageheader)
                            tempMessageHeader.FunctionReturnCode = ebtHostReturnCode
                            dispositionCode = "A".PadRight(4)
                            Dim tempCardholderCards As New CardholderCards
                            tempCardholderCards.MessageHeader = tempMessageHeader
                            tempCardholderCards.CardholderSearchResults = Nothing
                            response.result = tempCardholderCards
                            retriesRemaining = 0
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))

                            'If the result is successful make the state as Succcess
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            ' On success the host's header is copied back to the caller, including
                            ' its FunctionReturnCode of 0000.
                            Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(result.MessageHeader)
                            dispositionCode = "S".PadRight(4)

                            Dim tempCardholderCards As New CardholderCards
                            tempCardholderCards.MessageHeader = tempMessageHeader

                            ' Results are mapped only when the host returned a non-empty list.
                            ' Each search result takes its card effective date, the PIN status
                            ' code as CardStatusCode, and WICMISAccountID as HouseholdID.
                            If Not result.CardholderResults Is Nothing AndAlso result.CardholderResults.Count > 0 Then

                                For Each cardholderResult As www.fns.usda.gov.wic.universal2014.CardholderSearchResult In result.CardholderResults

                                    Dim tempCardholderSearchResults As New CardholderSearchResult With
                                        {
                                            .CardEffectiveDate = cardholderResult.EffectiveDate,
                                            .CardStatusCode = cardholderResult.PINStatusCode,
                                            .HouseholdID = cardholderResult.WICMISAccountID
                                        }


                                    ' Cardholder details are optional for each result. When
                                    ' present, the account ID is also copied onto the Cardholder
                                    ' as its HouseholdID.
                                    If cardholderResult.CardholderObject IsNot Nothing Then

                                        Dim tempCardholder As New CardHolder With
                                        {
                                            .CardNumber = cardholderResult.CardholderObject.CardNumber,
                                            .HouseholdID = cardholderResult.WICMISAccountID,
                                            .PhoneNumber = cardholderResult.CardholderObject.PhoneNumber,
                                            .ReasonCode = cardholderResult.CardholderObject.ReasonCode,
                                            .Relationship = cardholderResult.CardholderObject.Relationship,
                                            .StatusCode = cardholderResult.CardholderObject.StatusCode,
                                            .TypeCode = cardholderResult.CardholderObject.TypeCode
                                        }
                                        tempCardholderSearchResults.Cardholder = tempCardholder

                                        If cardholderResult.CardholderObject.MailingAddress IsNot Nothing Then
                                            Dim address As New CardHolderMailingAddress With
                                            {
                                                .AddressLine1 = cardholderResult.CardholderObject.MailingAddress.AddressLine1,
                                                .AddressLine2 = cardholderResult.CardholderObject.MailingAddress.AddressLine2,
                                                .City = cardholderResult.CardholderObject.MailingAddress.City,
                                                .StateAbbreviation = cardholderResult.CardholderObject.MailingAddress.State
                                            }

                                            ' The ZIP parts are joined without a separator:
                                            ' primary "12345" and extension "6789" give
                                            ' "123456789", the same nine-character form that the
                                            ' outgoing mapping splits after the fifth character.
                                            If cardholderResult.CardholderObject.MailingAddress.ZipCode IsNot Nothing Then
                                                address.ZIPCode = cardholderResult.CardholderObject.MailingAddress.ZipCode.ZipCodePrimary
                                                If Not String.IsNullOrWhiteSpace(cardholderResult.CardholderObject.MailingAddress.ZipCode.ZipCodeExtended) Then
                                                    address.ZIPCode = String.Concat(address.ZIPCode, cardholderResult.CardholderObject.MailingAddress.ZipCode.ZipCodeExtended)
                                                End If
                                            End If
                                            tempCardholder.CardholderMailingAddress = address

                                        End If

                                        ' Only first name, last name, middle initial and suffix
                                        ' are copied into the CardHolderPerson.
                                        If cardholderResult.CardholderObject.Name IsNot Nothing Then
                                            Dim cardholderPersonname As New CardHolderPerson With
                                                {
                                                    .FirstName = cardholderResult.CardholderObject.Name.First,
                                                    .LastName = cardholderResult.CardholderObject.Name.Last,
                                                    .MiddleInitial = cardholderResult.CardholderObject.Name.MiddleInitial,
                                                    .Suffix = cardholderResult.CardholderObject.Name.Suffix
                                                }
                                            tempCardholder.CardholderPerson = cardholderPersonname
                                        End If

                                    End If

                                    ' The search result is added even when CardholderObject is
                                    ' Nothing, so the caller still sees its effective date, status
                                    ' and household ID.
                                    tempCardholderCards.CardholderSearchResults.Add(tempCardholderSearchResults)

                                Next

                            End If

                            response.result = tempCardholderCards
                            retriesRemaining = 0
                        ' Code 0121 retries with a new transaction ID. The final 0121 returns the
                        ' host header with no search results.
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                            'If the result is duplicate then, StatusCode = Active
                            msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                            retriesRemaining = retriesRemaining - 1
                            If retriesRemaining = 0 Then
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(result.MessageHeader)
                                dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                Dim tempCardholderCards As New CardholderCards
                                tempCardholderCards.MessageHeader = tempMessageHeader
                                tempCardholderCards.CardholderSearchResults = Nothing
                                response.result = tempCardholderCards
                            End If
                        Case Else
                            'If an error occurs then Make the state as Active
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            ' Any other code is final: the host header, with its code, is returned
                            ' together with no search results.
                            Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(result.MessageHeader)
                            dispositionCode = "A".PadRight(4)
                            Dim tempCardholderCards As New CardholderCards
                            tempCardholderCards.MessageHeader = tempMessageHeader
                            tempCardholderCards.CardholderSearchResults = Nothing
                            response.result = tempCardholderCards
                            retriesRemaining = 0
                    End Select

                Catch TimeOutEx As TimeoutException
                    ' Timeouts and communication failures return the caller's header with an empty
                    ' FunctionReturnCode and disposition "T". capturedResponsePayLoad keeps any
                    ' earlier reply for the log.
                    ebtHostReturnCode = String.Empty
                    Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(messageheader)
                    tempMessageHeader.FunctionReturnCode = ebtHostReturnCode
                    dispositionCode = "T".PadRight(4)
                    Dim tempCardholderCards As New CardholderCards
                    tempCardholderCards.MessageHeader = tempMessageHeader
                    tempCardholderCards.CardholderSearchResults = Nothing
                    response.result = tempCardholderCards
                    retriesRemaining = 0
                Catch ComEx As CommunicationException
                    ebtHostReturnCode = String.Empty
                    Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(messageheader)
                    tempMessageHeader.FunctionReturnCode = ebtHostReturnCode
                    dispositionCode = "T".PadRight(4)
                    Dim tempCardholderCards As New CardholderCards
                    tempCardholderCards.MessageHeader = tempMessageHeader
                    tempCardholderCards.CardholderSearchResults = Nothing
                    response.result = tempCardholderCards
                    retriesRemaining = 0
                Catch ex As Exception
                    'If an exception occurs then Make the state as Active
                    ebtHostReturnCode = "9999"
                    ' Other exceptions, including mapping failures inside the success branch,
                    ' report 9999 with the caller's header and no results.
                    Dim tempMessageHeader As MessageHeader = Me.CreateMessageHeader(messageheader)
                    tempMessageHeader.FunctionReturnCode = ebtHostReturnCode
                    dispositionCode = "A".PadRight(4)
                    Dim tempCardholderCards As New CardholderCards
                    tempCardholderCards.MessageHeader = tempMessageHeader
                    tempCardholderCards.CardholderSearchResults = Nothing
                    response.result = tempCardholderCards
                    retriesRemaining = 0
                End Try

            End While
            ' ReturnCode mirrors the code recorded in the log: empty after a timeout, 9999 when
            ' there is no usable reply, and otherwise the host's code.
            response.ReturnCode = ebtHostReturnCode

            If connectedType <> 4 Then
                ' Unlike the add and update operations, the reply XML is saved with the request,
                ' so a search can be inspected afterwards.
                Me.SaveTheMessageLog(Of CardHolderGetEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, capturedResponsePayLoad, parameters.Messageheader)
            End If

        Catch ex As EBTMessageLogException

            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetCardholdersCards")
            ' A failed log write keeps the result and prefixes ReturnCode with "-", so "0000"
            ' becomes "-0000".
            response.ReturnCode = "-" + response.ReturnCode

        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetCardholdersCards")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try
        Return response
    End Function

    ''' <summary>
    ''' Sends an update for an existing card (action code, optional replacement card number,
    ''' effective date), or stores it as an UpdateCardHolder diffgram for connected type 2. Unlike
    ''' AddCardholderCard, it reads CardholderPerson and CardholderMailingAddress without null
    ''' checks, so both must be present or the call ends in a fault.
    ''' </summary>
    Public Function UpdateCardholderCard( _
       ByVal sessionID As System.Guid, _
     ByVal connectedType As Byte, _
     ByVal version As String, _
     ByVal incfID As System.Guid, _
        ByVal actionCode As String, _
        ByVal cardholder As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardHolder, _
        ByVal replacementCardNumber As String, _
        ByVal effectiveDate As DateTime, _
        ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.UpdateCardholderCard

        Dim response As String = String.Empty
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New CardholderUpdateEntity
            ' The action code, replacement card number and effective date are stored in the entity
            ' too, so a replay through the entity or byte-array overload sends the same update.
            parameters.ActionCode = actionCode
            parameters.Cardholder = cardholder
            parameters.EffectiveDate = effectiveDate
            parameters.IncfId = incfID
            parameters.Messageheader = messageHeader
            parameters.ReplacementCardNumber = replacementCardNumber

            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                compressedMessage = Me.Compress(Of CardholderUpdateEntity)(parameters)
            End If

            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then

                stepCount = Me.LogTrail(New Exception("Started Update CardHolder Card"), sessionID, stepCount, "Update CardHolder Card")
                stepCount = Me.LogTrail(New Exception("Getting System Paramaters"), sessionID, stepCount, "Update CardHolder Card")

                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                ' Same positional system-parameter read as in the other operations.
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1

                stepCount = Me.LogTrail(New Exception("Mapping the Card Holder object"), sessionID, stepCount, "Update CardHolder Card")

                'Map the Parameter to the respective object
                Dim cardholderObject As New www.fns.usda.gov.wic.universal2014.CardholderObject With
                    {
                        .CardNumber = cardholder.CardNumber,
                        .DateOfBirth = cardholder.CardholderPerson.DateOfBirth
                    }

                ' Gender is filtered as in the other mappings. DateOfBirth was already read from
                ' CardholderPerson in the initializer, so an absent person fails there first.
                If Not String.IsNullOrWhiteSpace(cardholder.CardholderPerson.Gender) Then
                    If (cardholder.CardholderPerson.Gender.Trim().Equals("F", System.StringComparison.CurrentCultureIgnoreCase) _
                        OrElse cardholder.CardholderPerson.Gender.Trim().Equals("M", System.StringComparison.CurrentCultureIgnoreCase)) Then
                        cardholderObject.Gender = cardholder.CardholderPerson.Gender
                    End If
                End If

                cardholderObject.LanguageCode = cardholder.CardholderPerson.LanguageCode

                ' The card-level fields come from the CardHolder itself, not from its person.
                cardholderObject.PhoneNumber = cardholder.PhoneNumber
                cardholderObject.ReasonCode = cardholder.ReasonCode
                cardholderObject.Relationship = cardholder.Relationship
                cardholderObject.StatusCode = cardholder.StatusCode
                cardholderObject.TypeCode = cardholder.TypeCode

                Dim name As New www.fns.usda.gov.wic.universal2014.CardholderNameObject
                name.First = cardholder.CardholderPerson.FirstName
                name.Last = cardholder.CardholderPerson.LastName
                name.MiddleInitial = cardholder.CardholderPerson.MiddleInitial
                name.Suffix = cardholder.CardholderPerson.Suffix

                cardholderObject.Name = name

                Dim cardholderAddress As New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressObject With
               {
                   .AddressLine1 = cardholder.CardholderMailingAddress.AddressLine1,
                   .AddressLine2 = cardholder.CardholderMailingAddress.AddressLine2,
                   .City = cardholder.CardholderMailingAddress.City,
                   .[State] = cardholder.CardholderMailingAddress.StateAbbreviation
               }

                Dim cardholderZipCode As New www.fns.usda.gov.wic.universal2014.CardholderMailingAddressZipCodeObject
                ' The ZIP is split the same way: a five-character primary part, and an extension
                ' from the sixth character on for values nine or more characters long.
                cardholderZipCode.ZipCodePrimary = cardholder.CardholderMailingAddress.ZIPCode.Substring(0, 5)
                If (cardholder.CardholderMailingAddress.ZIPCode.Length > 5 AndAlso _
                    cardholder.CardholderMailingAddress.ZIPCode.Length >= 9) Then
                    cardholderZipCode.ZipCodeExtended = cardholder.CardholderMailingAddress.ZIPCode.Substring(5)
                End If
                cardholderAddress.ZipCode = cardholderZipCode

                cardholderObject.MailingAddress = cardholderAddress

                stepCount = Me.LogTrail(New Exception("Mapping the Message Header"), sessionID, stepCount, "Update CardHolder Card")

                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
             {
                 .ClinicID = messageHeader.ClinicID,
                 .FunctionReturnCode = messageHeader.FunctionReturnCode,
                 .ICDVersion = messageHeader.ICDVersion,
                 .InitiatingUserID = messageHeader.InitiatingUserID,
                 .LocalAgencyID = messageHeader.LocalAgencyID,
                 .MessageType = messageHeader.MessageType,
                 .Password = ebtHostPassword,
                 .TransmissionDateTime = messageHeader.TransmissionDateTime,
                 .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                 .Username = messageHeader.Username,
                 .WICEBTSystemID = messageHeader.WICEBTSystemID,
                 .WICMISSystemID = messageHeader.WICMISSystemID,
                 .WICStateAgencyID = messageHeader.WICStateAgencyID,
                 .WorkstationID = messageHeader.WorkstationID
             }

                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                While retriesRemaining > 0

                    Try

                        stepCount = Me.LogTrail(New Exception("Sending the request"), sessionID, stepCount, "Update CardHolder Card")

                        ' effectiveDate is a plain DateTime here and is sent as given. HouseholdID
                        ' comes from the cardholder instead of being passed separately.
                        Dim result As www.fns.usda.gov.wic.universal2014.UpdateCardholderCardResult = ebtChanel.UpdateCardholderCard( _
                                actionCode, _
                                cardholderObject, _
                                replacementCardNumber, _
                                effectiveDate, _
                                cardholder.HouseholdID, _
                                msgH _
                            )

                        stepCount = Me.LogTrail(New Exception("Request Sent"), sessionID, stepCount, "Update CardHolder Card")

                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try

                End While

                ' As elsewhere, the log is saved only for calls that are not connected type 4
                ' replays.
                If connectedType <> 4 Then
                    stepCount = Me.LogTrail(New Exception("Saving the Message Log"), sessionID, stepCount, "Update CardHolder Card")
                    Me.SaveTheMessageLog(Of CardholderUpdateEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.Messageheader)
                    stepCount = Me.LogTrail(New Exception("Saved the Message Log"), sessionID, stepCount, "Update CardHolder Card")
                End If

                stepCount = Me.LogTrail(New Exception("Ended Update CardHolder Card"), sessionID, stepCount, "Update CardHolder Card")

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If

            If connectedType = 2 Then

                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()
                    ' UpdateCardHolder is the dataset name. The byte-array UpdateCardholderCard
                    ' overload decompresses the same CardholderUpdateEntity.
                    ldf.DatasetNm = "UpdateCardHolder"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using

            End If

        Catch ex As EBTMessageLogException

            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - UpdateCardholderCard")
            response = "-" + response


        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - UpdateCardholderCard")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        Return response

    End Function
    ''' <summary>
    ''' Sends an Update EBA request for a household with an action code, optional effective date,
    ''' reason code and new MIS account ID, or stores it as an UpdateEBA diffgram for connected type
    ''' 2. The household mapping is identical to AddEBA's, so HeadOfHouseholdPerson and
    ''' HouseholdMailingAddress are required.
    ''' </summary>
    Public Function UpdateEBA( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal version As String, _
        ByVal incfID As System.Guid, _
        ByVal actionCode As String, _
        ByVal effectiveDate As Nullable(Of Date), _
        ByVal household As TALMEBEX.Services.CDPEBTHost.BusinessObjects.Household, _
        ByVal reasonCode As String, _
        ByVal newMISAccountID As String, _
        ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.UpdateEBA

        Dim response As String = String.Empty
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try
            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New EBAUpdateEntity
            parameters.IncfId = incfID
            parameters.Household = household
            parameters.ActionCode = actionCode
            ' EffectiveDate is Nullable(Of Date). Nothing stays Nothing in the entity and is
            ' passed to the host unchanged.
            parameters.EffectiveDate = effectiveDate
            parameters.ReasonCode = reasonCode
            parameters.NewMISAccountID = newMISAccountID
            parameters.MessageHeader = messageHeader

            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                compressedMessage = Me.Compress(Of EBAUpdateEntity)(parameters)
            End If
            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then

                stepCount = Me.LogTrail(New Exception("Started Update EBA"), sessionID, stepCount, "Update EBA")
                stepCount = Me.LogTrail(New Exception("Getting System Paramaters"), sessionID, stepCount, "Update EBA")

                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1

                ' The mapping steps that follow repeat AddEBA's, including the F/M gender filter
                ' and the five-character ZIP split.
                stepCount = Me.LogTrail(New Exception("Mapping the Household object"), sessionID, stepCount, "Update EBA")

                'Map the Parameter to the respective object
                Dim hoh As New www.fns.usda.gov.wic.universal2014.HeadOfHouseholdObject With
                    {
                        .DateOfBirth = household.HeadOfHouseholdPerson.DateOfBirth
                    }

                If Not String.IsNullOrWhiteSpace(household.HeadOfHouseholdPerson.Gender) Then
                    If (household.HeadOfHouseholdPerson.Gender.Trim().Equals("F", System.StringComparison.CurrentCultureIgnoreCase) _
                        OrElse household.HeadOfHouseholdPerson.Gender.Trim().Equals("M", System.StringComparison.CurrentCultureIgnoreCase)) Then
                        hoh.Gender = household.HeadOfHouseholdPerson.Gender
                    End If
                End If

                hoh.LanguageCode = household.HeadOfHouseholdPerson.LanguageCode


                Dim name As New www.fns.usda.gov.wic.universal2014.HeadOfHouseholdNameObject
                name.First = household.HeadOfHouseholdPerson.FirstName
                name.Last = household.HeadOfHouseholdPerson.LastName
                name.MiddleInitial = household.HeadOfHouseholdPerson.MiddleInitial
                name.Suffix = household.HeadOfHouseholdPerson.Suffix

                hoh.HeadOfHouseholdName = name

                Dim hmadr As New www.fns.usda.gov.wic.universal2014.HouseholdMailingAddressObject With
                    {
                        .AddressLine1 = household.HouseholdMailingAddress.AddressLine1,
                        .AddressLine2 = household.HouseholdMailingAddress.AddressLine2,
                        .City = household.HouseholdMailingAddress.City,
                        .[State] = household.HouseholdMailingAddress.StateAbbreviation
                    }

                Dim iHouseholdMailingAddressZipCode As New www.fns.usda.gov.wic.universal2014.HouseholdMailingAddressZipCodeObject
                iHouseholdMailingAddressZipCode.ZipCodePrimary = household.HouseholdMailingAddress.ZIPCode.Substring(0, 5)
                If (household.HouseholdMailingAddress.ZIPCode.Length > 5 AndAlso _
                    household.HouseholdMailingAddress.ZIPCode.Length >= 9) Then
                    iHouseholdMailingAddressZipCode.ZipCodeExtended = household.HouseholdMailingAddress.ZIPCode.Substring(5)
                End If
                hmadr.ZipCode = iHouseholdMailingAddressZipCode

                hoh.HouseholdMailingAddress = hmadr

                stepCount = Me.LogTrail(New Exception("Mapping the Message Header"), sessionID, stepCount, "Update EBA")

                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageHeader.ClinicID,
                    .FunctionReturnCode = messageHeader.FunctionReturnCode,
                    .ICDVersion = messageHeader.ICDVersion,
                    .InitiatingUserID = messageHeader.InitiatingUserID,
                    .LocalAgencyID = messageHeader.LocalAgencyID,
                    .MessageType = messageHeader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageHeader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageHeader.Username,
                    .WICEBTSystemID = messageHeader.WICEBTSystemID,
                    .WICMISSystemID = messageHeader.WICMISSystemID,
                    .WICStateAgencyID = messageHeader.WICStateAgencyID,
                    .WorkstationID = messageHeader.WorkstationID
                }

                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                While retriesRemaining > 0

                    Try

                        stepCount = Me.LogTrail(New Exception("Sending the request"), sessionID, stepCount, "Update EBA")

                        ' The host receives the household ID from the Household object and the new
                        ' MIS account ID as a separate argument.
                        Dim result As www.fns.usda.gov.wic.universal2014.UpdateEBAResult = ebtChanel.UpdateEBA( _
                            actionCode, _
                            effectiveDate, _
                            hoh, _
                            reasonCode, _
                            household.HouseholdID, _
                            newMISAccountID, _
                            msgH _
                        )

                        stepCount = Me.LogTrail(New Exception("Request Sent"), sessionID, stepCount, "Update EBA")

                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try

                End While

                If connectedType <> 4 Then
                    stepCount = Me.LogTrail(New Exception("Saving the Message Log"), sessionID, stepCount, "Update EBA")
                    Me.SaveTheMessageLog(Of EBAUpdateEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.MessageHeader)
                    stepCount = Me.LogTrail(New Exception("Saved the Message Log"), sessionID, stepCount, "Update EBA")
                End If

                stepCount = Me.LogTrail(New Exception("Ended Update EBA"), sessionID, stepCount, "Update EBA")

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If

            If connectedType = 2 Then

                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()
                    ' The dataset name is UpdateEBA. The byte-array UpdateEBA overload reads it
                    ' back as EBAUpdateEntity.
                    ldf.DatasetNm = "UpdateEBA"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using

            End If

        Catch ex As EBTMessageLogException

            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - UpdateEBA")
            response = "-" + response


        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - UpdateEBA")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        Return response

    End Function

    ''' <summary>
    ''' Adds or updates monthly food benefits for a household card, or stores them as an
    ''' AdjustBenefits diffgram for connected type 2. This is the only message type that the
    ''' per-household ResendMessages overload replays.
    ''' </summary>
    Public Function AdjustBenefits( _
    ByVal sessionID As System.Guid, _
     ByVal connectedType As Byte, _
    ByVal version As String, _
    ByVal incfID As System.Guid, _
    ByVal householdBenefit As TALMEBEX.Services.CDPEBTHost.BusinessObjects.HouseholdBenefit, _
     ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.AdjustBenefits

        Dim response As String = String.Empty
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New BenefitEntity
            parameters.IncfId = incfID
            parameters.HouseholdBenefit = householdBenefit
            parameters.Messageheader = messageHeader

            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                compressedMessage = Me.Compress(Of BenefitEntity)(parameters)
            End If

            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then

                stepCount = Me.LogTrail(New Exception("Started Adjust Benefits"), sessionID, stepCount, "Adjust Benefits")
                stepCount = Me.LogTrail(New Exception("Getting System Paramaters"), sessionID, stepCount, "Adjust Benefits")

                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1


                stepCount = Me.LogTrail(New Exception("Mapping the Monthly Food Benefits object"), sessionID, stepCount, "Adjust Benefits")

                'Map the Parameter to the respective object
                Dim monthlyFoodBenefits As New List(Of www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject)
                ' Turns the business objects into host arrays. Each MonthlyFoodBenefit becomes one
                ' MonthlyFoodBenefitObject with its own FoodBenefitObject array, in the same
                ' order. For example, two months with three food items and one food item produce
                ' two monthly objects holding arrays of length three and one. A Nothing
                ' MonthlyFoodBenefits or Foodbenefits list throws in its For Each and ends in a
                ' fault.
                For Each mfb As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MonthlyFoodBenefit In householdBenefit.MonthlyFoodBenefits
                    Dim monthlyFoodBenefitObject As New www.fns.usda.gov.wic.universal2014.MonthlyFoodBenefitObject With
                        {
                            .BenefitBeginDate = mfb.BenefitBeginDate,
                            .BenefitEndDate = mfb.BenefitEndDate,
                            .BenefitIssuanceID = mfb.BenefitIsuuanceID
                        }
                    Dim foodBenefits As New List(Of www.fns.usda.gov.wic.universal2014.FoodBenefitObject)
                    For Each fb As TALMEBEX.Services.CDPEBTHost.BusinessObjects.Foodbenefit In mfb.Foodbenefits
                        Dim foodBenefitObject As New www.fns.usda.gov.wic.universal2014.FoodBenefitObject
                        foodBenefitObject.BenefitQuantity = fb.BenefitQuantity
                        foodBenefitObject.CategoryCode = fb.CategoryCode
                        foodBenefitObject.CategoryLongDescription = fb.CategoryLongDescription
                        foodBenefitObject.SubcategoryCode = fb.SubcategoryCode
                        foodBenefitObject.SubcategoryLongDescription = fb.SubcategoryLongDescription
                        foodBenefits.Add(foodBenefitObject)
                    Next
                    monthlyFoodBenefitObject.FoodBenefits = foodBenefits.ToArray()
                    monthlyFoodBenefits.Add(monthlyFoodBenefitObject)
                Next

                stepCount = Me.LogTrail(New Exception("Mapping the Message Header"), sessionID, stepCount, "Adjust Benefits ")

                ' Unlike the other operations, the first attempt reuses the caller's
                ' UniqueTransactionID. A fresh timestamp replaces it only after a 0121 reply.
                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                    {
                        .ClinicID = messageHeader.ClinicID,
                        .FunctionReturnCode = messageHeader.FunctionReturnCode,
                        .ICDVersion = messageHeader.ICDVersion,
                        .InitiatingUserID = messageHeader.InitiatingUserID,
                        .LocalAgencyID = messageHeader.LocalAgencyID,
                        .MessageType = messageHeader.MessageType,
                        .Password = ebtHostPassword,
                        .TransmissionDateTime = messageHeader.TransmissionDateTime,
                        .UniqueTransactionID = messageHeader.UniqueTransactionID,
                        .Username = messageHeader.Username,
                        .WICEBTSystemID = messageHeader.WICEBTSystemID,
                        .WICMISSystemID = messageHeader.WICMISSystemID,
                        .WICStateAgencyID = messageHeader.WICStateAgencyID,
                        .WorkstationID = messageHeader.WorkstationID
                    }

                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                While retriesRemaining > 0
                    Try

                        stepCount = Me.LogTrail(New Exception("Sending the request"), sessionID, stepCount, "Adjust Benefits")
                        ' ActionCode, CardNumber, HouseholdID and ReasonCode come straight from
                        ' the HouseholdBenefit. The same CardNumber is what the resend paths pass
                        ' to UpdateAfterResend for this message type.
                        Dim result As www.fns.usda.gov.wic.universal2014.AddUpdateBenefitsResult = ebtChanel.AddUpdateBenefits(
                            householdBenefit.ActionCode,
                            householdBenefit.CardNumber,
                            householdBenefit.HouseholdID,
                            householdBenefit.ReasonCode,
                            monthlyFoodBenefits.ToArray(),
                            msgH
                        )
                        stepCount = Me.LogTrail(New Exception("Request Sent"), sessionID, stepCount, "Adjust Benefits")
                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try
                End While

                If connectedType <> 4 Then
                    stepCount = Me.LogTrail(New Exception("Saving the Message Log"), sessionID, stepCount, "Adjust Benefits")
                    Me.SaveTheMessageLog(Of BenefitEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.Messageheader)
                    stepCount = Me.LogTrail(New Exception("Saved the Message Log"), sessionID, stepCount, "Adjust Benefits ")
                End If

                stepCount = Me.LogTrail(New Exception("Ended Adjust Benefits"), sessionID, stepCount, "Adjust Benefits")

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If
            If connectedType = 2 Then
                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()
                    ' The dataset name is AdjustBenefits. It is read back through Decompress(Of
                    ' BenefitEntity) in the byte-array overload.
                    ldf.DatasetNm = "AdjustBenefits"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using
            End If
        Catch ex As EBTMessageLogException
            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AdjustBenefits")
            response = "-" + response
        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - Adjustbenefits")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

    ''' <summary>
    ''' Adds or changes the PIN for a card by passing the caller's encrypted PIN block through to
    ''' the host, or stores the request as an AddUpdatePIN diffgram for connected type 2. It makes
    ''' no LogTrail calls, so its step counter stays 0 in error logs and faults.
    ''' </summary>
    Public Function AddUpdatePIN( _
         ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
                   ByVal version As String, _
            ByVal incfID As System.Guid, _
               ByVal actionCode As String, _
            ByVal cardNumber As String, _
            ByVal encryptedPINBlock As String, _
            ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As String Implements ICDPEBTHostService.AddUpdatePIN

        Dim response As String = String.Empty
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New AddUpdatePINEntity
            parameters.IncfId = incfID
            parameters.ActionCode = actionCode
            parameters.CardNumber = cardNumber
            ' The PIN block is kept in the entity exactly as received. That is the value
            ' compressed for type 2, or written into the message log XML otherwise.
            parameters.EncryptedPINBlock = encryptedPINBlock
            parameters.MessageHeader = messageHeader

            Dim compressedMessage As Byte() = Nothing

            If connectedType = 2 Then
                compressedMessage = Me.Compress(Of AddUpdatePINEntity)(parameters)
            End If

            ' Try calling the EBTHost Only if it is not a LaptopDB Call
            If connectedType <> 2 Then
                'Fetch the system parameters:
                Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
                Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
                Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
                Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
                Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
                Dim dispositionCode As String = String.Empty
                Dim ebtHostReturnCode As String = String.Empty
                'Increase the retry by one since we are considering the first one also in the retry
                retriesRemaining = retriesRemaining + 1

                Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                    {
                        .ClinicID = messageHeader.ClinicID,
                        .FunctionReturnCode = messageHeader.FunctionReturnCode,
                        .ICDVersion = messageHeader.ICDVersion,
                        .InitiatingUserID = messageHeader.InitiatingUserID,
                        .LocalAgencyID = messageHeader.LocalAgencyID,
                        .MessageType = messageHeader.MessageType,
                        .Password = ebtHostPassword,
                        .TransmissionDateTime = messageHeader.TransmissionDateTime,
                        .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                        .Username = messageHeader.Username,
                        .WICEBTSystemID = messageHeader.WICEBTSystemID,
                        .WICMISSystemID = messageHeader.WICMISSystemID,
                        .WICStateAgencyID = messageHeader.WICStateAgencyID,
                        .WorkstationID = messageHeader.WorkstationID
                    }

                Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)

                While retriesRemaining > 0

                    Try

                        Dim result As www.fns.usda.gov.wic.universal2014.AddUpdatePinResult = ebtChanel.AddUpdatePIN( _
                          actionCode, _
                            cardNumber, encryptedPINBlock, _
                            msgH _
                        )

                        Select Case True
                            Case (result Is Nothing OrElse result.MessageHeader Is Nothing)
                                'If the result is not successful make the state as Active
                                ebtHostReturnCode = "9999"    'Do not know the returncode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            ' Return code 1314 is accepted as success alongside 0000, in this
                            ' operation only. Both are returned unchanged with disposition "S".
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0000") OrElse result.MessageHeader.FunctionReturnCode.Equals("1314"))
                                'If the result is successful make the state as Succcess
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "S".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                            Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                                'If the result is duplicate then, StatusCode = Active
                                msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                                retriesRemaining = retriesRemaining - 1
                                If retriesRemaining = 0 Then
                                    ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                    dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                    response = ebtHostReturnCode
                                End If
                            Case Else
                                'If an error occurs then Make the state as Active
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4)
                                response = ebtHostReturnCode
                                retriesRemaining = 0
                        End Select

                    Catch TimeOutEx As TimeoutException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ComEx As CommunicationException
                        ebtHostReturnCode = String.Empty
                        dispositionCode = "T".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    Catch ex As Exception
                        'If an exception occurs then Make the state as Active
                        ebtHostReturnCode = "9999"
                        dispositionCode = "A".PadRight(4)
                        response = ebtHostReturnCode
                        retriesRemaining = 0
                    End Try
                End While

                If connectedType <> 4 Then
                    Me.SaveTheMessageLog(Of AddUpdatePINEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, Nothing, parameters.MessageHeader)
                End If

            Else    ' This is when connectedType = 2
                response = String.Empty
            End If
            If connectedType = 2 Then
                Using df As New DisconnectedDiffgramService()
                    Dim ddEntity As New DisconnectedDiffgramDatasetEntity
                    Dim ldf As LaptopDiffgram = New LaptopDiffgram
                    ldf.ID = Guid.NewGuid()
                    ' The dataset name is AddUpdatePIN. The byte-array overload reads it back as
                    ' AddUpdatePINEntity.
                    ldf.DatasetNm = "AddUpdatePIN"
                    ldf.DatasetVersion = version
                    ldf.Diffgram = compressedMessage
                    ldf.InsertDt = DateTime.UtcNow
                    ldf.UpdateDt = DateTime.UtcNow
                    ldf.isNew = True
                    ddEntity.LaptopDiffgramList.Add(ldf)
                    df.SaveDiffgrams(ddEntity)
                End Using
            End If

        Catch ex As EBTMessageLogException
            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddUpdatePIN")
            response = "-" + response
        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddUpdatePIN")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

    ''' <summary>
    ''' Looks up benefit balances on the host for a card, household or benefit ID within optional
    ''' dates. It returns them grouped by benefit begin date, with food quantities summed per
    ''' category and subcategory. Like GetCardholdersCards, it always calls the host, makes no
    ''' LogTrail calls, and saves the serialized reply with the request unless the connected type is
    ''' 4.
    ''' </summary>
    Public Function GetBenefitBalance( _
        ByVal sessionID As System.Guid, _
                  ByVal connectedType As Byte, _
            ByVal incfID As System.Guid, _
        ByVal uniquebenefitID As Nullable(Of Long), _
        ByVal householdID As String, _
        ByVal cardNumber As String, _
        ByVal searchStartDate As Nullable(Of DateTime), _
        ByVal searchEndDate As Nullable(Of DateTime), _
        ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
    ) As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBTHostResponse(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.HouseholdBenefitBalance) Implements ICDPEBTHostService.GetBenefitBalance

        Dim response As New EBTHostResponse(Of HouseholdBenefitBalance)
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try
            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If
            'Prepare the business object which holds the parameters
            Dim parameters As New BenefitBalanceEntity
            parameters.IncfId = incfID
            parameters.CardNumber = cardNumber
            parameters.HouseholdID = householdID
            parameters.SearchEndDate = searchEndDate
            parameters.SearchStartDate = searchStartDate
            ' uniquebenefitID and the two search dates are Nullable; they are recorded and sent
            ' unchanged, Nothing included.
            parameters.UniqueBenefitID = uniquebenefitID
            parameters.MessageHeader = messageHeader

            'Fetch the system parameters:
            Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
            Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
            Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
            Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
            Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
            Dim dispositionCode As String = String.Empty
            Dim ebtHostReturnCode As String = String.Empty
            'Increase the retry by one since we are considering the first one also in the retry
            retriesRemaining = retriesRemaining + 1

            Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageHeader.ClinicID,
                    .FunctionReturnCode = messageHeader.FunctionReturnCode,
                    .ICDVersion = messageHeader.ICDVersion,
                    .InitiatingUserID = messageHeader.InitiatingUserID,
                    .LocalAgencyID = messageHeader.LocalAgencyID,
                    .MessageType = messageHeader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageHeader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageHeader.Username,
                    .WICEBTSystemID = messageHeader.WICEBTSystemID,
                    .WICMISSystemID = messageHeader.WICMISSystemID,
                    .WICStateAgencyID = messageHeader.WICStateAgencyID,
                    .WorkstationID = messageHeader.WorkstationID
                }

            Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)
            ' Holds the most recent non-null reply, serialized, for the log entry saved after the
            ' loop.
            Dim capturedResponsePayLoad As String = Nothing

            While retriesRemaining > 0

                Try
                    Dim result As www.fns.usda.gov.wic.universal2014.BenefitBalanceResult = ebtChanel.GetBenefitBalance( _
                                uniquebenefitID, _
                                householdID, _
                                cardNumber, _
                                searchStartDate, _
                                searchEndDate, _
                           msgH _
                           )

                    If Not result Is Nothing Then
                        capturedResponsePayLoad = Me.SerializeTheResponse(Of www.fns.usda.gov.wic.universal2014.BenefitBalanceResult)(result)
                    End If

                    Select Case True
                        ' A reply whose BenefitBalances is Nothing falls into this first case and
                        ' is recorded as 9999 even if its header reports 0000. response.result
                        ' then stays Nothing.
                        Case (result Is Nothing OrElse result.MessageHeader Is Nothing OrElse result.BenefitBalances Is Nothing)
                            'If the result is not successful make the state as Active
                            ebtHostReturnCode = "9999"    'Do not know the returncode
                            dispositionCode = "A".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode
                            retriesRemaining = 0
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                            'If the result is successful make the state as Succcess
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            dispositionCode = "S".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode

                            'Instantiate the Result object
                            Dim tmpBenefitBalance As New HouseholdBenefitBalance()
                            ' The top-level card number and household ID come from the reply; the
                            ' balances are regrouped rather than copied one to one.
                            With tmpBenefitBalance
                                .CardNumber = result.CardNumber
                                .HouseholdID = result.WICMISAccountID

                                ' BenefitBalances cannot be Nothing here, because the first case
                                ' already handles that.
                                If (result.BenefitBalances IsNot Nothing) Then
                                    Dim benefitBalances As New List(Of www.fns.usda.gov.wic.universal2014.BenefitBalance)(result.BenefitBalances)
                                    ' datewiseBalances merges host entries that share a
                                    ' BenefitBeginDate into one BenefitBalance.
                                    ' foodBalancesDictionary holds, for each merged
                                    ' BenefitBalance, a map from food key to its running
                                    ' FoodBenefitBalance.
                                    Dim datewiseBalances As New Dictionary(Of DateTime, BenefitBalance)()
                                    Dim foodBalancesDictionary As New Dictionary(Of BenefitBalance, Dictionary(Of String, FoodBenefitBalance))

                                    For Each bb As www.fns.usda.gov.wic.universal2014.BenefitBalance In benefitBalances
                                        Dim currentBalance As BenefitBalance
                                        Dim foodBalances As Dictionary(Of String, FoodBenefitBalance)
                                        ' The first entry seen for a begin date creates the
                                        ' BenefitBalance and its food map; later entries with the
                                        ' same date reuse both.
                                        If (Not datewiseBalances.ContainsKey(bb.BenefitBeginDate)) Then
                                            currentBalance = New BenefitBalance()
                                            datewiseBalances.Add(bb.BenefitBeginDate, currentBalance)
                                            foodBalances = New Dictionary(Of String, FoodBenefitBalance)()
                                            foodBalancesDictionary.Add(currentBalance, foodBalances)
                                        End If
                                        currentBalance = datewiseBalances.Item(bb.BenefitBeginDate)
                                        With currentBalance
                                            ' Later entries with the same begin date overwrite
                                            ' BenefitEndDate and UniqueBenefitID, while
                                            ' AllUniqueBenefitIDs keeps every distinct ID. For
                                            ' example, entries with IDs 11 and 12 on one date
                                            ' leave UniqueBenefitID 12 and AllUniqueBenefitIDs
                                            ' {11, 12}. UniqueBenefitID.Value throws if the host
                                            ' omitted the ID.
                                            .BenefitBeginDate = bb.BenefitBeginDate
                                            .BenefitEndDate = bb.BenefitEndDate
                                            .UniqueBenefitID = bb.UniqueBenefitID
                                            If Not .AllUniqueBenefitIDs.Contains(bb.UniqueBenefitID.Value) Then
                                                .AllUniqueBenefitIDs.Add(bb.UniqueBenefitID.Value)
                                            End If
                                            If (bb.FoodBenefitBalances IsNot Nothing) Then
                                                Dim foodBenefitBalances As New List(Of www.fns.usda.gov.wic.universal2014.FoodBenefitBalanceObject)(bb.FoodBenefitBalances)
                                                For Each fbb As www.fns.usda.gov.wic.universal2014.FoodBenefitBalanceObject In foodBenefitBalances
                                                    Dim balances As Dictionary(Of String, FoodBenefitBalance) = foodBalancesDictionary.Item(currentBalance)
                                                    Dim foodBalance As FoodBenefitBalance
                                                    ' The key is the category padded to two digits
                                                    ' followed by the subcategory padded to three, so
                                                    ' category "2" with subcategory "15" gives "02015".
                                                    ' A Nothing CategoryCode or SubcategoryCode throws
                                                    ' here.
                                                    Dim foodBalanceKey = String.Concat(fbb.CategoryCode.PadLeft(2, "0"c), fbb.SubcategoryCode.PadLeft(3, "0"c))
                                                    If Not balances.ContainsKey(foodBalanceKey) Then
                                                        foodBalance = New FoodBenefitBalance()
                                                        balances.Add(foodBalanceKey, foodBalance)
                                                    End If
                                                    foodBalance = balances.Item(foodBalanceKey)

                                                    With foodBalance
                                                        ' Quantities accumulate across all entries with the
                                                        ' same date and key; for example, available amounts
                                                        ' of 2 and 3 from two entries give 5. The codes are
                                                        ' overwritten with the latest unpadded values.
                                                        .BenefitQuantityActiveHold += fbb.BenefitQuantityActiveHold
                                                        .BenefitQuantityAvailable += fbb.BenefitQuantityAvailable
                                                        .CategoryCode = fbb.CategoryCode
                                                        .SubCategoryCode = fbb.SubcategoryCode
                                                    End With
                                                    ' The Contains check stops the same
                                                    ' FoodBenefitBalance from being added again when a
                                                    ' later entry updates an existing key.
                                                    If Not .FoodBenefitBalances.Contains(foodBalance) Then
                                                        .FoodBenefitBalances.Add(foodBalance)
                                                    End If
                                                Next
                                            End If
                                        End With
                                        ' Each merged BenefitBalance is added to the result list
                                        ' once, when its date first appears. The list order
                                        ' therefore follows the first appearance of each begin
                                        ' date in the reply.
                                        If Not .BenefitBalances.Contains(currentBalance) Then
                                            .BenefitBalances.Add(currentBalance)
                                        End If
                                    Next
                                End If
                            End With
                            response.result = tmpBenefitBalance
                            retriesRemaining = 0
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                            'If the result is duplicate then, StatusCode = Active
                            msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                            retriesRemaining = retriesRemaining - 1
                            If retriesRemaining = 0 Then
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                response.ReturnCode = ebtHostReturnCode
                            End If
                        Case Else
                            'If an error occurs then Make the state as Active
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            dispositionCode = "A".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode
                            retriesRemaining = 0
                    End Select
                Catch TimeOutEx As TimeoutException
                    ebtHostReturnCode = String.Empty
                    dispositionCode = "T".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                Catch ComEx As CommunicationException
                    ebtHostReturnCode = String.Empty
                    dispositionCode = "T".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                Catch ex As Exception
                    'If an exception occurs then Make the state as Active
                    ebtHostReturnCode = "9999"
                    dispositionCode = "A".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                End Try
            End While
            If connectedType <> 4 Then
                Me.SaveTheMessageLog(Of BenefitBalanceEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, capturedResponsePayLoad, parameters.MessageHeader)
            End If
        Catch ex As EBTMessageLogException
            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetBenefitBalance")
            response.ReturnCode = "-" + response.ReturnCode
        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetBenefitBalance")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

    ''' <summary>
    ''' Retrieves a card's action history from the host for a date range, cardholder type and
    ''' household, and returns one CardHistoryResult per host search result. It follows
    ''' GetBenefitBalance's pattern: no type 2 path, a host call every time, and the reply XML saved
    ''' with the request unless the connected type is 4.
    ''' </summary>
    Public Function GetCardHistory( _
        ByVal sessionID As System.Guid, _
         ByVal connectedType As Byte, _
                   ByVal incfID As System.Guid, _
        ByVal cardNumber As String, _
        ByVal searchStartDate As Date, _
        ByVal searchEndDate As Date, _
        ByVal CardholderTypeCode As String, _
        ByVal householdID As String, _
        ByVal messageHeader As TALMEBEX.Services.CDPEBTHost.BusinessObjects.MessageHeader _
            ) As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBTHostResponse(Of List(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardHistoryResult)) Implements ICDPEBTHostService.GetCardHistory

        Dim response As New EBTHostResponse(Of List(Of CardHistoryResult))
        Dim stepCount As Integer = 0
        Dim sessionNotExist As Boolean = False

        Try

            ' Check if the Session is Valid
            If connectedType <> 4 Then
                Using s As New TALMEBEX.ActiveSessionService.Services.ActiveSessionService()
                    If Not s.IsSessionExist(sessionID) Then
                        sessionNotExist = True
                        Throw New Exception("Session does not exist")
                    End If
                End Using
            Else
                If Not sessionID.Equals(New Guid(systemSessionID)) Then
                    Throw New Exception("Session does not exist")
                End If
            End If

            'Prepare the business object which holds the parameters
            Dim parameters As New CardHistoryEntity
            parameters.IncfId = incfID
            parameters.CardNumber = cardNumber
            parameters.CardHolderTypeCode = CardholderTypeCode
            parameters.HouseholdID = householdID
            parameters.SearchEndDate = searchEndDate
            parameters.SearchStartDate = searchStartDate
            parameters.MessageHeader = messageHeader

            'Fetch the system parameters:
            Dim systemDtable As DataTable = New EBTHostDataUtility().GetSystemParameters().Tables(0)
            Dim ebtHostPassword As String = CType(systemDtable.Rows(0).Item(1), String)
            Dim retriesRemaining As Integer = CType(systemDtable.Rows(0).Item(2), Integer)
            Dim timeoutInSeconds As Decimal = CType(systemDtable.Rows(0).Item(3), Decimal)
            Dim hostWebService As String = CType(systemDtable.Rows(0).Item(4), String)
            Dim dispositionCode As String = String.Empty
            Dim ebtHostReturnCode As String = String.Empty
            'Increase the retry by one since we are considering the first one also in the retry
            retriesRemaining = retriesRemaining + 1

            Dim msgH As New www.fns.usda.gov.wic.universal2014.MessageHeaderObject With
                {
                    .ClinicID = messageHeader.ClinicID,
                    .FunctionReturnCode = messageHeader.FunctionReturnCode,
                    .ICDVersion = messageHeader.ICDVersion,
                    .InitiatingUserID = messageHeader.InitiatingUserID,
                    .LocalAgencyID = messageHeader.LocalAgencyID,
                    .MessageType = messageHeader.MessageType,
                    .Password = ebtHostPassword,
                    .TransmissionDateTime = messageHeader.TransmissionDateTime,
                    .UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff"),
                    .Username = messageHeader.Username,
                    .WICEBTSystemID = messageHeader.WICEBTSystemID,
                    .WICMISSystemID = messageHeader.WICMISSystemID,
                    .WICStateAgencyID = messageHeader.WICStateAgencyID,
                    .WorkstationID = messageHeader.WorkstationID
                }

            Dim ebtChanel As UniversalInterface = Me.CreateBinding(hostWebService)
            Dim capturedResponsePayLoad As String = Nothing

            While retriesRemaining > 0

                Try
                    Dim result As www.fns.usda.gov.wic.universal2014.GetCardHistoryResult = ebtChanel.GetCardHistory( _
                                cardNumber, _
                                searchStartDate, _
                                searchEndDate, _
                                CardholderTypeCode, _
                                householdID, _
                                 msgH
                           )

                    If Not result Is Nothing Then
                        capturedResponsePayLoad = Me.SerializeTheResponse(Of www.fns.usda.gov.wic.universal2014.GetCardHistoryResult)(result)
                    End If

                    Select Case True
                        ' A reply without SearchResults is treated like no reply and recorded as
                        ' 9999. Only a non-null array, even an empty one, reaches the success
                        ' branch.
                        Case (result Is Nothing OrElse result.MessageHeader Is Nothing OrElse result.SearchResults Is Nothing)
                            'If the result is not successful make the state as Active
                            ebtHostReturnCode = "9999"    'Do not know the returncode
                            dispositionCode = "A".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode
                            retriesRemaining = 0
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0000"))
                            'If the result is successful make the state as Succcess
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            dispositionCode = "S".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode

                            Dim historiesObject As New List(Of CardHistoryResult)

                            If result.SearchResults IsNot Nothing Then

                                Dim searchResults As New List(Of www.fns.usda.gov.wic.universal2014.GetCardHistorySearchResult)(result.SearchResults)
                                For Each sr As www.fns.usda.gov.wic.universal2014.GetCardHistorySearchResult In searchResults
                                    Dim iCardHistoryResult As New CardHistoryResult
                                    ' Each field is copied one to one, with WICMISAccountID
                                    ' becoming HouseholdID. The person holds only the name parts
                                    ' and is left Nothing when the result has no Name.
                                    With iCardHistoryResult
                                        .ActionCode = sr.ActionCode
                                        .CardNumber = sr.CardNumber
                                        .DateTimeLocalTransaction = sr.DateTimeLocalTransaction
                                        .EffectiveDate = sr.EffectiveDate
                                        .HouseholdID = sr.WICMISAccountID
                                        .InitiatingUserID = sr.InitiatingUserID
                                        .PINActivityCode = sr.PINActivityCode
                                        .ReasonCode = sr.ReasonCode
                                        .Relationship = sr.Relationship
                                        .ReplacementCardNumber = sr.ReplacementCardNumber
                                        .StatusCode = sr.StatusCode
                                        .TypeCode = sr.TypeCode
                                        If sr.Name IsNot Nothing Then
                                            Dim person As New CardHolderPerson()
                                            person.FirstName = sr.Name.First
                                            person.LastName = sr.Name.Last
                                            person.MiddleInitial = sr.Name.MiddleInitial
                                            person.Suffix = sr.Name.Suffix
                                            .CardholderPerson = person
                                        End If
                                    End With
                                    historiesObject.Add(iCardHistoryResult)
                                Next
                            End If
                            ' result receives an empty list when SearchResults is empty. In every
                            ' non-success case it stays Nothing and only ReturnCode is set.
                            response.result = historiesObject
                            retriesRemaining = 0
                        Case (result.MessageHeader.FunctionReturnCode.Equals("0121"))
                            'If the result is duplicate then, StatusCode = Active
                            msgH.UniqueTransactionID = DateTime.UtcNow.ToString("yyyyMMddHHmmssfff")
                            retriesRemaining = retriesRemaining - 1
                            If retriesRemaining = 0 Then
                                ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                                dispositionCode = "A".PadRight(4) 'If the Result is 0121 then make the State as Active
                                response.ReturnCode = ebtHostReturnCode
                            End If
                        Case Else
                            'If an error occurs then Make the state as Active
                            ebtHostReturnCode = result.MessageHeader.FunctionReturnCode
                            dispositionCode = "A".PadRight(4)
                            response.ReturnCode = ebtHostReturnCode
                            retriesRemaining = 0
                    End Select
                Catch TimeOutEx As TimeoutException
                    ebtHostReturnCode = String.Empty
                    dispositionCode = "T".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                Catch ComEx As CommunicationException
                    ebtHostReturnCode = String.Empty
                    dispositionCode = "T".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                Catch ex As Exception
                    'If an exception occurs then Make the state as Active
                    ebtHostReturnCode = "9999"
                    dispositionCode = "A".PadRight(4)
                    response.ReturnCode = ebtHostReturnCode
                    retriesRemaining = 0
                End Try
            End While
            If connectedType <> 4 Then
                Me.SaveTheMessageLog(Of CardHistoryEntity)(parameters, sessionID, incfID, dispositionCode, ebtHostReturnCode, capturedResponsePayLoad, parameters.MessageHeader)
            End If
        Catch ex As EBTMessageLogException
            ' If SP Fails to store the record
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetCardHistory")
            response.ReturnCode = "-" + response.ReturnCode
        Catch ex As Exception
            If Not sessionNotExist Then
                ' Write the Error Logs
                stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - GetCardHistory")
            End If
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

#End Region

    ''' <summary>
    ''' The scheduled resend uses this entity overload. It unpacks a CardHolderAddEntity and calls
    ''' the full AddCardholderCard with version Nothing; the version only matters for connected type
    ''' 2, where it becomes the diffgram's DatasetVersion.
    ''' </summary>
    Public Function AddCardholderCard( _
    ByVal sessionID As Guid, _
    ByVal connectedType As Byte, _
    ByVal entity As CardHolderAddEntity _
    ) As String Implements ICDPEBTHostService.AddCardholderCard

        Return AddCardholderCard(sessionID, connectedType, Nothing, entity.IncfId, entity.CardHolder, entity.MessageHeader)

    End Function

    ''' <summary>
    ''' Replays a compressed CardHolderAddEntity through the full operation, then calls
    ''' UpdateAfterResend with message type 1300 and the card number. A decompression failure, or a
    ''' fault from the inner call, is logged here as well and rethrown as a new fault.
    ''' </summary>
    Public Function AddCardholderCard( _
     ByVal sessionID As Guid, _
    ByVal connectedType As Byte, _
    ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.AddCardholderCard

        Dim response As String = String.Empty
        ' stepCount is never advanced in this overload, so it stays 0 in the error log and the
        ' fault.
        Dim stepCount As Integer
        Try
            Dim tmpEntity As CardHolderAddEntity = Me.Decompress(Of CardHolderAddEntity)(content)
            response = AddCardholderCard(sessionID, connectedType, Nothing, tmpEntity.IncfId, tmpEntity.CardHolder, tmpEntity.MessageHeader)
            Dim iDataUtility As New EBTHostDataUtility()
            ' This runs whatever the host answered, including an empty or "-"-prefixed response;
            ' only an exception skips it.
            iDataUtility.UpdateAfterResend("1300", tmpEntity.CardHolder.CardNumber)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - Add Card Holder Card")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

    ''' <summary>
    ''' The scheduled resend uses this entity form of AddEBA for message type 1000, with version
    ''' Nothing.
    ''' </summary>
    Public Function AddEBA( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
            ByVal entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAEntity _
    ) As String Implements ICDPEBTHostService.AddEBA

        Return AddEBA(sessionID, connectedType, Nothing, entity.IncfId, entity.Household, entity.MessageHeader)

    End Function

    ''' <summary>
    ''' Replays a compressed EBAEntity. Unlike the card, PIN and benefit byte-array overloads, it
    ''' does not call UpdateAfterResend afterwards.
    ''' </summary>
    Public Function AddEBA( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.AddEBA

        Dim response As String = String.Empty
        Dim stepCount As Integer

        Try
            Dim entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAEntity = Me.Decompress(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAEntity)(content)
            response = AddEBA(sessionID, connectedType, Nothing, entity.IncfId, entity.Household, entity.MessageHeader)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AddEBA")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try

        Return response

    End Function

    ''' <summary>
    ''' Both ResendMessages overloads use this entity form for message type 2000.
    ''' </summary>
    Public Function AdjustBenefits(ByVal sessionID As System.Guid, ByVal connectedType As Byte, _
        ByVal entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.BenefitEntity _
    ) As String Implements ICDPEBTHostService.AdjustBenefits

        Return AdjustBenefits(sessionID, connectedType, Nothing, entity.IncfId, entity.HouseholdBenefit, entity.Messageheader)

    End Function

    ''' <summary>
    ''' Replays a compressed BenefitEntity, then calls UpdateAfterResend with 2000 and the benefit's
    ''' card number, the same code the scheduled resend passes for this message type.
    ''' </summary>
    Public Function AdjustBenefits( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.AdjustBenefits

        Dim response As String = String.Empty
        Dim entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.BenefitEntity
        Dim stepCount As Integer

        Try
            entity = Me.Decompress(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.BenefitEntity)(content)
            response = AdjustBenefits(sessionID, connectedType, Nothing, entity.IncfId, entity.HouseholdBenefit, entity.Messageheader)
            Dim iDataUtility As New EBTHostDataUtility()
            iDataUtility.UpdateAfterResend("2000", entity.HouseholdBenefit.CardNumber)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - AdjustBenefits")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response
    End Function

    ''' <summary>
    ''' The scheduled resend uses this entity form for message type 1400.
    ''' </summary>
    Public Function UpdateCardholderCard( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardholderUpdateEntity _
    ) As String Implements ICDPEBTHostService.UpdateCardholderCard

        Return UpdateCardholderCard(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.Cardholder, entity.ReplacementCardNumber, entity.EffectiveDate, entity.Messageheader)

    End Function

    ''' <summary>
    ''' Replays a compressed CardholderUpdateEntity, then calls UpdateAfterResend with 1400 and the
    ''' cardholder's card number. entity.Cardholder must be set, or the call throws after the host
    ''' call has already run.
    ''' </summary>
    Public Function UpdateCardholderCard( _
         ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.UpdateCardholderCard

        Dim response As String = String.Empty
        Dim entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardholderUpdateEntity
        Dim stepCount As Integer

        Try
            entity = Me.Decompress(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.CardholderUpdateEntity)(content)
            response = UpdateCardholderCard(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.Cardholder, entity.ReplacementCardNumber, entity.EffectiveDate, entity.Messageheader)
            Dim iDataUtility As New EBTHostDataUtility()
            iDataUtility.UpdateAfterResend("1400", entity.Cardholder.CardNumber)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - UpdateCardholderCard")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try
        Return response

    End Function

    ''' <summary>
    ''' The scheduled resend uses this entity form for message type 1100, passing the nullable
    ''' effective date and the new MIS account ID through unchanged.
    ''' </summary>
    Public Function UpdateEBA( _
        ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
             ByVal entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAUpdateEntity _
    ) As String Implements ICDPEBTHostService.UpdateEBA

        Return UpdateEBA(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.EffectiveDate, entity.Household, entity.ReasonCode, entity.NewMISAccountID, entity.MessageHeader)

    End Function

    ''' <summary>
    ''' Replays a compressed EBAUpdateEntity. Like the AddEBA byte-array overload, it does not call
    ''' UpdateAfterResend.
    ''' </summary>
    Public Function UpdateEBA( _
       ByVal sessionID As System.Guid, _
        ByVal connectedType As Byte, _
        ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.UpdateEBA

        Dim response As String = String.Empty
        Dim entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAUpdateEntity
        Dim stepCount As Integer

        Try
            entity = Me.Decompress(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.EBAUpdateEntity)(content)
            response = UpdateEBA(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.EffectiveDate, entity.Household, entity.ReasonCode, entity.NewMISAccountID, entity.MessageHeader)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - Update EBA")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try

        Return response

    End Function

    ''' <summary>
    ''' The scheduled resend uses this entity form for message type 1700.
    ''' </summary>
    Public Function AddUpdatePIN( _
        ByVal sessionID As Guid, _
                ByVal connectedType As Byte, _
                    ByVal entity As AddUpdatePINEntity _
    ) As String Implements ICDPEBTHostService.AddUpdatePIN

        Return AddUpdatePIN(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.CardNumber, entity.EncryptedPINBlock, entity.MessageHeader)

    End Function

    ''' <summary>
    ''' Replays a compressed AddUpdatePINEntity, then calls UpdateAfterResend with 1700 and the card
    ''' number.
    ''' </summary>
    Public Function AddUpdatePIN( _
        ByVal sessionID As System.Guid, _
          ByVal connectedType As Byte, _
        ByVal content As Byte() _
    ) As String Implements ICDPEBTHostService.AddUpdatePIN

        Dim response As String = String.Empty
        Dim entity As TALMEBEX.Services.CDPEBTHost.BusinessObjects.AddUpdatePINEntity
        Dim stepCount As Integer

        Try
            entity = Me.Decompress(Of TALMEBEX.Services.CDPEBTHost.BusinessObjects.AddUpdatePINEntity)(content)
            response = AddUpdatePIN(sessionID, connectedType, Nothing, entity.IncfId, entity.ActionCode, entity.CardNumber, entity.EncryptedPINBlock, entity.MessageHeader)
            Dim iDataUtility As New EBTHostDataUtility()
            iDataUtility.UpdateAfterResend("1700", entity.CardNumber)
        Catch ex As Exception
            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionID, stepCount, "WCF Services - Update EBA")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))
        End Try


        Return response

    End Function

    ''' <summary>
    ''' Overrides the base method to deserialize message-log XML into T, using the same three known
    ''' types that SaveTheMessageLog(Of T) registers when writing it. The resend methods call it
    ''' with the entity type that matches each message's type code. Malformed XML, or a root that is
    ''' not T, throws into the resend method's catch, which ends the whole resend in a fault.
    ''' </summary>
    Protected Overrides Function ExtractMessage(Of T)(ByVal xmlStr As String) As T
        'Fectch Household Details

        Dim reader As XmlReader = XmlReader.Create(New StringReader(xmlStr))
        Dim _list As New List(Of Type)

        _list.Add(GetType(Household))
        _list.Add(GetType(HeadOfHousehold))
        _list.Add(GetType(HouseholdMailingAddress))

        Dim dcs As DataContractSerializer = New DataContractSerializer(GetType(T), _list)

        Return CType(dcs.ReadObject(reader), T)

    End Function


#Region "Resend"


    ''' <summary>
    ''' Resends the messages for EU
    ''' </summary>
    ''' <param name="sessionId"></param>
    ''' <param name="incomeFamilyId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ResendMessages(ByVal sessionId As Guid, ByVal incomeFamilyId As Guid) As Long Implements ICDPEBTHostService.ResendMessages

        ' Replays the logged messages that GetEUEBTMessagesToResend returns for one household,
        ' handling only type 2000 and ignoring other types. Returns 1002 when there is nothing to
        ' resend. Otherwise it returns 1000 or 1001 depending on the last message replayed: 1000
        ' when its host code was 0000, 1001 for anything else. For example, a 0000 followed by a
        ' 0121 gives 1001, and a list holding only non-2000 messages gives 1000.
        Dim returnCode As Long = 0
        Dim stepCount As Integer = 0

        Try

            ' Only the configured system session may resend. There is no active-session lookup,
            ' and a mismatch is logged and returned as a fault.
            If Not sessionId.Equals(New Guid(systemSessionID)) Then
                Throw New Exception("Session does not exist")
            End If

            ' One context serves both the read of pending messages and every response row written
            ' through the non-generic SaveTheMessageLog.
            Dim wicEntity As New Models.EBTHostEntities()
            Dim eblCollection As List(Of Models.EBTMessageLog) = wicEntity.GetEUEBTMessagesToResend(incomeFamilyId).ToList()

            ' ToList never returns Nothing, so the Count test is what decides between replaying
            ' and returning 1002.
            If eblCollection IsNot Nothing AndAlso (eblCollection.Count > 0) Then

                returnCode = 1000
                For Each ebtml As Models.EBTMessageLog In eblCollection

                    Dim xmlData As String = ebtml.EBTMessageContentsXML
                    Dim dispositionCode As String = String.Empty
                    Dim ebtHostReturnCode As String = String.Empty

                    Select Case ebtml.EBTMessageTypeCd.Trim

                        Case "2000" ' AdjustBenefits
                            ' Rebuilds the BenefitEntity from the stored request XML and replays
                            ' it as connected type 4. AdjustBenefits then checks the system
                            ' session and skips writing its own log entry.
                            Dim tempParam As BenefitEntity = Me.ExtractMessage(Of BenefitEntity)(xmlData)
                            Dim returnStr As String = Me.AdjustBenefits(sessionId, 4, tempParam)
                            ' A leading "-" is stripped before HandleResponse, so "-0000" is
                            ' judged as "0000". A lone "-" is kept because of the length test.
                            If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                returnStr = returnStr.Substring(1)
                            End If
                            ' HandleResponse, inherited, receives the return string together with
                            ' dispositionCode and ebtHostReturnCode. Whatever those two variables
                            ' hold afterwards is what the response row records, and a True result
                            ' stops the replay of this household's remaining messages.
                            Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                            ' Adds a response row under the original log entry ebtml.ID,
                            ' attributed to the staff person from the stored header, with no reply
                            ' XML.
                            Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.Messageheader.StaffPersonId)

                            ' This value is overwritten on every replayed message, so only the
                            ' last one decides between 1000 and 1001.
                            If ebtHostReturnCode.Equals("0000") Then
                                returnCode = 1000
                            Else
                                returnCode = 1001
                            End If

                            If failure = True Then
                                ' Exit For leaves the loop over eblCollection, so the method
                                ' returns the code of the message that failed.
                                Exit For
                            End If

                    End Select
                Next

            Else
                returnCode = 1002
            End If

        Catch ex As Exception

            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionId, stepCount, "WCF Services - ResendMessagesForEU")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        Return returnCode

    End Function

    ''' <summary>
    ''' Resends the messages for the scheduled job
    ''' </summary>
    ''' <param name="sessionId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ResendMessages(ByVal sessionId As Guid) As Long Implements ICDPEBTHostService.ResendMessages

        ' Replays every message that GetEBTMessagesToResend returns, household by household, and
        ' packs two counts into the returned Long: total messages in the high 32 bits, and
        ' messages whose disposition trims to S in the low 32 bits. Each household's messages run
        ' oldest first by EBTMessageDt. A failure reported by HandleResponse stops only that
        ' household, and the next household still runs.
        Dim returnCode As Long = 0
        Dim totalMessageCount As Integer = 0
        Dim successCount As Integer = 0
        Dim stepCount As Integer = 0

        Try

            If Not sessionId.Equals(New Guid(systemSessionID)) Then
                Throw New Exception("Session does not exist")
            End If

            Dim wicEntity As New Models.EBTHostEntities()
            Dim eblCollection As List(Of Models.EBTMessageLog) = wicEntity.GetEBTMessagesToResend().ToList()
            ' The distinct Incf_IDs set the household order, following the order in which each ID
            ' first appears in the fetched list.
            Dim uniqueHouseholds As IEnumerable(Of Guid) = (From log In eblCollection Select (log.Incf_ID)).Distinct()

            ' uniqueHouseholds is a deferred query, so Count and the For Each each enumerate
            ' eblCollection again. It is never Nothing, and an empty fetch returns 0.
            If uniqueHouseholds IsNot Nothing AndAlso uniqueHouseholds.Count > 0 Then

                For Each IncomeFamilyId As Guid In uniqueHouseholds

                    ' Ordering by EBTMessageDt ascending replays each household's messages in the
                    ' order they were first logged, so an Add EBA reaches the host before a later
                    ' Update EBA for the same household.
                    Dim eblByHouseholds As IEnumerable(Of Models.EBTMessageLog) = (From log In eblCollection
                                                                                   Where log.Incf_ID = IncomeFamilyId
                                                                                   Order By log.EBTMessageDt Ascending
                                                                                   Select log)

                    If eblByHouseholds IsNot Nothing AndAlso eblByHouseholds.Count > 0 Then

                        ' The whole household's count is added before any replay. Messages skipped
                        ' after a failure therefore count toward the total but never toward
                        ' successes.
                        totalMessageCount = totalMessageCount + eblByHouseholds.Count

                        For Each ebtml As Models.EBTMessageLog In eblByHouseholds

                            Dim xmlData As String = ebtml.EBTMessageContentsXML
                            Dim dispositionCode As String = String.Empty
                            Dim ebtHostReturnCode As String = String.Empty

                            ' Each case rebuilds its entity from the stored XML with
                            ' ExtractMessage and calls the entity overload with connected type 4.
                            ' An unrecognized type code does nothing and leaves dispositionCode
                            ' empty, so the message counts in the total but not as a success.
                            Select Case ebtml.EBTMessageTypeCd.Trim

                                Case "1000" ' Add EBA
                                    Dim tempParam As EBAEntity = Me.ExtractMessage(Of EBAEntity)(xmlData)
                                    ' Types 1000 and 1100 make no UpdateAfterResend call, unlike
                                    ' 1300, 1400, 1700 and 2000.
                                    Dim returnStr As String = Me.AddEBA(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    ' The response row is written against the original log entry
                                    ' before the failure check, so a failing message is recorded
                                    ' even though its household stops here.
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.MessageHeader.StaffPersonId)
                                    If failure = True Then
                                        Exit For
                                    End If

                                Case "1100" ' Update EBA
                                    Dim tempParam As EBAUpdateEntity = Me.ExtractMessage(Of EBAUpdateEntity)(xmlData)
                                    Dim returnStr As String = Me.UpdateEBA(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.MessageHeader.StaffPersonId)
                                    If failure = True Then
                                        Exit For
                                    End If


                                Case "1300" ' Add CardHolder Card
                                    Dim tempParam As CardHolderAddEntity = Me.ExtractMessage(Of CardHolderAddEntity)(xmlData)
                                    Dim returnStr As String = Me.AddCardholderCard(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.MessageHeader.StaffPersonId)

                                    Dim iDataUtility As New EBTHostDataUtility()
                                    ' UpdateAfterResend runs after the log row is written and
                                    ' before the failure check, so it also runs for failed
                                    ' replays. The code passed is the trimmed message type, here
                                    ' 1300.
                                    iDataUtility.UpdateAfterResend(ebtml.EBTMessageTypeCd.Trim, tempParam.CardHolder.CardNumber)

                                    If failure = True Then
                                        Exit For
                                    End If

                                Case "1400" ' Update Cardholder Card
                                    Dim tempParam As CardholderUpdateEntity = Me.ExtractMessage(Of CardholderUpdateEntity)(xmlData)
                                    Dim returnStr As String = Me.UpdateCardholderCard(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.Messageheader.StaffPersonId)
                                    Dim iDataUtility As New EBTHostDataUtility()
                                    ' For 1400 the card number comes from the update entity's
                                    ' Cardholder.
                                    iDataUtility.UpdateAfterResend(ebtml.EBTMessageTypeCd.Trim, tempParam.Cardholder.CardNumber)
                                    If failure = True Then
                                        Exit For
                                    End If

                                Case "1700" ' Add/Update PIN
                                    Dim tempParam As AddUpdatePINEntity = Me.ExtractMessage(Of AddUpdatePINEntity)(xmlData)
                                    Dim returnStr As String = Me.AddUpdatePIN(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.MessageHeader.StaffPersonId)

                                    Dim iDataUtility As New EBTHostDataUtility()
                                    ' For 1700 the card number is the PIN entity's own CardNumber.
                                    iDataUtility.UpdateAfterResend(ebtml.EBTMessageTypeCd.Trim, tempParam.CardNumber)
                                    If failure = True Then
                                        Exit For
                                    End If

                                Case "2000" ' Adjust Benefits
                                    Dim tempParam As BenefitEntity = Me.ExtractMessage(Of BenefitEntity)(xmlData)
                                    Dim returnStr As String = Me.AdjustBenefits(sessionId, 4, tempParam)
                                    If Not String.IsNullOrWhiteSpace(returnStr) AndAlso returnStr.Trim.Substring(0, 1) = "-" AndAlso returnStr.Length > 1 Then
                                        returnStr = returnStr.Substring(1)
                                    End If
                                    Dim failure As Boolean = Me.HandleResponse(returnStr, dispositionCode, ebtHostReturnCode)
                                    Me.SaveTheMessageLog(wicEntity, ebtml.ID, dispositionCode, ebtHostReturnCode, Nothing, tempParam.Messageheader.StaffPersonId)

                                    Dim iDataUtility As New EBTHostDataUtility()
                                    ' Adjust Benefits passes the HouseholdBenefit's card number,
                                    ' matching what the byte-array AdjustBenefits overload sends.
                                    iDataUtility.UpdateAfterResend(ebtml.EBTMessageTypeCd.Trim, tempParam.HouseholdBenefit.CardNumber)


                                    If failure = True Then
                                        ' Exit For inside a Select Case leaves the innermost For
                                        ' Each, which is the loop over this household's messages.
                                        ' It also skips the success count for the failed message.
                                        Exit For
                                    End If

                            End Select

                            'update the success Count
                            If dispositionCode.Trim.Equals("S", StringComparison.CurrentCultureIgnoreCase) Then
                                ' Dispositions are stored padded, as "S   ", so the trim is needed
                                ' before comparing. Only messages that ran their whole case reach
                                ' this count.
                                successCount += 1
                            End If


                        Next

                    End If

                Next

            End If

            'PACK THE LONG VARIABLE
            returnCode = totalMessageCount
            ' Shifting by 32 moves totalMessageCount into the high half before successCount is
            ' added. For example, 7 messages with 5 successes give 7 × 4294967296 + 5 =
            ' 30064771077. The parts are recovered as value >> 32 and value And &HFFFFFFFF.
            returnCode = returnCode << 32
            returnCode = returnCode + successCount

        Catch ex As Exception

            ' Write the Error Logs
            stepCount = WriteErrorLogs(ex, sessionId, stepCount, "WCF Services - ResendMessages")
            ' Create a Fault and you need to return the error _message
            Dim _msc As New TALMEBEXServiceException(stepCount, ex.Message, ex.StackTrace, ex.Source, ex.InnerException)
            Throw New FaultException(Of TALMEBEXServiceException)(_msc, New FaultReason(_msc.Message), New FaultCode("Service"))

        End Try

        Return returnCode

    End Function
#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' Follows the dispose pattern, but neither branch releases anything. The flag is set on every
    ''' call, and later calls skip the check's body.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector to skip finalization of this instance after an explicit
        ' Dispose, as the dispose pattern requires.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Represents a failure to write message-log rows. SaveTheMessageLog wraps any failure in it,
    ''' and the service operations catch it separately so the host's return code can still be
    ''' returned, prefixed with "-".
    ''' </summary>
    Public Class EBTMessageLogException
        Inherits Exception

        Public Sub New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub

    End Class

End Class
