Imports System.Runtime.Serialization
Imports Npgsql
Imports TALMEBEX.EBTHost.Services
Imports TALMEBEX.Services.Disconnected.BusinessObjects

Namespace Global.TALMEBEX.Services.Disconnected.BusinessObjects

    ''' <summary>
    ''' A message that laptop mode saved to be sent later: Diffgram holds it compressed.
    ''' </summary>
    <DataContract()>
    Public Class LaptopDiffgram
        <DataMember()> Public Property ID As Guid
        <DataMember()> Public Property DatasetNm As String
        <DataMember()> Public Property DatasetVersion As String
        <DataMember()> Public Property Diffgram As Byte()
        <DataMember()> Public Property InsertDt As Date
        <DataMember()> Public Property UpdateDt As Date
        ''' <summary>
        ''' Not written to the table; it only selects which entries SaveDiffgrams inserts.
        ''' </summary>
        <DataMember()> Public Property IsNew As Boolean
    End Class

    <DataContract()>
    Public Class DisconnectedDiffgramDatasetEntity
        ''' <summary>
        ''' Empty when built in code, but a received entity that omits the element has Nothing here,
        ''' and SaveDiffgrams then throws when it filters the list.
        ''' </summary>
        <DataMember()> Public Property LaptopDiffgramList As New List(Of LaptopDiffgram)
    End Class

End Namespace

Namespace Global.TALMEBEX.Disconnected.Services

    ''' <summary>
    ''' Keeps the messages of laptop mode in the laptop_diffgram table.
    ''' </summary>
    Public Class DisconnectedDiffgramService
        Implements IDisposable

        ''' <summary>
        ''' Opened once when the service is constructed and shared by every SaveDiffgrams call until
        ''' Dispose closes it.
        ''' </summary>
        Private ReadOnly connection As NpgsqlConnection = EBTHostDataUtility.OpenConnection()

        ''' <summary>
        ''' Inserts each new diffgram of the entity's list.
        ''' </summary>
        Public Sub SaveDiffgrams(ByVal entity As DisconnectedDiffgramDatasetEntity)
            ' Each row is inserted by its own command with no transaction around the loop, so if
            ' one insert fails, the rows inserted before it stay in the table and the rest are not
            ' tried.
            For Each ldf As LaptopDiffgram In entity.LaptopDiffgramList.Where(Function(d) d.IsNew)
                Using command As New NpgsqlCommand("INSERT INTO laptop_diffgram (id, dataset_nm, dataset_version, diffgram, insert_dt, update_dt) VALUES (@id, @name, @version, @diffgram, @insert, @update)", connection)
                    command.Parameters.AddWithValue("id", ldf.ID)
                    command.Parameters.AddWithValue("name", ldf.DatasetNm)
                    ' A Nothing version is sent as DBNull so the column gets SQL NULL.
                    command.Parameters.AddWithValue("version", If(ldf.DatasetVersion, CObj(DBNull.Value)))
                    command.Parameters.AddWithValue("diffgram", ldf.Diffgram)
                    command.Parameters.AddWithValue("insert", ldf.InsertDt)
                    command.Parameters.AddWithValue("update", ldf.UpdateDt)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            connection.Dispose()
        End Sub

    End Class

End Namespace
