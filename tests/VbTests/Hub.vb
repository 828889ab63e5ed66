Imports System.Net

''' <summary>
''' Starts the hub stand-in (stubs/HubStandIn, built by ./test) once for the test run, on its own
''' port (HUB_TEST_PORT, else 8089), and stops it when the run ends.
''' </summary>
Public Module Hub
    Public ReadOnly Port As Integer = CInt(If(Environment.GetEnvironmentVariable("HUB_TEST_PORT"), "8089"))
    Private ReadOnly server As New Lazy(Of Process)(AddressOf Start)

    ''' <summary>The base URL of the running stand-in, as a user types it in a form's URL box.</summary>
    Public ReadOnly Property Url As String
        Get
            Dim running = server.Value
            Return "http://127.0.0.1:" & Port & "/"
        End Get
    End Property

    Private Function Start() As Process
        Dim root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
        Dim dll = Path.Combine(root, "stubs/HubStandIn/bin/Debug/net10.0/HubStandIn.dll")
        ' The shell stops the stand-in when its standard input closes, that is when the test host ends.
        Dim command = "dotnet '" & dll & "' --port " & Port & " & read x; kill $!"
        Dim p = Process.Start(New ProcessStartInfo("sh", "-c """ & command & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
        For i = 1 To 150
            Try
                Using New WebClient().OpenRead("http://127.0.0.1:" & Port & "/")
                End Using
                Return p
            Catch ex As WebException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Throw New TimeoutException("the hub stand-in did not start")
    End Function
End Module
