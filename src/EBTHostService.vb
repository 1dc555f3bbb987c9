Imports System.Diagnostics
Imports Npgsql
Imports TALMEBEX.EBTHost.Services

Namespace Global.TALMEBEX.Services.EBTHost

    ''' <summary>
    ''' Base of the EBT host services: the step trail, the error log and the reading of the
    ''' disposition of an EBT host's answer.
    ''' </summary>
    Public MustInherit Class EBTHostService

        ''' <summary>
        ''' Writes the step to the trace and returns the next step number.
        ''' </summary>
        Protected Function LogTrail(ByVal ex As Exception, ByVal sessionID As Guid, ByVal stepCount As Integer, ByVal name As String) As Integer
            Trace.WriteLine(String.Format("{0} session {1} step {2}: {3}", name, sessionID, stepCount, ex.Message))
            Return stepCount + 1
        End Function

        ''' <summary>
        ''' Inserts the error into the error log and returns the next step number.
        ''' </summary>
        Protected Function WriteErrorLogs(ByVal ex As Exception, ByVal sessionID As Guid, ByVal stepCount As Integer, ByVal source As String) As Integer
            Using connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection(),
                command As New NpgsqlCommand("INSERT INTO error_log (id, session_id, step_count, source, message, stack_trace, insert_dt) VALUES (@id, @session, @step, @source, @message, @stack, now())", connection)
                command.Parameters.AddWithValue("id", Guid.NewGuid())
                command.Parameters.AddWithValue("session", sessionID)
                command.Parameters.AddWithValue("step", stepCount)
                command.Parameters.AddWithValue("source", source)
                command.Parameters.AddWithValue("message", ex.Message)
                command.Parameters.AddWithValue("stack", If(ex.StackTrace, CObj(DBNull.Value)))
                command.ExecuteNonQuery()
            End Using
            Return stepCount + 1
        End Function

        ''' <summary>
        ''' Reads the answer of a resent message: "0000" is a success ("S"), no answer a host that
        ''' could not be reached ("T"), anything else an error ("A"). True when it failed.
        ''' </summary>
        Protected Function HandleResponse(ByVal returnStr As String, ByRef dispositionCode As String, ByRef ebtHostReturnCode As String) As Boolean
            ebtHostReturnCode = returnStr
            Select Case returnStr
                Case "0000"
                    dispositionCode = "S".PadRight(4)
                Case ""
                    dispositionCode = "T".PadRight(4)
                Case Else
                    dispositionCode = "A".PadRight(4)
            End Select
            Return Not dispositionCode.Trim().Equals("S")
        End Function

        Protected MustOverride Function ExtractMessage(Of T)(ByVal xmlStr As String) As T

    End Class

End Namespace
