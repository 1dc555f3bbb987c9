Imports Npgsql
Imports TALMEBEX.EBTHost.Services

Namespace Global.TALMEBEX.ActiveSessionService.Services

    ''' <summary>
    ''' Tells whether a session is active. The clinic system's log-in creates the sessions: a row
    ''' in active_session is how a session exists.
    ''' </summary>
    Public Class ActiveSessionService
        Implements IDisposable

        Private ReadOnly connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection()

        Public Function IsSessionExist(ByVal sessionID As Guid) As Boolean
            Using command As New NpgsqlCommand("SELECT EXISTS (SELECT 1 FROM active_session WHERE session_id = @id)", connection)
                command.Parameters.AddWithValue("id", sessionID)
                Return CBool(command.ExecuteScalar())
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            connection.Dispose()
        End Sub

    End Class

End Namespace
