' Draws a progress bar by hand: a vertical gradient background, a one-pixel border, a gradient
' fill sized to where Value sits between MinValue and MaxValue, and an optional centered
' percentage label. Every public setter stores its field and calls Invalidate, and Resize does the
' same, so the Paint handler always redraws from the current fields. The Value, MinValue and
' MaxValue setters keep MinValue <= Value <= MaxValue, starting from the defaults 0, 0 and 100.
' Several inherited appearance properties are shadowed by hidden members whose setters discard the
' value and whose getters return the type's default.
#Region "Usings"

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

#End Region

Public Class XylemProgressBar

#Region "Variables"

    ''' <summary>
    ''' Paint draws the fill as a gradient from this color at the top edge to m_BlockColorEnd at the
    ''' bottom, because its brush angle is 90 degrees.
    ''' </summary>
    Private m_BlockColorTop As Color = Color.FromArgb(0, 135, 229)
    Private m_BlockColorEnd As Color = Color.FromArgb(0, 115, 204)
    ''' <summary>
    ''' Paint also uses this color for the divider line at the end of the fill, not only for the
    ''' outer border.
    ''' </summary>
    Private m_BorderColor As Color = Color.FromArgb(13, 15, 41)
    ''' <summary>
    ''' These two colors form the background gradient, which runs from top to bottom in the same way
    ''' as the fill.
    ''' </summary>
    Private m_BackgroundColorTop As Color = Color.FromArgb(255, 255, 255)
    Private m_BackgroundColorEnd As Color = Color.FromArgb(234, 234, 234)
    ''' <summary>
    ''' This font is used only for the percentage label. The inherited Font property is hidden
    ''' further down.
    ''' </summary>
    Private m_TextFont As Font = New Font("Segoe UI", 9, FontStyle.Bold)
    Private m_TextColor As Color = Color.Black
    ''' <summary>
    ''' With these defaults a Value of 25 draws a quarter-width fill labelled 25%.
    ''' </summary>
    Private m_MaxValue As Decimal = 100
    Private m_MinValue As Decimal = 0
    Private m_Value As Decimal = 0
    Private m_ShowText As Boolean = True
    Private m_CutRadius As Integer = 5
#End Region

#Region "Starting Subs"

    ''' <summary>
    ''' The default size of 448 by 24 is set after the designer initialisation, so it replaces
    ''' whatever size the designer gave.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Size = New Size(448, 24)

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Centers one line of text in a box of the given size. It measures the text with no wrapping
    ''' and with ellipsis trimming, limited to that box, and starts the text half of the leftover
    ''' space in from each edge. The brush and format are disposed before it returns.
    ''' </summary>
    Sub DrawTextToGraphics(ByVal g As Graphics, ByVal textToDraw As String, ByVal sizeToControl As Size, ByVal f As Font, ByVal foreColor As Color)

        Dim textBrush As New SolidBrush(foreColor)
        Dim stringFormat As New StringFormat(StringFormatFlags.NoWrap)
        stringFormat.Trimming = StringTrimming.EllipsisCharacter

        Dim sizeTextF As SizeF = g.MeasureString(textToDraw, f, sizeToControl, stringFormat)
        ' For example, a measured width of 47 in a 447-wide box places the text at x = 200.
        Dim point As New PointF((sizeToControl.Width - sizeTextF.Width) / 2, (sizeToControl.Height - sizeTextF.Height) / 2)
        Dim rectangle As New RectangleF(point, New SizeF(sizeToControl.Width, sizeToControl.Height))
        g.DrawString(textToDraw, f, textBrush, rectangle, stringFormat)
        textBrush.Dispose()
        stringFormat.Dispose()

    End Sub

#End Region

#Region "Handles Subs"

    ''' <summary>
    ''' With UserPaint and AllPaintingInWmPaint set, the background erase is skipped and the Paint
    ''' handler draws everything. DoubleBuffer renders off-screen first, which avoids flicker on
    ''' each Invalidate.
    ''' </summary>
    Private Sub XylemProgressBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.DoubleBuffer Or _
                    ControlStyles.UserPaint, True)

    End Sub

    ''' <summary>
    ''' The fill width and the text position both depend on Width and Height, so any resize forces a
    ''' repaint.
    ''' </summary>
    Private Sub XylemProgressBar_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        Invalidate()

    End Sub

#End Region

#Region "Properties"

    ''' <summary>Block top color.</summary>
    Public Property BlockColorTop() As Color
        Set(ByVal value As Color)
            m_BlockColorTop = value
            Invalidate()

        End Set
        Get
            Return m_BlockColorTop
        End Get
    End Property

    ''' <summary>Block bottom color.</summary>
    Public Property BlockColorEnd() As Color
        Set(ByVal value As Color)
            m_BlockColorEnd = value
            Invalidate()
        End Set
        Get
            Return m_BlockColorEnd
        End Get
    End Property

    ''' <summary>Border color.</summary>
    Public Property BorderColor() As Color
        Set(ByVal value As Color)
            m_BorderColor = value
            Invalidate()

        End Set
        Get
            Return m_BorderColor
        End Get
    End Property

    ''' <summary>Background top color.</summary>
    Public Property BackgroundColorTop() As Color
        Set(ByVal value As Color)
            m_BackgroundColorTop = value
            Invalidate()
        End Set
        Get
            Return m_BackgroundColorTop
        End Get
    End Property

    ''' <summary>Background bottom color.</summary>
    Public Property BackgroundColorEnd() As Color
        Set(ByVal value As Color)
            m_BackgroundColorEnd = value
            Invalidate()
        End Set
        Get
            Return m_BackgroundColorEnd
        End Get
    End Property

    ''' <summary>Text font.</summary>
    Public Property TextFont() As Font
        Set(ByVal value As Font)
            m_TextFont = value
            Invalidate()
        End Set
        Get
            Return m_TextFont
        End Get
    End Property

    ''' <summary>Text color.</summary>
    Public Property TextColor() As Color
        Set(ByVal value As Color)
            m_TextColor = value
            Invalidate()
        End Set
        Get
            Return m_TextColor
        End Get
    End Property

    ''' <summary>Gets/sets the current value.</summary>
    Public Property Value() As Decimal
        Set(ByVal value As Decimal)

            ' Out-of-range values are clamped rather than rejected, so 150 in a range of 0 to 100
            ' stores 100, and -5 stores 0.
            If value > m_MaxValue Then
                m_Value = m_MaxValue
                Invalidate()
            ElseIf value < m_MinValue Then
                m_Value = m_MinValue
                Invalidate()
            Else
                m_Value = value
                Invalidate()
            End If

        End Set
        Get
            Return m_Value
        End Get
    End Property

    ''' <summary>Gets/sets the minimum allowed value.</summary>
    Public Property MinValue() As Decimal
        Set(ByVal value As Decimal)

            ' For example, setting MinValue to 60 while Value is 50 and MaxValue is 100 leaves
            ' Value at 60.
            m_MinValue = value
            ' Raising the minimum above Value moves Value up, and a minimum above MaxValue lifts
            ' MaxValue to match.
            If m_MinValue > m_Value Then
                m_Value = m_MinValue
            End If
            If m_MinValue > m_MaxValue Then
                m_MaxValue = m_MinValue
            End If
            Invalidate()

        End Set
        Get
            Return m_MinValue
        End Get
    End Property

    ''' <summary>Gets/sets the maximum allowed value.</summary>
    Public Property MaxValue() As Decimal
        Set(ByVal value As Decimal)

            ' A requested maximum below the current Value is raised to Value, so the fill never
            ' passes 100 percent. For example, with Value 40, setting MaxValue to 30 stores 40.
            If value < m_Value Then
                m_MaxValue = m_Value
            ElseIf value < m_MinValue Then
                m_MaxValue = m_MinValue
            Else
                m_MaxValue = value
            End If
            Invalidate()

        End Set
        Get
            Return m_MaxValue
        End Get
    End Property

    Public Property CutRadius() As Integer
        Set(ByVal value As Integer)
            m_CutRadius = value
            Invalidate()
        End Set
        Get
            Return m_CutRadius
        End Get
    End Property

    ''' <summary>Shows text.</summary>
    Public Property ShowText() As Boolean
        Set(ByVal value As Boolean)
            m_ShowText = value
            Invalidate()
        End Set
        Get
            Return m_ShowText
        End Get
    End Property

#End Region

#Region "Draw Control"

    ''' <summary>
    ''' Layers are painted in order (background, border, fill, divider, then label), and each later
    ''' layer covers the earlier ones, so the text ends up on top. Fills use HighSpeed smoothing,
    ''' while the border and the text use AntiAlias.
    ''' </summary>
    Private Sub XylemProgressBar_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint


        ' Draw background
        e.Graphics.SmoothingMode = SmoothingMode.HighSpeed
        Using backgroundBrush As New LinearGradientBrush(New Rectangle(0, 0, Width, Height), m_BackgroundColorTop, m_BackgroundColorEnd, 90.0F)
            e.Graphics.FillRectangle(backgroundBrush, New Rectangle(0, 0, Width, Height))
        End Using

        ' Draw borders
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Using borderPen As New Pen(m_BorderColor, 1)
            ' A one-pixel pen outlines Width + 1 by Height + 1 pixels, so shrinking the rectangle
            ' by one keeps the right and bottom edges inside the control.
            e.Graphics.DrawRectangle(borderPen, New Rectangle(0, 0, Width - 1, Height - 1))
        End Using

        ' Calculate percentage  
        Dim barHeight As Integer = Me.Height - 1

        Dim barWidth As Integer = Me.Width - 1  ' Total width        
        ' The fill is Value's percentage of the range from MinValue to MaxValue, across the inner
        ' width, and an empty range has none. With Width 448, barWidth is 447, and Value 50 of 0
        ' to 100 gives 223.5, which Convert.ToInt32 rounds to 224.
        Dim percent As Decimal = If(m_MaxValue = m_MinValue, 0, ((m_Value - m_MinValue) * 100) / (m_MaxValue - m_MinValue))
        ' Convert.ToInt32 on a Decimal rounds halves to the nearest even integer, so 222.5 would
        ' give 222 and not 223.
        Dim filledLength As Integer = Convert.ToInt32(barWidth * percent / 100)

        e.Graphics.SmoothingMode = SmoothingMode.HighSpeed

        ' Draw block
        Using blockBrush As New LinearGradientBrush(New Rectangle(0, 0, Width, Height), m_BlockColorTop, m_BlockColorEnd, 90.0F)
            ' The fill starts at (1, 1) inside the border and is filledLength - 1 wide, so it
            ' stops just before the divider column. Its brush spans the whole control, so the
            ' gradient matches the full height.
            e.Graphics.FillRectangle(blockBrush, New Rectangle(1, 1, filledLength - 1, barHeight - 1))
        End Using
        Using dividerPen As New Pen(m_BorderColor, 1)
            ' At MaxValue the fill reaches column Width - 1, which is the border itself, so a
            ' divider is drawn only while Value is below the maximum.
            If m_Value < m_MaxValue Then e.Graphics.DrawLine(dividerPen, New Point(filledLength, 1), New Point(filledLength, barHeight - 1))
        End Using

        ' Draw percentage text
        If m_ShowText = True Then
            ' The label box is one pixel narrower than the control, which is the same inner extent
            ' the border uses. Math.Round on a Decimal also rounds halves to even.
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            ' The label is that percentage, rounded to two decimals. For example, 1 of 0 to 3 shows
            ' 33.33%.
            Me.DrawTextToGraphics(e.Graphics, (System.Math.Round(percent, 2) & "%"), New Size(Width - 1, barHeight), m_TextFont, m_TextColor)
        End If

    End Sub

#End Region

#Region "Hide From Properties"

    ''' <summary>
    ''' Browsable(False) keeps this property out of the designer's property grid, and
    ''' EditorBrowsable Never hides it from code completion. Because the empty setter ignores input,
    ''' setting Font through this class has no effect on drawing; only TextFont is used.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property Font() As Font

        Set(ByVal value As Font)
        End Set
        Get

        End Get
    End Property

    ''' <summary>
    ''' Setting ForeColor through this class likewise changes nothing; the label color comes from
    ''' TextColor.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property ForeColor() As Color

        Set(ByVal value As Color)
        End Set
        Get

        End Get
    End Property

    ''' <summary>
    ''' The background is always the gradient from BackgroundColorTop to BackgroundColorEnd, so this
    ''' hidden BackColor plays no part in painting.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property BackColor() As Color

        Set(ByVal value As Color)
        End Set
        Get

        End Get
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property BackgroundImage() As Image

        Set(ByVal value As Image)
        End Set
        Get

        End Get
    End Property

    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property BackgroundImageLayout() As ImageLayout

        Set(ByVal value As ImageLayout)
        End Set
        Get

        End Get
    End Property

    ''' <summary>
    ''' The border is always drawn by the Paint handler in m_BorderColor, which is why this
    ''' BorderStyle setting is hidden and ignored.
    ''' </summary>
    <Browsable(False)> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Overloads Property BorderStyle() As BorderStyle

        Set(ByVal value As BorderStyle)
        End Set
        Get

        End Get
    End Property

#End Region

End Class
