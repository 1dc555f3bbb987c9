Imports System.Data.Objects
Imports Npgsql
Imports TALMEBEX.EBTHost.Services

Namespace Global.TALMEBEX.Services.EBTHost.DataModel.Models

    ''' <summary>
    ''' A message sent (or to be resent) to the EBT host, with the responses it got.
    ''' </summary>
    Public Class EBTMessageLog
        Public Property ID As Guid
        Public Property Incf_ID As Guid
        Public Property EBTMessageTypeCd As String
        Public Property EBTMessageDt As DateTimeOffset
        Public Property EBTMessageContentsXML As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        ''' <summary>
        ''' Responses queued here are inserted by SaveChanges right after their message;
        ''' ReadMessages never fills this list, so the messages it returns carry no responses.
        ''' </summary>
        Public ReadOnly Property EBTMessageLogResponses As New List(Of EBTMessageLogResponse)
    End Class

    ''' <summary>
    ''' One answer to a logged message: its disposition ("S" success, "A" error, "T" no answer)
    ''' and the EBT host's return code.
    ''' </summary>
    Public Class EBTMessageLogResponse
        Public Property ID As Guid
        ''' <summary>
        ''' Holds the ID of the EBTMessageLog this answer belongs to.
        ''' </summary>
        Public Property EBTML_ID As Guid
        Public Property ResendDt As Nullable(Of DateTimeOffset)
        Public Property DispositionDt As DateTimeOffset
        ''' <summary>
        ''' HandleResponse pads the code to four characters, so "S" is stored as "S   "; the queries
        ''' trim disposition_cd before comparing it.
        ''' </summary>
        Public Property DispositionCd As String
        Public Property EBTHostReturnCd As String
        Public Property EBTMessageResponseContentsXML As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
    End Class

    ''' <summary>
    ''' Rows queued by AddObject until SaveChanges inserts them.
    ''' </summary>
    Public Class PendingRows(Of T)
        Inherits List(Of T)

        ''' <summary>
        ''' Adds without any check, so queuing the same row twice makes SaveChanges insert it twice.
        ''' </summary>
        Public Sub AddObject(ByVal row As T)
            Add(row)
        End Sub
    End Class

    ''' <summary>
    ''' The message log: queues new messages and responses, inserts them, and finds the messages
    ''' whose latest response was not a success.
    ''' </summary>
    Public Class EBTHostEntities

        ''' <summary>
        ''' A literal SQL list that is concatenated into the query text, not bound as a parameter;
        ''' the codes are matched against the trimmed message type.
        ''' </summary>
        Private Const ResendTypes As String = "('1000', '1100', '1300', '1400', '1700', '2000')"
        ''' <summary>
        ''' Correlated subquery that takes the disposition of the response with the latest
        ''' insert_dt. A message answered "A" then "S" yields "S" and is skipped; one answered "S"
        ''' then "T" yields "T" and is returned. A message with no response yields NULL, and NULL
        ''' &lt;&gt; 'S' is not true, so it is never returned.
        ''' </summary>
        Private Const LatestDisposition As String = "(SELECT trim(r.disposition_cd) FROM ebt_message_log_response r WHERE r.ebtml_id = l.id ORDER BY r.insert_dt DESC LIMIT 1)"

        Public ReadOnly Property EBTMessageLogs As New PendingRows(Of EBTMessageLog)
        Public ReadOnly Property EBTMessageLogResponses As New PendingRows(Of EBTMessageLogResponse)

        ''' <summary>
        ''' Inserts the queued messages with their responses, and the queued responses, in one
        ''' transaction; returns the number of rows inserted.
        ''' </summary>
        Public Function SaveChanges(ByVal options As SaveOptions) As Integer
            Dim count As Integer = 0
            ' One connection and one transaction cover the whole save: if any insert throws,
            ' Commit is never reached, disposing the transaction rolls every insert back, and the
            ' queues stay filled because the clearing below is skipped.
            Using connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection(),
                transaction As NpgsqlTransaction = connection.BeginTransaction()
                ' Each message is inserted before its own responses so that their ebtml_id refers
                ' to a row already written in this transaction.
                For Each log As EBTMessageLog In EBTMessageLogs
                    Using command As New NpgsqlCommand("INSERT INTO ebt_message_log (id, incf_id, ebt_message_type_cd, ebt_message_dt, ebt_message_contents_xml, insert_stfp_id, insert_dt) VALUES (@id, @incf, @type, @dt, @xml, @stfp, @insert)", connection, transaction)
                        command.Parameters.AddWithValue("id", log.ID)
                        command.Parameters.AddWithValue("incf", log.Incf_ID)
                        command.Parameters.AddWithValue("type", log.EBTMessageTypeCd)
                        command.Parameters.AddWithValue("dt", log.EBTMessageDt)
                        command.Parameters.AddWithValue("xml", log.EBTMessageContentsXML)
                        command.Parameters.AddWithValue("stfp", log.InsertStfpID)
                        command.Parameters.AddWithValue("insert", log.InsertDt)
                        ' The count adds each statement's affected rows: one message with two
                        ' responses plus one separately queued response gives 4.
                        count += command.ExecuteNonQuery()
                    End Using
                    For Each response As EBTMessageLogResponse In log.EBTMessageLogResponses
                        count += InsertResponse(response, connection, transaction)
                    Next
                Next
                ' Queued responses not attached to a queued message are written after all
                ' messages, so they may also refer to messages inserted above.
                For Each response As EBTMessageLogResponse In EBTMessageLogResponses
                    count += InsertResponse(response, connection, transaction)
                Next
                transaction.Commit()
            End Using
            ' Only the AcceptAllChangesAfterSave flag empties the queues; with SaveOptions.None
            ' they stay filled, and a second SaveChanges call inserts the same rows again.
            If (options And SaveOptions.AcceptAllChangesAfterSave) <> 0 Then
                EBTMessageLogs.Clear()
                EBTMessageLogResponses.Clear()
            End If
            Return count
        End Function

        Private Function InsertResponse(ByVal response As EBTMessageLogResponse, ByVal connection As NpgsqlConnection, ByVal transaction As NpgsqlTransaction) As Integer
            Using command As New NpgsqlCommand("INSERT INTO ebt_message_log_response (id, ebtml_id, resend_dt, disposition_dt, disposition_cd, ebt_host_return_cd, ebt_message_response_contents_xml, insert_stfp_id, insert_dt) VALUES (@id, @ebtml, @resend, @disposition_dt, @disposition, @return, @xml, @stfp, @insert)", connection, transaction)
                command.Parameters.AddWithValue("id", response.ID)
                command.Parameters.AddWithValue("ebtml", response.EBTML_ID)
                ' A ResendDt without a value is written as SQL NULL, the state UpdateAfterResend
                ' looks for when it stamps the resend time.
                command.Parameters.AddWithValue("resend", If(response.ResendDt.HasValue, CObj(response.ResendDt.Value), DBNull.Value))
                command.Parameters.AddWithValue("disposition_dt", response.DispositionDt)
                command.Parameters.AddWithValue("disposition", response.DispositionCd)
                ' A missing return code or missing response contents becomes SQL NULL.
                command.Parameters.AddWithValue("return", If(response.EBTHostReturnCd, CObj(DBNull.Value)))
                command.Parameters.AddWithValue("xml", If(response.EBTMessageResponseContentsXML, CObj(DBNull.Value)))
                command.Parameters.AddWithValue("stfp", response.InsertStfpID)
                command.Parameters.AddWithValue("insert", response.InsertDt)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' The logged messages of the types that the resend handles whose latest response is not
        ''' a success.
        ''' </summary>
        Public Function GetEBTMessagesToResend() As IEnumerable(Of EBTMessageLog)
            Return ReadMessages("trim(l.ebt_message_type_cd) IN " & ResendTypes, Nothing)
        End Function

        ''' <summary>
        ''' The same for one income family's benefit adjustments (type 2000).
        ''' </summary>
        Public Function GetEUEBTMessagesToResend(ByVal incfId As Guid) As IEnumerable(Of EBTMessageLog)
            ' Restricted to one income family through the @incf parameter, which ReadMessages
            ' binds when incfId has a value.
            Return ReadMessages("trim(l.ebt_message_type_cd) = '2000' AND l.incf_id = @incf", incfId)
        End Function

        Private Function ReadMessages(ByVal condition As String, ByVal incfId As Nullable(Of Guid)) As List(Of EBTMessageLog)
            Dim messages As New List(Of EBTMessageLog)
            Using connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection(),
                command As New NpgsqlCommand("SELECT l.id, l.incf_id, l.ebt_message_type_cd, l.ebt_message_dt, l.ebt_message_contents_xml, l.insert_stfp_id, l.insert_dt FROM ebt_message_log l WHERE " &
                    condition & " AND " & LatestDisposition & " <> 'S' ORDER BY l.ebt_message_dt", connection)
                If incfId.HasValue Then command.Parameters.AddWithValue("incf", incfId.Value)
                Using reader As NpgsqlDataReader = command.ExecuteReader()
                    While reader.Read()
                        messages.Add(New EBTMessageLog With {
                            .ID = reader.GetGuid(0),
                            .Incf_ID = reader.GetGuid(1),
                            .EBTMessageTypeCd = reader.GetString(2),
                            .EBTMessageDt = reader.GetFieldValue(Of DateTimeOffset)(3),
                            .EBTMessageContentsXML = reader.GetString(4),
                            .InsertStfpID = reader.GetGuid(5),
                            .InsertDt = reader.GetDateTime(6)})
                    End While
                End Using
            End Using
            Return messages
        End Function

    End Class

End Namespace
