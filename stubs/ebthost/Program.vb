' STAND-IN for the state's EBT host, which can't be had here. It serves the operations of the
' EBT host's UniversalInterface that the CDP EBT host service calls, over HTTPS with a
' WSHttpBinding (Transport security, no client credential), keeps accounts, cards, PINs,
' benefits and card history in memory and computes every answer from what it was sent.
'
' FunctionReturnCode of its answers:
'   0000  success
'   0101  the message header's Password is not the stand-in's (appSettings "Password")
'   0121  the message header's UniqueTransactionID was seen before
'   0201  no account with that WICMISAccountID
'   0202  the account (or the new MIS account id) exists already
'   0301  no card with that number (or not on that account)
'   0302  the card (or the replacement card) number exists already
'   0401  a required value is missing (account id, card number, PIN block, benefits)
Imports System.Configuration
Imports System.ServiceModel
Imports System.Threading

Module Program

    Sub Main()
        Dim url As String = ConfigurationManager.AppSettings("Url")
        Dim binding As New WSHttpBinding(SecurityMode.Transport)
        binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
        binding.MaxReceivedMessageSize = Int32.MaxValue
        Dim host As New ServiceHost(New EBTHost(ConfigurationManager.AppSettings("Password")))
        host.AddServiceEndpoint(GetType(IUniversalInterface), binding, url)
        host.Open()
        Console.WriteLine("EBT host stand-in listening at {0}", url)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
