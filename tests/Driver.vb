<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What a test of Form1 needs around it: cleaner folders named by the registry key, the rules file
''' served on 127.0.0.1 through the DownloadUrl setting, and a timer on the UI thread that answers
''' the message boxes and the folder dialog the way a user would.
''' </summary>
Public Class Driver
    Implements IDisposable

    Public ReadOnly Rules As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, Enumerable.Range(1, 900).Select(Function(i) "[Entry " & i & " *]")))
    ' The text of every message box that was shown, in order.
    Public ReadOnly Said As New List(Of String)
    ' The button clicked when a message box asks a question; any other message box gets OK.
    Public Reply As String = "No"
    ' The folder picked in the folder dialog.
    Public PickFolder As String
    ' How long the server waits before it answers a request, so that a download runs on a while.
    Public Pause As Integer
    Public Form As CCleaner_Enhancer.Form1
    Private ReadOnly folders As New List(Of String)
    Private ReadOnly listener As New HttpListener
    Private WithEvents answerer As New Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim server As New Thread(AddressOf Serve) With {.IsBackground = True}
        server.Start()
        CCleaner_Enhancer.My.MySettings.Default("DownloadUrl") = "http://127.0.0.1:" & port & "/files/winapp2.ini"
        answerer.Start()
    End Sub

    Private Sub Serve()
        Try
            While True
                Dim context As HttpListenerContext = listener.GetContext()
                Thread.Sleep(Pause)
                context.Response.ContentLength64 = Rules.Length
                context.Response.OutputStream.Write(Rules, 0, Rules.Length)
                context.Response.Close()
            End While
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Sub StopServer()
        listener.Close()
    End Sub

    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "enhancer-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        folders.Add(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes the folder as the default value of the cleaner's registry key; Nothing removes the key.
    ''' </summary>
    Sub Install(folder As String)
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\CCleaner", False)
        If folder IsNot Nothing Then Registry.LocalMachine.CreateSubKey("SOFTWARE\CCleaner").SetValue("", folder)
    End Sub

    ''' <summary>
    ''' Puts a CCleaner.exe into the folder that leaves a file named "started" beside it when run.
    ''' </summary>
    Sub PlaceCleaner(folder As String)
        Dim cleaner As String = Path.Combine(folder, "CCleaner.exe")
        File.WriteAllText(cleaner, "#!/bin/sh" & vbLf & "touch ""$(dirname ""$0"")/started""" & vbLf)
        Process.Start("chmod", "+x " & cleaner).WaitForExit()
    End Sub

    Sub Show()
        If Form IsNot Nothing Then Form.Dispose()
        Form = New CCleaner_Enhancer.Form1
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raises one of a control's events as the mouse or a click would, through its On... method.
    ''' </summary>
    Shared Sub Raise(control As Control, method As String, Optional args As EventArgs = Nothing)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {If(args, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Pumps the UI thread until the condition holds, for 30 seconds at the most.
    ''' </summary>
    Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(30)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition(), "timed out")
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles answerer.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim text As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim owner As FieldInfo = open.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim buttons As List(Of Button) = open.Controls.OfType(Of Button).ToList()
            If text IsNot Nothing Then
                Said.Add(CStr(text.GetValue(open)))
                Dim choice As Button = If(buttons.Find(Function(b) b.Text = Reply), buttons.Find(Function(b) b.Text = "OK"))
                choice.PerformClick()
            ElseIf owner IsNot Nothing AndAlso TypeOf owner.GetValue(open) Is FolderBrowserDialog Then
                CType(owner.GetValue(open), FolderBrowserDialog).SelectedPath = PickFolder
                buttons.Find(Function(b) b.Text = "OK").PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        If Form IsNot Nothing Then Form.Dispose()
        listener.Close()
        Install(Nothing)
        For Each folder As String In folders
            Directory.Delete(folder, True)
        Next
    End Sub
End Class
