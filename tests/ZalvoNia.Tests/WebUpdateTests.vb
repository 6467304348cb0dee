Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Help › Software Updates: the dialog's own URL setting and version check against the update
''' server stand-in (stubs/update_server.py) on a free loopback port.
''' </summary>
Public Class WebUpdateTests

    <Fact>
    Public Sub NewerVersionIsOfferedWithItsNotes()
        Dim port = FreePort()
        Dim server = StartServer(port, "99.0.0.1", "Faster analysis", "New decks")
        Try
            Dim shown = CheckVersion("http://127.0.0.1:" & port & "/soft/versioninfo.asp", Nothing)
            Assert.Single(shown)
            Assert.Contains("99.0.0.1", shown(0))
            Assert.Contains("Faster analysis" & vbCrLf & "New decks", shown(0))
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ServerNotAnsweringIsFailure_EqualVersionIsUpToDate()
        Dim url = "http://127.0.0.1:" & FreePort() & "/"
        Dim current As String = Nothing
        Dim failed = CheckVersion(url, current)
        Assert.Single(failed)
        Assert.StartsWith("Unable to check new version availability.", failed(0))
        Dim server = StartServer(New Uri(url).Port, current)
        Try
            Assert.Equal({"You are using latest version."}, CheckVersion(url, Nothing))
        Finally
            server.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Software Updates dialog, saves the URL as the user does, presses Check Version and
    ''' returns the text of each dialog it shows (closed unanswered; under Mono a message box is a form
    ''' holding its text in msgbox_text); current gets the program's version.
    ''' </summary>
    Private Shared Function CheckVersion(url As String, ByRef current As String) As List(Of String)
        Dim shown As New List(Of String)
        Using dlg As New Form_WebUpdateOptions
            dlg.Show()
            current = Find(Of Label)(dlg, "LabelCurrentVersion").Text.Split(" "c).Last()
            Dim stored = Find(Of TextBox)(dlg, "TextBoxLatestVersionInfoURL").Text
            SaveUrl(dlg, url)
            Using closer = AnswerDialogs(Sub(f)
                                             shown.Add(MessageText(f))
                                             f.Close()
                                         End Sub)
                Find(Of Button)(dlg, "ButtonCheckVersion").PerformClick()
            End Using
            SaveUrl(dlg, stored)
        End Using
        Return shown
    End Function

    ''' <summary>Types the URL into the dialog's box, leaves the box and presses Save Configuration.</summary>
    Private Shared Sub SaveUrl(dlg As Form, url As String)
        Dim box = Find(Of TextBox)(dlg, "TextBoxLatestVersionInfoURL")
        box.Focus()
        box.Text = url
        Find(Of Button)(dlg, "ButtonCheckVersion").Focus()
        Find(Of Button)(dlg, "ButtonSaveConfiguration").PerformClick()
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Starts the stand-in update server and waits until it accepts connections.</summary>
    Private Shared Function StartServer(port As Integer, version As String, ParamArray notes() As String) As Process
        Dim dir = AppContext.BaseDirectory
        While Not File.Exists(Path.Combine(dir, "stubs", "update_server.py"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c, "\"c))
        End While
        Dim args = {Path.Combine(dir, "stubs", "update_server.py"), port.ToString(), version}.Concat(notes)
        Dim p = Process.Start(New ProcessStartInfo("python3", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False})
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                    Return p
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(50)
            End Try
        Next
        Throw New TimeoutException("update server stand-in did not start")
    End Function
End Class
