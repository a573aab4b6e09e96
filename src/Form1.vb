' Collects image files dropped onto a list and, on a background worker, encodes them in list order
' into one animated GIF at the path chosen in SaveFileDialog1. btnAnimate_Click locks the inputs
' and starts the worker. The worker reads delay, quality and looping from the controls, then makes
' three passes over the list: checking each file, finding the largest width and height, and adding
' the frames. Timer1 keeps the buttons and status in step with the list whenever the worker is
' idle, and setStatus lets either thread update the status label. Cancellation, from the Cancel
' button or a frame that fails its check, is acted on only at the top of each loop iteration in
' the worker.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO

Partial Public Class Form1

    ''' <summary>
    ''' Closing during a run is always held back. A Yes answer requests cancellation, then End stops
    ''' the whole application at once. A No answer leaves the form open and the encoding running.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If BackgroundWorker1.IsBusy Then
            e.Cancel = True
            If MsgBox("Cancel current operation?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Warning") = vbYes Then
                BackgroundWorker1.CancelAsync()
                End
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Selecting the first item lets Timer1_Tick enable Button1 on its first tick when the list
        ' starts non-empty.
        If lstFrames.Items.Count > 0 Then
            lstFrames.SelectedIndex = 0
        End If
    End Sub
 
    Private Sub setStatus(ByVal message As String)
        ' The worker thread hands the text on to the thread that owns the label.
        If InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf setStatus), message)
            Return
        End If
        statusLabel.Text = message
    End Sub

    Private Sub btnAnimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnimate.Click
        ' The button's caption doubles as its state: "Animate" starts a run and "Cancel" stops
        ' one.
        If btnAnimate.Text = "Animate" Then
            ' At least two frames are needed, so a list holding a single frame also gets the "No
            ' items" message.
            If lstFrames.Items.Count > 1 Then
		        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    setStatus("Initializing...")
                    XylemProgressBar1.Value = 0
                    XylemProgressBar2.Value = 0
                    ' The worker reads lstFrames while it runs, so the list and the controls that
                    ' change it or the encoder settings are disabled along with the start.
                    BackgroundWorker1.RunWorkerAsync()
	                lstFrames.Enabled = False
                    Button1.Enabled = False
                    Button2.Enabled = False
                    CheckBox1.Enabled = False
                    NumericUpDown1.Enabled = False
		            btnAnimate.Text = "Cancel"
                    TrackBar1.Enabled = False
                End If
            Else
                MsgBox("No items in list.", MsgBoxStyle.Critical, "Error")
            End If
        Else
            ' Cancellation is only requested here. The worker stops at its next check, closes and
            ' deletes the partial file, and restores these same controls again.
            If BackgroundWorker1.IsBusy Then BackgroundWorker1.CancelAsync()
            setStatus("Cancelling...")
	        btnAnimate.Text = "Animate"
            XylemProgressBar1.Value = 0
            XylemProgressBar2.Value = 0
	        lstFrames.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            CheckBox1.Enabled = True
            NumericUpDown1.Enabled = True
            btnAnimate.Text = "Animate"
			TrackBar1.Enabled = True
			setStatus("Idle.")
        End If
    End Sub

    Private Sub lstFrames_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFrames.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim MyFiles() As String
            MyFiles = e.Data.GetData(DataFormats.FileDrop)
            For Each file As String In MyFiles
                ' Extensions are matched case-insensitively, so "A.PNG" passes. A file with an
                ' accepted extension that fails IsValidImage or does not exist is skipped without
                ' a message.
                If file.ToLower.EndsWith(".gif") Or file.ToLower.EndsWith(".png") Or file.ToLower.EndsWith(".jpeg") Or file.ToLower.EndsWith(".jpg") Then
                    If ImageChecker.IsValidImage(file) And My.Computer.FileSystem.FileExists(file) Then
                        ' Nothing checks for duplicates, so a file dropped twice is listed twice
                        ' and becomes two frames.
                        lstFrames.Items.Add(file)
                    End If
                Else
					MsgBox("Could not add " & file & "." & vbCrLf & "Invalid file format." & vbCrLf & "Please drop only GIF, PNG, JPEG or JPG files.", MsgBoxStyle.Critical, "Error")
                End If
            Next
            refreshLabel()
        End If
    End Sub

    Private Sub lstFrames_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFrames.DragEnter
        ' Whatever effect the source allows is accepted. The empty-list hint Label4 is hidden
        ' while dragging, and refreshLabel brings it back on leave or drop if the list is still
        ' empty.
        e.Effect = e.AllowedEffect
        If lstFrames.Items.Count = 0 Then
            Label4.Hide()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This relies on Timer1_Tick having disabled Button1 while nothing is selected, since
        ' SelectedIndex is -1 then.
        lstFrames.Items.RemoveAt(lstFrames.SelectedIndex)
        refreshLabel()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        lstFrames.Items.Clear()
        refreshLabel()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("http://studio.example/")
    End Sub

    Public Sub refreshLabel()
        ' This only ever shows Label4; it is hidden in lstFrames_DragEnter.
        If lstFrames.Items.Count = 0 Then
            Label4.Show()
        End If
    End Sub

    Private Sub lstFrames_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFrames.DragLeave
        refreshLabel()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Ticks do nothing while the worker is busy, so during a run the progress bars and status
        ' are left to the worker. Animate is enabled only for two or more frames.
        If Not BackgroundWorker1.IsBusy Then
            Button1.Enabled = Not (lstFrames.SelectedItems.Count = 0)
            Button2.Enabled = Not (lstFrames.Items.Count = 0)
            btnAnimate.Enabled = lstFrames.Items.Count > 1
            Label3.Text = lstFrames.Items.Count & " frames."
            XylemProgressBar1.Value = 0
            XylemProgressBar2.Value = 0
            setStatus("Idle.")
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim filename As String = SaveFileDialog1.FileName

        Dim gifEncoder As New Gif.Components.AnimatedGifEncoder
        ' The output file is opened here, before any frame is checked, so each cancellation path
        ' closes it with Finish and deletes it.
        gifEncoder.Start(filename)
        gifEncoder.SetDelay(NumericUpDown1.Value)
        ' The slider is inverted: with Maximum 10 and the slider at 8, quality 2 is passed.
        gifEncoder.SetQuality(TrackBar1.Maximum - TrackBar1.Value)
        setStatus("Setting parameters...")

        Dim listCount As Integer = lstFrames.Items.Count
        ' Checked passes 0, the GIF loop count meaning repeat without end; unchecked passes -1.
        If Not CheckBox1.Checked Then
            gifEncoder.SetRepeat(-1)
        Else
            gifEncoder.SetRepeat(0)
        End If

        Dim i As Integer
        i = 0

        ' The controls belong to the UI thread, so the worker changes them through Invoke.
        Invoke(New MethodInvoker(Sub()
            XylemProgressBar2.MaxValue = listCount
            ' The overall bar spans all three passes. For 40 frames it is 40 + 2 + 2 = 44: pass
            ' one fills 0 to 2 at i/20, pass two 2 to 4, and pass three 4 to 44.
            XylemProgressBar1.MaxValue = listCount + (listCount / 20) + (listCount / 20)
        End Sub))

        For Each file As String In lstFrames.Items
            ' The control reset here mirrors the disabling in btnAnimate_Click. It is repeated in
            ' the two later passes and at the normal end.
            If BackgroundWorker1.CancellationPending Then
                gifEncoder.Finish()
                My.Computer.FileSystem.DeleteFile(filename)

                Invoke(New MethodInvoker(Sub()
                    lstFrames.Enabled = True
                    Button1.Enabled = True
                    Button2.Enabled = True
                    CheckBox1.Enabled = True
                    NumericUpDown1.Enabled = True
                    btnAnimate.Text = "Animate"
                    TrackBar1.Enabled = True
                End Sub))
                setStatus("Idle.")
                BackgroundWorker1.Dispose()
                Exit Sub
            End If

            setStatus("Checking image " & i + 1 & "/" & listCount & " ...")

            ' A frame that fails says so and cancels, so the next cancellation check cleans up.
            If Not ImageChecker.IsValidImage(file) Then
                Invoke(New MethodInvoker(Sub() MsgBox("Could not read " & file & ".", MsgBoxStyle.Critical, "Error")))
                ' If the last frame fails, this loop ends anyway, and the first check of the
                ' sizing pass catches the cancellation before any image is opened.
                BackgroundWorker1.CancelAsync()
            Else
                If Not FileIO.FileSystem.FileExists(file) Then
                    Invoke(New MethodInvoker(Sub() MsgBox("Could not read " & file & ".", MsgBoxStyle.Critical, "Error")))
                    BackgroundWorker1.CancelAsync()
                Else
                    ' i counts only the frames that passed, and it drives both bars.
                    i += 1

                    ' Invoke blocks until the UI thread has run the lambda, so the lambda sees the
                    ' current i.
                    Invoke(New MethodInvoker(Sub()
                        XylemProgressBar2.Value = i
                        XylemProgressBar1.Value = i / 20
                    End Sub))
                End If
            End If
        Next

        i = 0
        Dim height As Integer = 0
        Dim width As Integer = 0
        setStatus("Calculating size...")

        ' The output is sized to the largest width and the largest height across all frames, which
        ' may come from different images: 300x200 and 250x400 give 300x400.
        Do While i < listCount
            If BackgroundWorker1.CancellationPending Then
                gifEncoder.Finish()
                My.Computer.FileSystem.DeleteFile(filename)

                Invoke(New MethodInvoker(Sub()
                    lstFrames.Enabled = True
                    Button1.Enabled = True
                    Button2.Enabled = True
                    CheckBox1.Enabled = True
                    NumericUpDown1.Enabled = True
                    btnAnimate.Text = "Animate"
                    TrackBar1.Enabled = True
                End Sub))
                setStatus("Idle.")
                BackgroundWorker1.Dispose()
                Exit Sub
            End If

            Dim img As Image = Image.FromFile(lstFrames.Items(i))

            If img.Width > width Then
                width = img.Width
            End If

            If img.Height > height Then
                height = img.Height
            End If

            ' Disposing releases the lock that Image.FromFile keeps on the file.
            img.Dispose()
            i += 1
            img = Nothing

            Invoke(New MethodInvoker(Sub()
                XylemProgressBar1.Value = (i / 20) + (listCount / 20)
                XylemProgressBar2.Value = i
            End Sub))
        Loop

        gifEncoder.SetSize(width, height)

        i = 0
        Invoke(New MethodInvoker(Sub() XylemProgressBar2.Value = 0))
        setStatus("Starting image processing...")
        Do While i < listCount
            If BackgroundWorker1.CancellationPending Then
                gifEncoder.Finish()
                My.Computer.FileSystem.DeleteFile(filename)

                Invoke(New MethodInvoker(Sub()
                    lstFrames.Enabled = True
                    Button1.Enabled = True
                    Button2.Enabled = True
                    CheckBox1.Enabled = True
                    NumericUpDown1.Enabled = True
                    btnAnimate.Text = "Animate"
                    TrackBar1.Enabled = True
                End Sub))
                setStatus("Idle.")
                BackgroundWorker1.Dispose()
                Exit Sub
            End If
            Dim img As Image = Image.FromFile(lstFrames.Items(i))
            ' Frames are added in list order, and each image is disposed only after AddFrame has
            ' used it.
            gifEncoder.AddFrame(img)

            i += 1

            Invoke(New MethodInvoker(Sub()
                XylemProgressBar1.Value = (listCount / 20) + (listCount / 20) + i
                XylemProgressBar2.Value = i
            End Sub))

            setStatus("Processing image " & i & "/" & listCount & "...")
            
            img.Dispose()
            img = Nothing
        Loop

        setStatus("Finalizing...")
        ' Finish ends the GIF and closes the output. Nothing checks for cancellation after the
        ' last frame, so a Cancel arriving now still leaves a complete file.
        gifEncoder.Finish()
				

        Invoke(New MethodInvoker(Sub()
            lstFrames.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            CheckBox1.Enabled = True
            NumericUpDown1.Enabled = True
            btnAnimate.Text = "Animate"
            TrackBar1.Enabled = True
        End Sub))

        setStatus("Idle.")
        BackgroundWorker1.Dispose()
    End Sub
End Class
