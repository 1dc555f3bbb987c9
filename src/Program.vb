Imports System.ServiceModel
Imports System.Threading

''' <summary>
''' Starts the service: opens a ServiceHost for CDPEBTHostService with the endpoints of the
''' App.config and keeps it open until the process is stopped.
''' </summary>
Module Program

    Sub Main()
        Dim host As New ServiceHost(GetType(CDPEBTHostService))
        host.Open()
        For Each endpoint In host.Description.Endpoints
            Console.WriteLine("CDPEBTHostService listening at {0}", endpoint.Address)
        Next
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
