' Stand-in for the outside GIF library Gif.Components, which no package registry serves. It holds
' only the members that Form1 calls, and hands the GIF writing on to SixLabors.ImageSharp.

Imports System.IO
Imports SixLabors.ImageSharp
Imports SixLabors.ImageSharp.Formats.Gif
Imports SixLabors.ImageSharp.PixelFormats
Imports SixLabors.ImageSharp.Processing.Processors.Quantization

Namespace Global.Gif.Components

    Public Class AnimatedGifEncoder

        Private m_Stream As FileStream
        Private m_Image As Image(Of Rgba32)
        Private m_Width As Integer
        Private m_Height As Integer
        ' GIF keeps the delay in hundredths of a second.
        Private m_Delay As Integer
        Private m_Sample As Integer = 1
        ' ImageSharp counts plays: 0 loops forever and 1 plays once.
        Private m_RepeatCount As Integer = 1

        ''' <summary>Opens the output file at once. Finish closes it.</summary>
        Public Sub Start(ByVal file As String)
            m_Stream = New FileStream(file, FileMode.Create, FileAccess.Write)
        End Sub

        Public Sub SetDelay(ByVal ms As Integer)
            m_Delay = CInt(Math.Round(ms / 10))
        End Sub

        ''' <summary>The colour table is built from every q-th pixel, so smaller numbers are finer.</summary>
        Public Sub SetQuality(ByVal q As Integer)
            m_Sample = Math.Max(q, 1)
        End Sub

        ''' <summary>-1 plays the animation once, and 0 loops it forever.</summary>
        Public Sub SetRepeat(ByVal n As Integer)
            m_RepeatCount = If(n < 0, 1, n)
        End Sub

        ''' <summary>The frame size, fixed once the first frame is added.</summary>
        Public Sub SetSize(ByVal w As Integer, ByVal h As Integer)
            If m_Image Is Nothing Then
                m_Width = w
                m_Height = h
            End If
        End Sub

        ''' <summary>Draws the image at the top left of a canvas of the frame size.</summary>
        Public Sub AddFrame(ByVal img As System.Drawing.Image)
            Dim frame As Image(Of Rgba32)
            Using canvas As New Bitmap(m_Width, m_Height), png As New MemoryStream
                Using g As Graphics = Graphics.FromImage(canvas)
                    g.DrawImage(img, 0, 0, img.Width, img.Height)
                End Using
                canvas.Save(png, Imaging.ImageFormat.Png)
                png.Position = 0
                frame = Image.Load(Of Rgba32)(png)
            End Using

            Dim added As ImageFrame(Of Rgba32)
            If m_Image Is Nothing Then
                m_Image = frame
                added = m_Image.Frames.RootFrame
            Else
                added = m_Image.Frames.AddFrame(frame.Frames.RootFrame)
                frame.Dispose()
            End If
            ' Each frame clears the canvas when its delay ends, so a smaller frame never shows the one
            ' before it.
            Dim metadata As GifFrameMetadata = added.Metadata.GetGifMetadata()
            metadata.FrameDelay = m_Delay
            metadata.DisposalMethod = GifDisposalMethod.RestoreToBackground
        End Sub

        ''' <summary>Builds one colour table from every sampled pixel, writes the GIF and closes the file.</summary>
        Public Sub Finish()
            ' A run cancelled before its first frame has nothing to write.
            If m_Image Is Nothing Then
                m_Stream.Close()
                Return
            End If
            Dim sampled As New List(Of Rgba32)
            For Each frame As ImageFrame(Of Rgba32) In m_Image.Frames
                For p As Integer = 0 To m_Width * m_Height - 1 Step m_Sample
                    sampled.Add(frame(p Mod m_Width, p \ m_Width))
                Next
            Next

            Dim palette() As Rgba32
            Using sample As New Image(Of Rgba32)(sampled.Count, 1), _
                  quantizer As IQuantizer(Of Rgba32) = New WuQuantizer().CreatePixelSpecificQuantizer(Of Rgba32)(Configuration.Default)
                For x As Integer = 0 To sampled.Count - 1
                    sample(x, 0) = sampled(x)
                Next
                Using indexed = quantizer.BuildPaletteAndQuantizeFrame(sample.Frames.RootFrame, sample.Bounds())
                    palette = indexed.Palette.ToArray()
                End Using
            End Using

            m_Image.Metadata.GetGifMetadata().RepeatCount = m_RepeatCount
            Dim encoder As New GifEncoder With {
                .ColorTableMode = GifColorTableMode.Global,
                .Quantizer = New PaletteQuantizer(Array.ConvertAll(palette, Function(c) Color.FromPixel(c)))
            }
            m_Image.SaveAsGif(m_Stream, encoder)
            m_Stream.Close()
            m_Image.Dispose()
        End Sub

    End Class

End Namespace
