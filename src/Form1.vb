' Downloads a rules file named winapp2.ini into a cleaner program's folder and shows progress in a
' borderless window that the user drags by its body. Load reads the folder from the registry into
' the shared path field. The download button, or the portable menu item after a folder is picked,
' checks the server, kills running cleaner processes, sets whereToSave and starts
' BackgroundWorker1 with the URL from settings. The worker streams the response to disk and
' reaches the UI thread only through Invoke with the two delegate types at the end, calling
' ChangeTexts per chunk and DownloadComplete once. Every file name is built from path, so it must
' be set before any download or delete.
Imports System.Net
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' True only between MouseDown and MouseUp; while it is set, MouseMove moves the window.
    ''' </summary>
    Dim doDrag As Boolean
    ''' <summary>
    ''' x and y hold the cursor's offset from the window's top-left corner, taken when the button is
    ''' pressed.
    ''' </summary>
    Dim x As Integer
    Dim y As Integer
    ''' <summary>
    ''' Folder of the cleaner program, read from the registry at load or set to the folder picked
    ''' for the portable version.
    ''' </summary>
    Dim path As String
    ''' <summary>
    ''' Full name of the file the worker writes and, on cancel or failure, deletes; it is set just
    ''' before the worker starts.
    ''' </summary>
    Dim whereToSave As String
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        doDrag = True
        ' For example, a cursor at screen X 500 over a window whose left edge is at 420 gives x =
        ' 80, and MouseMove then keeps the left edge 80 pixels left of the cursor.
        x = Cursor.Position.X - Me.Left
        y = Cursor.Position.Y - Me.Top
    End Sub
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If doDrag = True Then
            Me.Top = Cursor.Position.Y - y
            Me.Left = Cursor.Position.X - x
        End If
    End Sub
    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        doDrag = False
    End Sub

    Private Sub btnDownload_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.MouseHover
        ' Three images give the hover, pressed and normal looks, and MouseLeave restores the
        ' normal one.
        btnDownload.Image = My.Resources.Download_Latest_over
    End Sub
    Private Sub btnDownload_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.MouseDown
        btnDownload.Image = My.Resources.Download_Latest_down
    End Sub
    Private Sub btnDownload_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.MouseLeave
        btnDownload.Image = My.Resources.Download_Latest
    End Sub

    ''' <summary>
    ''' The lbX and lbMin labels act as the window's close and minimize buttons and darken while
    ''' hovered.
    ''' </summary>
    Private Sub lbX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbX.Click
        Me.Close()
    End Sub
    Private Sub lbX_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbX.MouseHover
        lbX.ForeColor = Color.Black
    End Sub
    Private Sub lbX_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbX.MouseLeave
        lbX.ForeColor = Color.DimGray
    End Sub

    Private Sub lbMin_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMin.MouseHover
        lbMin.ForeColor = Color.Black
    End Sub

    Private Sub lbMin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMin.MouseLeave
        lbMin.ForeColor = Color.DimGray
    End Sub

    Private Sub lbMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Or-ing adds TLS 1.2 to the protocols already enabled without dropping them, so the HTTPS
        ' requests made later can use it.
        ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
        Try
            ' A value name of Nothing reads the key's default value, and Nothing comes back when
            ' the key is absent, which is taken to mean no installed copy.
            path = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CCleaner", Nothing, Nothing)
            If path Is Nothing Then
                Dim result As DialogResult = MessageBox.Show("CCleaner is not installed, would you like to visit the website now to download it? Click ""No"" if you wish to use the portable version. ", "CCleaner not installed", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                ' Yes opens the website and closes the form; No hides the download button, so the
                ' portable menu item becomes the only way to download.
                If result = DialogResult.Yes Then
                    System.Diagnostics.Process.Start("http://piriform.com/ccleaner")
                    Me.Close()
                Else
                    btnDownload.Visible = False
                    txtLast.Text = "Click 'Extra -> Install For Portable Version.'"
                End If
            Else
                ' The rules file's last write time is shown as the last update; without the file,
                ' the delete menu item is hidden. DownloadComplete and the delete handler repeat
                ' this refresh.
                If My.Computer.FileSystem.FileExists(path + "\winapp2.ini") Then
                    Dim lastUpdated As Date = System.IO.File.GetLastWriteTime(path & "\winapp2.ini")
                    txtLast.Text = "Last Updated: " & lastUpdated
                Else
                    txtLast.Text = "Custom Rules Not Present."
                    DeleteCustomRulesToolStripMenuItem.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Any failure here, such as a registry read that is refused, is shown as a message and
            ' the form stays open.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the worker through Invoke. It unlocks input and hides Cancel. cancelled is true
    ''' for a user cancel and for every failure, so only a finished download offers to start the
    ''' program.
    ''' </summary>
    Sub DownloadComplete(ByVal cancelled As Boolean)
        txtFileName.Enabled = True
        btnDownload.Enabled = True
        btnCancel.Enabled = False
        btnCancel.Visible = False
        If cancelled Then
            MessageBox.Show("Download aborted", "Aborted", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ProgressBar1.Value = 0
        ' result starts as No, so a cancelled run falls through to refreshing the status text.
        Dim result As DialogResult = DialogResult.No
        If Not cancelled Then
            result = MessageBox.Show("Would you like to run CCleaner now?", "Update completed", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        End If
        If result = DialogResult.Yes Then
            ' Starting the program also closes this window.
            System.Diagnostics.Process.Start(path + "\CCleaner.exe")
            Me.Close()
        Else
            If My.Computer.FileSystem.FileExists(path + "\winapp2.ini") Then
                Dim lastUpdated As Date = System.IO.File.GetLastWriteTime(path & "\winapp2.ini")
                txtLast.Text = "Last Updated: " & lastUpdated
            Else
                txtLast.Text = "Custom Rules Not Present."
                DeleteCustomRulesToolStripMenuItem.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each chunk the worker reads. A speed of -1 means no measurement
    ''' yet. For example, length 8192, position 2048 and percent 25 give "Downloaded 2 KB of 8KB
    ''' (25%)".
    ''' </summary>
    Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
        Label3.Text = "File Size: " & Math.Round(length / 1024, 2) & " KB"
        Label5.Text = "Downloading: " & txtFileName.Text
        Label4.Text = "Downloaded " & Math.Round(position / 1024, 2) & " KB of " & Math.Round(length / 1024, 2) & "KB (" & percent & "%)"
        If speed = -1 Then
            Label2.Text = "Speed: calculating..."
        Else
            Label2.Text = "Speed: " & Math.Round(speed / 1024, 2) & " KB/s"
        End If

        ProgressBar1.Value = percent
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        ' Running cleaner processes are killed before their rules file is overwritten; a process
        ' that cannot be killed is passed over.
        Dim processes As Process() = Process.GetProcessesByName("ccleaner")
        For Each cleaner As Process In processes
            Try
                cleaner.Kill()
            Catch ex As Exception
            End Try
        Next


        ' The URL shown in txtFileName is the value handed to the worker below.
        txtFileName.Text = My.Settings.DownloadUrl

        Dim response As HttpWebResponse

        Try
            Dim request As HttpWebRequest = HttpWebRequest.Create(My.Settings.DownloadUrl)
            ' This request only checks that the server is reachable before the worker starts. The
            ' worker then opens its own request, so this response is closed to free its connection.
            response = request.GetResponse
            response.Close()
        Catch ex As Exception
            MsgBox("Could not make a connection to the Northwind server.")
            Exit Sub
        End Try

        ' The target is the rules file inside the folder that Load found.
        whereToSave = path + "\winapp2.ini"

        txtFileName.Enabled = False

        ' The download button is disabled before the worker starts, so a second run cannot be
        ' started while this one is busy.
        btnDownload.Enabled = False
        btnCancel.Enabled = True
        btnCancel.Visible = True
        BackgroundWorker1.RunWorkerAsync(txtFileName.Text)
    End Sub


    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim response As HttpWebResponse
        Dim request As HttpWebRequest
        Try
            ' The URL is the text of txtFileName, which the caller hands to RunWorkerAsync.
            request = HttpWebRequest.Create(e.Argument)
            response = request.GetResponse
        Catch ex As Exception
            MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbCrLf & _
                   "1) File doesn't exist" & vbCrLf & "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim ddc As DownloadCompleteSafe = AddressOf DownloadComplete
            Invoke(ddc, True)
            Exit Sub
        End Try

        Dim length As Long = response.ContentLength

        Dim ctsc As ChangeTextsSafe = AddressOf ChangeTexts
        ' The first update shows the size with no progress. Speed 0 here prints as "0 KB/s", not
        ' "calculating...".
        Invoke(ctsc, length, 0, 0, 0)

        Dim stream As FileStream
        Try
            ' FileMode.Create truncates an existing file, so the old rules are gone from this
            ' point on.
            stream = New FileStream(whereToSave, FileMode.Create)
        Catch ex As Exception
            response.Close()
            MessageBox.Show("An error occurred while saving file:" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim ddc As DownloadCompleteSafe = AddressOf DownloadComplete
            Invoke(ddc, True)
            Exit Sub
        End Try

        Dim sw As New Stopwatch
        ' speed stays -1 until five chunks have been timed. sc counts the chunks and timedBytes
        ' their bytes since the last measurement.
        Dim speed As Double = -1
        Dim sc As Integer = 0
        Dim timedBytes As Integer = 0

        Dim position As Integer
        Try
            While True
                ' Cancellation is checked once per pass, so a cancel takes effect only after the
                ' current read and write finish.
                If BackgroundWorker1.CancellationPending Then Exit While

                sw.Start()

                ' The upper bound is 4095, so the array holds 4096 bytes and each read takes at
                ' most that many.
                Dim buffer(4095) As Byte

                ' Read returns 0 only at the end of the response. Progress is reported before that
                ' check, so the last update shows the full count.
                Dim n As Integer = response.GetResponseStream.Read(buffer, 0, buffer.Length)

                position += n
                ' "/" divides as Double and the result is rounded into a Short; for example 2048 of
                ' 8192 bytes gives 2048 * 100 / 8192 = 25. A server that sends no length gives 0.
                Dim percent As Short = If(length > 0, position * 100 / length, 0)
                Invoke(ctsc, length, position, percent, speed)

                If n = 0 Then Exit While

                stream.Write(buffer, 0, n)
                sw.Stop()

                sc += 1
                timedBytes += n
                If sc >= 5 Then
                    ' The bytes of five reads over the timed seconds; for example 20480 bytes in 500
                    ' ms gives 40960 B/s, shown as 40 KB/s. The stopwatch only runs while chunks are
                    ' read and written.
                    speed = timedBytes / (sw.ElapsedMilliseconds / 1000)
                    sw.Reset()
                    sc = 0
                    timedBytes = 0
                End If

            End While

            ' Reached on a normal end and on a cancel seen at the top of the loop; both close the
            ' response stream and the file here.
            response.GetResponseStream.Close()
            stream.Close()
        Catch ex As Exception
            ' A failed read or write ends the download as a cancel does, so the part written is
            ' removed below. Closing a stream whose write failed fails once more, so that error is
            ' passed over.
            MessageBox.Show("An error occurred while downloading file:" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Requesting cancel here sends the check after this Try to the delete-and-abort path.
            BackgroundWorker1.CancelAsync()
            response.Close()
            Try
                stream.Close()
            Catch
            End Try
        End Try

        If BackgroundWorker1.CancellationPending Then
            ' Because the old file was already overwritten, a cancelled or failed download leaves no
            ' rules file at all.
            IO.File.Delete(whereToSave)
            Dim ddc As DownloadCompleteSafe = AddressOf DownloadComplete
            Invoke(ddc, True)
        Else
            ' Only a run that reached the end of the stream without a cancel request reports
            ' success.
            Dim ddc As DownloadCompleteSafe = AddressOf DownloadComplete
            Invoke(ddc, False)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' This only requests the cancel. The worker sees it at its next pass, deletes the partial
        ' file and resets the form through DownloadComplete.
        BackgroundWorker1.CancelAsync()

    End Sub


    ''' <summary>
    ''' Deletes the rules file, then refreshes the status as Load does. If the file is already
    ''' absent, only the refresh runs, and it hides this menu item.
    ''' </summary>
    Private Sub DeleteCustomRulesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCustomRulesToolStripMenuItem.Click
        ' The same file name that the download writes.
        Dim rulesFile As String = path + "\winapp2.ini"
        If My.Computer.FileSystem.FileExists(rulesFile) Then
            Try
                My.Computer.FileSystem.DeleteFile(rulesFile)
            Catch ex As Exception
                ' A failed delete returns early and leaves the status text unchanged.
                MsgBox("It looks like the rules aren't installed or you don't have permission to delete the file. You can manually remove the custom rules by deleting the following file: " & rulesFile)
                Exit Sub
            End Try
            MsgBox("The custom rules were successfully removed.")
            DeleteCustomRulesToolStripMenuItem.Visible = False
        End If
        If My.Computer.FileSystem.FileExists(path + "\winapp2.ini") Then
            Dim lastUpdated As Date = System.IO.File.GetLastWriteTime(path & "\winapp2.ini")
            txtLast.Text = "Last Updated: " & lastUpdated
        Else
            txtLast.Text = "Custom Rules Not Present."
            DeleteCustomRulesToolStripMenuItem.Visible = False
        End If
    End Sub

    Private Sub VisitWebsiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisitWebsiteToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://northwind.example")
    End Sub

    Private Sub ExitProgramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitProgramToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub InstallForPortableCCleanerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallForPortableCCleanerToolStripMenuItem.Click
        ' One download at a time: a second one would find the worker busy.
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' The wait cursor covers the folder picker and the server check, and each later exit path
        ' restores the default cursor.
        Me.Cursor = Cursors.WaitCursor
        Dim folderDialog As New System.Windows.Forms.FolderBrowserDialog
        folderDialog.Description = "Please select the directory containing portable CCleaner."
        folderDialog.ShowNewFolderButton = False
        If folderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim folderSelected As String = folderDialog.SelectedPath
            ' The folder is accepted only if it holds the program's executable. path changes only
            ' after this check, so a wrong pick keeps the earlier folder.
            If Not My.Computer.FileSystem.FileExists(folderSelected + "\CCleaner.exe") Then
                MsgBox("CCleaner.exe could not be found in the directory you selected.")
                Me.Cursor = Cursors.Default
                Return
            End If
            ' From here the steps match btnDownload_Click, with the chosen folder as the target.
            path = folderSelected
            Dim processes As Process() = Process.GetProcessesByName("ccleaner")
            For Each cleaner As Process In processes
                Try
                    cleaner.Kill()
                Catch ex As Exception
                End Try
            Next


            txtFileName.Text = My.Settings.DownloadUrl

            Dim response As HttpWebResponse

            Try
                Dim request As HttpWebRequest = HttpWebRequest.Create(My.Settings.DownloadUrl)
                response = request.GetResponse
                response.Close()
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Could not make a connection to the Northwind server.")
                Exit Sub
            End Try

            whereToSave = path + "\winapp2.ini"

            txtFileName.Enabled = False

            btnDownload.Enabled = False
            btnCancel.Enabled = True
            btnCancel.Visible = True
            Me.Cursor = Cursors.Default
            BackgroundWorker1.RunWorkerAsync(txtFileName.Text)

        Else

            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' These signatures match ChangeTexts and DownloadComplete, so the worker can pass them to
    ''' Invoke with their arguments.
    ''' </summary>
    Public Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Integer, _
                                        ByVal percent As Integer, ByVal speed As Double)

    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)
End Class
