''' <summary>
''' Checks Form1 from the outside through Driver. Each test opens a Driver in a Using block, which
''' serves the rules file and answers every message box and folder dialog. The test then uses
''' Install to write or remove the cleaner's registry key and Show to build a fresh form that reads
''' that state. It then clicks or raises events and asserts on the texts in Said, on the files in
''' the temp folders and on the form's controls. Disposing the Driver removes the key and those
''' folders.
''' </summary>
Public Class Form1Tests
    <Fact>
    Sub StartShowsTheRulesStatus()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            Dim rules As String = Path.Combine(folder, "winapp2.ini")
            File.WriteAllText(rules, "[Entry *]")
            d.Install(folder)
            d.Show()
            ' The status is the last write time joined to the text by the default Date-to-String
            ' conversion, so both sides format it the same way.
            Assert.Equal("Last Updated: " & File.GetLastWriteTime(rules), d.Form.txtLast.Text)
            Assert.True(d.Form.DeleteCustomRulesToolStripMenuItem.Available)

            ' A new empty folder keeps the registry key but has no rules file, which is the "not
            ' present" case.
            d.Install(d.NewFolder())
            d.Show()
            Assert.Equal("Custom Rules Not Present.", d.Form.txtLast.Text)
            Assert.False(d.Form.DeleteCustomRulesToolStripMenuItem.Available)

            d.Install(Nothing)
            d.Show()
            ' Single also proves that the first two Show calls raised no message box at all.
            Assert.StartsWith("CCleaner is not installed", d.Said.Single())
            Assert.False(d.Form.btnDownload.Visible)
            Assert.Equal("Click 'Extra -> Install For Portable Version.'", d.Form.txtLast.Text)
        End Using
    End Sub

    <Fact>
    Sub DownloadEndsTheCleanerAndWritesTheRules()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            ' A copy of /bin/sleep stands as the running cleaner. With 60 seconds it would outlive
            ' the test unless the download ends it, as the last assertion expects.
            File.Copy("/bin/sleep", Path.Combine(folder, "CCleaner.exe"))
            Dim cleaner As Process = Process.Start(Path.Combine(folder, "CCleaner.exe"), "60")
            d.Install(folder)
            d.Show()
            For download As Integer = 1 To 2
                ' The loop variable is copied for the lambda. After download n, n questions have
                ' been asked, one per round, because Reply stays "No".
                Dim asked As Integer = download
                Driver.Raise(d.Form.btnDownload, "OnClick")
                ' Waiting for the button as well as the message means the form has finished the
                ' whole round, not just asked.
                Driver.WaitFor(Function() d.Said.Count = asked AndAlso d.Form.btnDownload.Enabled)
                Assert.Equal("Would you like to run CCleaner now?", d.Said.Last())
                Assert.Equal(d.Rules, File.ReadAllBytes(Path.Combine(folder, "winapp2.ini")))
                Assert.StartsWith("Last Updated: ", d.Form.txtLast.Text)
            Next
            ' The cleaner has to be gone within 5 seconds, long before its 60 second sleep would
            ' end.
            Assert.True(cleaner.WaitForExit(5000))
        End Using
    End Sub

    <Fact>
    Sub DownloadWithoutTheServerSaysSo()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            d.Install(folder)
            ' The listener is closed before the click, so the request to the DownloadUrl port
            ' finds no server.
            d.StopServer()
            d.Show()
            Driver.Raise(d.Form.btnDownload, "OnClick")
            ' There is no WaitFor here, so the message is expected to be shown before the click
            ' returns.
            Assert.Equal("Could not make a connection to the Northwind server.", d.Said.Single())
            Assert.False(File.Exists(Path.Combine(folder, "winapp2.ini")))
            Assert.True(d.Form.btnDownload.Enabled)
        End Using
    End Sub

    <Fact>
    Sub DownloadOntoAFullDiskSaysSo()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            Dim rules As String = Path.Combine(folder, "winapp2.ini")
            ' The rules path is a link to /dev/full, so writing it fails the way a full disk
            ' would.
            Process.Start("ln", "-s /dev/full " & rules).WaitForExit()
            d.Install(folder)
            d.Show()
            Driver.Raise(d.Form.btnDownload, "OnClick")
            ' Two messages are expected: first the error, then the abort notice.
            Driver.WaitFor(Function() d.Said.Count = 2 AndAlso d.Form.btnDownload.Enabled)
            Assert.StartsWith("An error occurred while downloading file:", d.Said.First())
            Assert.Equal("Download aborted", d.Said.Last())
            Assert.False(File.Exists(rules))
        End Using
    End Sub

    <Fact>
    Sub CancelAbortsTheDownload()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            d.Install(folder)
            d.Show()
            Driver.Raise(d.Form.btnDownload, "OnClick")
            ' The Cancel button must lie inside the form's visible client area once the download
            ' has begun.
            Assert.True(d.Form.ClientRectangle.Contains(d.Form.btnCancel.Bounds))
            ' The worker waits in its first Invoke until the UI thread pumps, so Cancel comes first.
            d.Form.btnCancel.PerformClick()
            Driver.WaitFor(Function() d.Form.btnDownload.Enabled)
            Assert.Equal("Download aborted", d.Said.Single())
            Assert.False(File.Exists(Path.Combine(folder, "winapp2.ini")))
            Assert.Equal("Custom Rules Not Present.", d.Form.txtLast.Text)
        End Using
    End Sub

    <Fact>
    Sub YesAfterDownloadRunsTheCleaner()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            d.PlaceCleaner(folder)
            d.Install(folder)
            d.Reply = "Yes"
            d.Show()
            Driver.Raise(d.Form.btnDownload, "OnClick")
            ' With Reply set to "Yes", the form closes itself and the script placed by
            ' PlaceCleaner leaves its "started" file.
            Driver.WaitFor(Function() d.Form.IsDisposed AndAlso File.Exists(Path.Combine(folder, "started")))
        End Using
    End Sub

    <Fact>
    Sub DeleteRemovesTheRules()
        Using d As New Driver
            Dim folder As String = d.NewFolder()
            Dim rules As String = Path.Combine(folder, "winapp2.ini")
            File.WriteAllText(rules, "[Entry *]")
            d.Install(folder)
            d.Show()
            ' The deletion and its message both happen within the click.
            d.Form.DeleteCustomRulesToolStripMenuItem.PerformClick()
            Assert.Equal("The custom rules were successfully removed.", d.Said.Single())
            Assert.False(File.Exists(rules))
            Assert.Equal("Custom Rules Not Present.", d.Form.txtLast.Text)
            Assert.False(d.Form.DeleteCustomRulesToolStripMenuItem.Available)
        End Using
    End Sub

    <Fact>
    Sub PortableDownloadsIntoThePickedFolder()
        Using d As New Driver
            d.Install(Nothing)
            d.Show()
            ' This folder is empty, so it holds no CCleaner.exe and the pick is refused.
            d.PickFolder = d.NewFolder()
            d.Form.InstallForPortableCCleanerToolStripMenuItem.PerformClick()
            Assert.Equal("CCleaner.exe could not be found in the directory you selected.", d.Said.Last())
            Assert.False(File.Exists(Path.Combine(d.PickFolder, "winapp2.ini")))

            Dim picked As String = d.NewFolder()
            d.PickFolder = picked
            d.PlaceCleaner(picked)
            ' The server holds its answer for 1000 ms, so the first download is still running when
            ' the second pick is made.
            d.Pause = 1000
            d.Form.InstallForPortableCCleanerToolStripMenuItem.PerformClick()
            ' A second pick while that download runs leaves it alone.
            d.PickFolder = d.NewFolder()
            d.PlaceCleaner(d.PickFolder)
            d.Form.InstallForPortableCCleanerToolStripMenuItem.PerformClick()
            Driver.WaitFor(Function() d.Form.btnDownload.Enabled)
            Assert.Equal("Would you like to run CCleaner now?", d.Said.Last())
            Assert.Equal(d.Rules, File.ReadAllBytes(Path.Combine(picked, "winapp2.ini")))
            ' The second folder gets no rules file.
            Assert.False(File.Exists(Path.Combine(d.PickFolder, "winapp2.ini")))
        End Using
    End Sub

    <Fact>
    Sub CloseAndMinimize()
        Using d As New Driver
            d.Install(d.NewFolder())
            d.Show()
            ' Clicking lbX disposes the form. Show then builds a new one for the next check.
            Driver.Raise(d.Form.lbX, "OnClick")
            Assert.True(d.Form.IsDisposed)
            d.Show()
            d.Form.ExitProgramToolStripMenuItem.PerformClick()
            Assert.True(d.Form.IsDisposed)
            d.Show()
            Driver.Raise(d.Form.lbMin, "OnClick")
            ' The minimized state is polled rather than read at once.
            Driver.WaitFor(Function() d.Form.WindowState = FormWindowState.Minimized)
        End Using
    End Sub

    <Fact>
    Sub DragAndHover()
        Using d As New Driver
            d.Install(d.NewFolder())
            d.Show()
            Dim start As Point = d.Form.Location
            ' The event's own coordinates are all zero. The form moves by the change in
            ' Cursor.Position, so the cursor is set before each event.
            Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
            Cursor.Position = New Point(100, 100)
            Driver.Raise(d.Form, "OnMouseDown", mouse)
            Cursor.Position = New Point(130, 150)
            Driver.Raise(d.Form, "OnMouseMove", mouse)
            Driver.Raise(d.Form, "OnMouseUp", mouse)
            Cursor.Position = New Point(200, 200)
            Driver.Raise(d.Form, "OnMouseMove", mouse)
            ' The cursor moved from (100,100) to (130,150) while the button was down, so the form
            ' is expected to shift by (30,50). The move to (200,200) comes after the mouse-up and
            ' must not move it.
            Assert.Equal(New Point(start.X + 30, start.Y + 50), d.Form.Location)

            Dim button As PictureBox = d.Form.btnDownload
            Driver.Raise(button, "OnMouseHover")
            ' Comparing the top-left pixel is enough to tell which of the three button images is
            ' showing.
            Assert.Equal(CCleaner_Enhancer.My.Resources.Download_Latest_over.GetPixel(0, 0), CType(button.Image, Bitmap).GetPixel(0, 0))
            Driver.Raise(button, "OnMouseDown", mouse)
            Assert.Equal(CCleaner_Enhancer.My.Resources.Download_Latest_down.GetPixel(0, 0), CType(button.Image, Bitmap).GetPixel(0, 0))
            Driver.Raise(button, "OnMouseLeave")
            Assert.Equal(CCleaner_Enhancer.My.Resources.Download_Latest.GetPixel(0, 0), CType(button.Image, Bitmap).GetPixel(0, 0))

            ' Both labels are expected to turn Black on hover and DimGray again on leave.
            For Each label As Label In {d.Form.lbX, d.Form.lbMin}
                Driver.Raise(label, "OnMouseHover")
                Assert.Equal(Color.Black, label.ForeColor)
                Driver.Raise(label, "OnMouseLeave")
                Assert.Equal(Color.DimGray, label.ForeColor)
            Next
        End Using
    End Sub
End Class
