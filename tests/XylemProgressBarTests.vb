Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports AnimateGIF
Imports Xunit

Public Class XylemProgressBarTests

    <Fact>
    Public Sub ValueStaysBetweenMinValueAndMaxValue()
        Using bar As New XylemProgressBar()
            Dim repaints As Integer = 0
            ' Reading Handle creates the window. Without one, Invalidate raises no Invalidated
            ' event to count.
            Dim handle As IntPtr = bar.Handle
            AddHandler bar.Invalidated, Sub() repaints += 1

            bar.Value = 150
            Assert.Equal(100D, bar.Value)
            bar.Value = -5
            Assert.Equal(0D, bar.Value)
            ' Each set that is clamped still repaints once.
            Assert.Equal(2, repaints)

            bar.Value = 10
            bar.MinValue = 20
            Assert.Equal(20D, bar.Value)
            ' A MinValue above MaxValue raises MaxValue with it, and Value follows.
            bar.MinValue = 150
            Assert.Equal({150D, 150D}, {bar.Value, bar.MaxValue})

            bar.MinValue = 0
            bar.MaxValue = 30
            ' A MaxValue of 30, below the current Value of 150, isn't taken.
            Assert.Equal(150D, bar.MaxValue)
        End Using
    End Sub

    <Fact>
    Public Sub PaintFillsValuesShareOfTheRange()
        Using bar As New XylemProgressBar(), canvas As New Bitmap(448, 24), g As Graphics = Graphics.FromImage(canvas)
            Dim paint As Action = Sub() bar.GetType().GetMethod("OnPaint", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(bar, {New PaintEventArgs(g, bar.ClientRectangle)})

            ' An empty range paints without dividing by zero.
            bar.MaxValue = 0
            paint()

            ' Value at MinValue leaves the bar empty, so the left quarter shows the background.
            bar.MaxValue = 100
            bar.MinValue = 50
            paint()
            ' With Value at MinValue, none of the range 50 to 100 is filled. Pixel 100 lies inside
            ' the left quarter of 448, where something light is painted over the transparent
            ' canvas.
            Assert.True(canvas.GetPixel(100, 12).R > 200)
        End Using
    End Sub
End Class
