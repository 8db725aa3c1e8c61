Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Runs stubs/SiteServer (the stand-in site and proxy) on a free port of 127.0.0.1 for one test,
''' serving a folder (by default a copy of stubs/site), and keeps its request lines.
''' </summary>
Public Class SiteStub
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly Requests As New List(Of String)
    Private ReadOnly PRV_Process As Process

    Public Shared ReadOnly Property SiteFolder As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "site")
        End Get
    End Property

    Public Sub New(Optional ByVal my_Folder As String = Nothing, Optional ByVal my_Credentials As String = "")
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(SiteFolder), "SiteServer.exe") & """ """ & If(my_Folder, SiteFolder) & """ " & Port & " " & my_Credentials)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        PRV_Process = Process.Start(Info)
        AddHandler PRV_Process.OutputDataReceived, Sub(s, e)
                                                       If (e.Data IsNot Nothing) Then SyncLock Requests : Requests.Add(e.Data) : End SyncLock
                                                   End Sub
        PRV_Process.BeginOutputReadLine()
        Assert.StartsWith("listening", Seen(1)(0))
        SyncLock Requests
            Requests.RemoveAt(0)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Saves the program's proxy settings so that it reaches the site through this stand-in.
    ''' </summary>
    Public Sub SaveAsProxy()
        Call Config_Save("proxy", "Y", "", False)
        Call Config_Save("proxyAddress", "127.0.0.1", "", False)
        Call Config_Save("proxyPort", Port.ToString(), "", False)
    End Sub

    ''' <summary>
    ''' The request lines so far; each is written once the answer is sent.
    ''' </summary>
    Public Function Seen(ByVal my_Min As Integer) As List(Of String)
        Dim Waited As Integer = 0
        Do While (Requests.Count < my_Min) And (Waited < 100)
            Threading.Thread.Sleep(50)
            Waited += 1
        Loop
        SyncLock Requests
            Return New List(Of String)(Requests)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        PRV_Process.Kill()
        PRV_Process.WaitForExit()
    End Sub

End Class
