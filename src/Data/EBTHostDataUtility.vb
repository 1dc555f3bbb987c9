Imports System.Configuration
Imports Npgsql

Namespace Global.TALMEBEX.EBTHost.Services

    ''' <summary>
    ''' Reads the EBT host's system parameters and marks resent messages in the message log.
    ''' </summary>
    Public Class EBTHostDataUtility

        ''' <summary>
        ''' Opens a connection to the database that the "EBTHost" connection string names.
        ''' </summary>
        Public Shared Function OpenConnection() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EBTHost").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' The first table's first row holds, in this order: the id, the EBT host password, the
        ''' retry count, the timeout in seconds and the EBT host web service URL.
        ''' </summary>
        Public Function GetSystemParameters() As DataSet
            Dim result As New DataSet()
            Using connection As NpgsqlConnection = OpenConnection(),
                adapter As New NpgsqlDataAdapter("SELECT id, ebt_host_password, retry_count, timeout_seconds, ebt_host_url FROM system_parameter ORDER BY id", connection)
                adapter.Fill(result)
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Stamps ResendDt on the not yet stamped responses of the logged messages of this type
        ''' whose contents name this card.
        ''' </summary>
        Public Sub UpdateAfterResend(ByVal messageTypeCd As String, ByVal cardNumber As String)
            Using connection As NpgsqlConnection = OpenConnection(),
                command As New NpgsqlCommand("UPDATE ebt_message_log_response r SET resend_dt = now() FROM ebt_message_log l " &
                    "WHERE r.ebtml_id = l.id AND r.resend_dt IS NULL AND trim(l.ebt_message_type_cd) = @type " &
                    "AND strpos(l.ebt_message_contents_xml, '>' || @card || '<') > 0", connection)
                command.Parameters.AddWithValue("type", messageTypeCd)
                command.Parameters.AddWithValue("card", If(cardNumber, String.Empty))
                command.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
