Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports AnimateGIF
Imports SixLabors.ImageSharp.MetadataExtensions
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own form and temporary folder, because xUnit builds a new instance per test.
''' Tests run one at a time because the assembly attribute turns parallel runs off, and the
''' constructor sets a process-wide flag.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Every frame and output GIF the tests write goes under this random folder, so Dispose can
    ''' remove them all with one recursive delete.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly form As New Form1()

    Public Sub New()
        ' As under a debugger, a control touched from the worker thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
        ' Showing the form matters: Visible on a child such as Label4 only reads True while its
        ' parent is shown.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ' Raises an event the way Windows Forms does, through the control's protected On... method.
    Private Shared Sub Raise(ByVal target As Object, ByVal onMethod As String, ByVal e As EventArgs)
        ' Calling the protected On... method runs every handler attached to that event, so the
        ' form's own code runs without user input.
        target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Writes a blank bitmap of the given size in the given format and returns its path, so each
    ''' frame's size and file type can be chosen.
    ''' </summary>
    Private Function Frame(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal format As ImageFormat) As String
        Dim file As String = Path.Combine(folder, name)
        Using img As New Bitmap(width, height)
            img.Save(file, format)
        End Using
        Return file
    End Function

    Private Sub RunWorker()
        form.BackgroundWorker1.RunWorkerAsync()
        ' Pumping messages lets the worker's callbacks, posted to this thread, run. The form's
        ' state is settled when IsBusy turns False.
        Do While form.BackgroundWorker1.IsBusy
            Application.DoEvents()
        Loop
    End Sub

    <Fact>
    Public Sub StartOpensForm1WithIconAndLogo()
        Dim app As New Global.AnimateGIF.My.MyApplication()
        ' Invoking OnCreateMainForm builds the start-up form without starting a message loop.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim main As Form1 = Assert.IsType(Of Form1)(app.GetType().GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app))
        Assert.NotNull(main.Icon)
        Assert.Equal(New Size(80, 22), main.PictureBox1.Image.Size)
    End Sub

    <Fact>
    Public Sub DropAddsRealImagesInOrderAndSkipsOthers()
        Dim text As String = Path.Combine(folder, "notes.png")
        File.WriteAllText(text, "not an image")
        ' The text file has an image extension, so only its content can show it isn't an image.
        ' The upper-case extension on the JPEG tests a different spelling of the extension.
        Dim files() As String = {Frame("b.png", 4, 4, ImageFormat.Png), Frame("a.JPG", 4, 4, ImageFormat.Jpeg), text}

        Raise(form.lstFrames, "OnDragEnter", New DragEventArgs(Nothing, 0, 0, 0, DragDropEffects.All, DragDropEffects.None))
        Assert.False(form.Label4.Visible)
        Raise(form.lstFrames, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))

        ' Only the two real images remain, in drop order rather than sorted by name.
        Assert.Equal(New Object() {files(0), files(1)}, form.lstFrames.Items.Cast(Of Object)())
    End Sub

    <Fact>
    Public Sub RemoveAndClearFrames()
        form.lstFrames.Items.AddRange(New Object() {"a.png", "b.png", "c.png"})
        form.lstFrames.SelectedIndex = 1
        Raise(form.Button1, "OnClick", EventArgs.Empty)
        Assert.Equal(New Object() {"a.png", "c.png"}, form.lstFrames.Items.Cast(Of Object)())

        Raise(form.Button2, "OnClick", EventArgs.Empty)
        Assert.Empty(form.lstFrames.Items)
        ' Clearing the list makes Label4 visible again.
        Assert.True(form.Label4.Visible)
    End Sub

    <Fact>
    Public Sub IdleTickCountsFramesAndEnablesAnimateFromTwo()
        form.lstFrames.Items.Add("a.png")
        ' A Tick updates the frame count and the buttons. One frame is too few to animate.
        Raise(form.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal("1 frames.", form.Label3.Text)
        Assert.False(form.btnAnimate.Enabled)
        Assert.False(form.Button1.Enabled)
        Assert.True(form.Button2.Enabled)

        form.lstFrames.Items.Add("b.png")
        Raise(form.Timer1, "OnTick", EventArgs.Empty)
        Assert.Equal("2 frames.", form.Label3.Text)
        Assert.True(form.btnAnimate.Enabled)
    End Sub

    <Fact>
    Public Sub AnimateWritesOneGifWithDelayLoopAndLargestSize()
        ' The sizes are 30x20, 20x40 and 10x10, so the output of 30x40 takes the widest width and
        ' the tallest height separately.
        form.lstFrames.Items.AddRange(New Object() {Frame("1.png", 30, 20, ImageFormat.Png), Frame("2.gif", 20, 40, ImageFormat.Gif), Frame("3.jpeg", 10, 10, ImageFormat.Jpeg)})
        ' 250 ms becomes a GIF delay of 25 hundredths of a second.
        form.NumericUpDown1.Value = 250
        form.SaveFileDialog1.FileName = Path.Combine(folder, "out.gif")

        For Each looping As Boolean In {True, False}
            form.CheckBox1.Checked = looping
            ' Mimics the button text during a run, so the test can check that the form restores it
            ' afterwards.
            form.btnAnimate.Text = "Cancel"
            RunWorker()

            Using gif = SixLabors.ImageSharp.Image.Load(form.SaveFileDialog1.FileName)
                Assert.Equal(3, gif.Frames.Count)
                Assert.Equal({30, 40}, {gif.Width, gif.Height})
                Assert.Equal(25, GetGifMetadata(gif.Frames(2).Metadata).FrameDelay)
                ' A looping GIF has a RepeatCount of 0, which plays forever; a non-looping one has
                ' 1, which plays once. The second pass overwrites the first file.
                Assert.Equal(If(looping, 0, 1), CInt(GetGifMetadata(gif.Metadata).RepeatCount))
            End Using
            Assert.Equal("Animate", form.btnAnimate.Text)
        Next
    End Sub

    <Fact>
    Public Sub CancelDeletesTheUnfinishedFile()
        form.lstFrames.Items.AddRange(New Object() {Frame("1.png", 30, 20, ImageFormat.Png), Frame("2.png", 20, 40, ImageFormat.Png)})
        form.SaveFileDialog1.FileName = Path.Combine(folder, "out.gif")
        ' Disabled as during a run, so the test can check that the form enables it again.
        form.TrackBar1.Enabled = False

        ' The user cancels while the first frame is being encoded.
        AddHandler form.statusLabel.TextChanged, Sub() If form.statusLabel.Text.StartsWith("Processing image 1/") Then form.BackgroundWorker1.CancelAsync()
        RunWorker()

        Assert.False(File.Exists(form.SaveFileDialog1.FileName))
        Assert.True(form.TrackBar1.Enabled)
    End Sub

    <Fact>
    Public Sub AFrameGoneFromDiskStopsTheRunWithAMessage()
        Dim gone As String = Frame("2.png", 20, 40, ImageFormat.Png)
        form.lstFrames.Items.AddRange(New Object() {Frame("1.png", 30, 20, ImageFormat.Png), gone})
        form.SaveFileDialog1.FileName = Path.Combine(folder, "out.gif")
        form.TrackBar1.Enabled = False
        File.Delete(gone)

        ' Closes the error box when it shows.
        Dim shown As New List(Of String)
        ' This Windows Forms timer ticks on this thread, and it keeps ticking while the error box
        ' runs its own message loop. Each open form other than Form1 is recorded and closed.
        Using closer As New Timer() With {.Interval = 50, .Enabled = True}
            AddHandler closer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                            shown.Add(box.Text)
                                            box.Close()
                                        Next
                                    End Sub
            RunWorker()
        End Using

        ' Exactly one box, titled Error, appeared.
        Assert.Equal({"Error"}, shown)
        Assert.False(File.Exists(form.SaveFileDialog1.FileName))
        Assert.True(form.TrackBar1.Enabled)
    End Sub

    <Fact>
    Public Sub ImageCheckerTellsImagesFromOtherFiles()
        Dim text As String = Path.Combine(folder, "notes.gif")
        File.WriteAllText(text, "not an image")
        Assert.True(ImageChecker.IsValidImage(Frame("a.gif", 2, 2, ImageFormat.Gif)))
        ' The .gif extension alone doesn't pass a text file.
        Assert.False(ImageChecker.IsValidImage(text))
    End Sub
End Class
