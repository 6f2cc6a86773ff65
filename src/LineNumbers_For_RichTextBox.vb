''' <summary>
''' Leiste, die die sichtbaren Zeilen ihrer ParentRichTextBox neben dieser nummeriert. Sie zeichnet
''' sich neu, wenn die Box rollt, ihr Text sich ändert oder sie verschoben oder vergrößert wird.
''' </summary>
Public Class LineNumbers_For_RichTextBox
    Inherits Control

    ''' <summary>
    ''' DockSide uses this for the side of the box the bar sits on, and MarginLines_Side uses it for
    ''' the edge of the bar that gets the margin line.
    ''' </summary>
    Public Enum LineNumberDockSide
        Left
        Right
    End Enum

    ''' <summary>
    ''' WithEvents lets the Handles clauses below follow whichever box is assigned: assigning a new
    ''' box moves the handlers over to it, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents mParentRichTextBox As RichTextBox
    Private mDockSide As LineNumberDockSide = LineNumberDockSide.Left
    Private mAutoSizing As Boolean = True
    Private mShowLineNrs As Boolean = True
    Private mLineNrsAlignment As ContentAlignment = ContentAlignment.TopRight
    Private mLineNrsAntiAlias As Boolean = True
    Private mLineNrsAsHexadecimal As Boolean
    Private mLineNrsLeadingZeroes As Boolean
    ''' <summary>
    ''' Width shifts each number right and widens an auto-sized bar by the same amount; Height
    ''' shifts each number down within its line.
    ''' </summary>
    Private mLineNrsOffset As Size
    Private mLineNrsClippedByItemRectangle As Boolean = True
    Private mShowBackgroundGradient As Boolean
    Private mBackgroundGradientAlphaColor As Color = SystemColors.Control
    Private mBackgroundGradientBetaColor As Color = SystemColors.Control
    Private mBackgroundGradientDirection As LinearGradientMode = LinearGradientMode.Horizontal
    Private mShowGridLines As Boolean
    Private mGridLinesColor As Color = Color.DimGray
    Private mGridLinesStyle As DashStyle = DashStyle.Dot
    Private mGridLinesThickness As Single = 1
    Private mShowBorderLines As Boolean
    Private mBorderLinesColor As Color = Color.DimGray
    Private mBorderLinesStyle As DashStyle = DashStyle.Solid
    Private mBorderLinesThickness As Single = 1
    Private mShowMarginLines As Boolean = True
    Private mMarginLinesColor As Color = SystemColors.ControlDark
    Private mMarginLinesSide As LineNumberDockSide = LineNumberDockSide.Right
    Private mMarginLinesStyle As DashStyle = DashStyle.Solid
    Private mMarginLinesThickness As Single = 1

    Public Sub New()
        ' Double buffering draws through an off-screen buffer, so the bar does not flicker while
        ' the box scrolls; ResizeRedraw repaints the bar whenever its size changes, including the
        ' width changes AutoSizing makes.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

#Region "Eigenschaften"

    Public Property ParentRichTextBox() As RichTextBox
        Get
            Return mParentRichTextBox
        End Get
        Set(ByVal value As RichTextBox)
            mParentRichTextBox = value
            ' Re-docks the bar at its current width at once; without a box, the bar keeps its
            ' bounds.
            Me.PlaceBesideBox(Me.Width)
        End Set
    End Property

    Public Property DockSide() As LineNumberDockSide
        Get
            Return mDockSide
        End Get
        Set(ByVal value As LineNumberDockSide)
            mDockSide = value
            ' The margin line's side does not follow the dock side; it is set on its own through
            ' MarginLines_Side.
            Me.PlaceBesideBox(Me.Width)
        End Set
    End Property

    Public Property AutoSizing() As Boolean
        Get
            Return mAutoSizing
        End Get
        Set(ByVal value As Boolean)
            mAutoSizing = value
            ' The width is only recomputed on the next paint; turning AutoSizing off keeps the
            ' last computed width.
            Me.Invalidate()
        End Set
    End Property

    Public Property Show_LineNrs() As Boolean
        Get
            Return mShowLineNrs
        End Get
        Set(ByVal value As Boolean)
            mShowLineNrs = value
            ' Like the other appearance setters, this only stores the value and invalidates, so
            ' the change shows on the next paint.
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_Alignment() As ContentAlignment
        Get
            Return mLineNrsAlignment
        End Get
        Set(ByVal value As ContentAlignment)
            mLineNrsAlignment = value
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_AntiAlias() As Boolean
        Get
            Return mLineNrsAntiAlias
        End Get
        Set(ByVal value As Boolean)
            mLineNrsAntiAlias = value
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_AsHexadecimal() As Boolean
        Get
            Return mLineNrsAsHexadecimal
        End Get
        Set(ByVal value As Boolean)
            mLineNrsAsHexadecimal = value
            ' Changes both the number format and the digit count used for leading zeroes, so an
            ' auto-sized bar may change width.
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_LeadingZeroes() As Boolean
        Get
            Return mLineNrsLeadingZeroes
        End Get
        Set(ByVal value As Boolean)
            mLineNrsLeadingZeroes = value
            ' Pads each number to the digit count of the highest line number, in the current base.
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_Offset() As Size
        Get
            Return mLineNrsOffset
        End Get
        Set(ByVal value As Size)
            mLineNrsOffset = value
            Me.Invalidate()
        End Set
    End Property

    Public Property LineNrs_ClippedByItemRectangle() As Boolean
        Get
            Return mLineNrsClippedByItemRectangle
        End Get
        Set(ByVal value As Boolean)
            mLineNrsClippedByItemRectangle = value
            ' When false, numbers are drawn with NoClip and may spill past the rectangle of their
            ' own line.
            Me.Invalidate()
        End Set
    End Property

    Public Property Show_BackgroundGradient() As Boolean
        Get
            Return mShowBackgroundGradient
        End Get
        Set(ByVal value As Boolean)
            mShowBackgroundGradient = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BackgroundGradient_AlphaColor() As Color
        Get
            Return mBackgroundGradientAlphaColor
        End Get
        Set(ByVal value As Color)
            mBackgroundGradientAlphaColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BackgroundGradient_BetaColor() As Color
        Get
            Return mBackgroundGradientBetaColor
        End Get
        Set(ByVal value As Color)
            mBackgroundGradientBetaColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BackgroundGradient_Direction() As LinearGradientMode
        Get
            Return mBackgroundGradientDirection
        End Get
        Set(ByVal value As LinearGradientMode)
            mBackgroundGradientDirection = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Show_GridLines() As Boolean
        Get
            Return mShowGridLines
        End Get
        Set(ByVal value As Boolean)
            mShowGridLines = value
            Me.Invalidate()
        End Set
    End Property

    Public Property GridLines_Color() As Color
        Get
            Return mGridLinesColor
        End Get
        Set(ByVal value As Color)
            mGridLinesColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property GridLines_Style() As DashStyle
        Get
            Return mGridLinesStyle
        End Get
        Set(ByVal value As DashStyle)
            mGridLinesStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Property GridLines_Thickness() As Single
        Get
            Return mGridLinesThickness
        End Get
        Set(ByVal value As Single)
            mGridLinesThickness = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Show_BorderLines() As Boolean
        Get
            Return mShowBorderLines
        End Get
        Set(ByVal value As Boolean)
            mShowBorderLines = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderLines_Color() As Color
        Get
            Return mBorderLinesColor
        End Get
        Set(ByVal value As Color)
            mBorderLinesColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderLines_Style() As DashStyle
        Get
            Return mBorderLinesStyle
        End Get
        Set(ByVal value As DashStyle)
            mBorderLinesStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderLines_Thickness() As Single
        Get
            Return mBorderLinesThickness
        End Get
        Set(ByVal value As Single)
            mBorderLinesThickness = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Show_MarginLines() As Boolean
        Get
            Return mShowMarginLines
        End Get
        Set(ByVal value As Boolean)
            mShowMarginLines = value
            Me.Invalidate()
        End Set
    End Property

    Public Property MarginLines_Color() As Color
        Get
            Return mMarginLinesColor
        End Get
        Set(ByVal value As Color)
            mMarginLinesColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property MarginLines_Side() As LineNumberDockSide
        Get
            Return mMarginLinesSide
        End Get
        Set(ByVal value As LineNumberDockSide)
            mMarginLinesSide = value
            Me.Invalidate()
        End Set
    End Property

    Public Property MarginLines_Style() As DashStyle
        Get
            Return mMarginLinesStyle
        End Get
        Set(ByVal value As DashStyle)
            mMarginLinesStyle = value
            Me.Invalidate()
        End Set
    End Property

    Public Property MarginLines_Thickness() As Single
        Get
            Return mMarginLinesThickness
        End Get
        Set(ByVal value As Single)
            mMarginLinesThickness = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "Platzieren und Zeichnen"

    ''' <summary>
    ''' Stellt die Leiste in der Breite pWidth an die DockSide der Box, auf deren Höhe.
    ''' </summary>
    Private Sub PlaceBesideBox(ByVal pWidth As Integer)
        If mParentRichTextBox Is Nothing Then
            Exit Sub
        End If
        ' Docked right, the bar starts at the box's right edge; docked left, it ends at the box's
        ' left edge, e.g. a box at Left 20 with a bar 20 wide puts the bar at x 0.
        Dim x As Integer = mParentRichTextBox.Right
        If mDockSide = LineNumberDockSide.Left Then
            x = mParentRichTextBox.Left - pWidth
        End If
        ' The box's coordinates are used as they stand, so the bar lines up with the box only when
        ' both controls share a container.
        Me.SetBounds(x, mParentRichTextBox.Top, pWidth, mParentRichTextBox.Height)
        Me.Invalidate()
    End Sub

    Private Sub ParentRichTextBox_Moved(ByVal sender As Object, ByVal e As EventArgs) _
        Handles mParentRichTextBox.LocationChanged, mParentRichTextBox.SizeChanged
        Me.PlaceBesideBox(Me.Width)
    End Sub

    ''' <summary>
    ''' Scrolling moves the first visible line, edits change the line count, and a font change moves
    ''' the lines; a repaint covers each case and also reruns AutoSizing.
    ''' </summary>
    Private Sub ParentRichTextBox_Changed(ByVal sender As Object, ByVal e As EventArgs) _
        Handles mParentRichTextBox.VScroll, mParentRichTextBox.TextChanged, mParentRichTextBox.FontChanged
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The caller owns and disposes the pen; each caller here does so with Using.
    ''' </summary>
    Private Function NewPen(ByVal pColor As Color, ByVal pThickness As Single, ByVal pStyle As DashStyle) As Pen
        Dim p As New Pen(pColor, pThickness)
        p.DashStyle = pStyle
        Return p
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' A LinearGradientBrush cannot be built on an empty rectangle, so a bar of zero width or
        ' height is cleared with BackColor instead.
        If mShowBackgroundGradient AndAlso Me.Width > 0 AndAlso Me.Height > 0 Then
            Using b As New LinearGradientBrush(Me.ClientRectangle, mBackgroundGradientAlphaColor, mBackgroundGradientBetaColor, mBackgroundGradientDirection)
                g.FillRectangle(b, Me.ClientRectangle)
            End Using
        Else
            g.Clear(Me.BackColor)
        End If
        ' SmoothingMode is set only in this branch, and it also smooths the margin, border and
        ' grid lines.
        If mLineNrsAntiAlias Then
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.SmoothingMode = SmoothingMode.AntiAlias
        Else
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
        End If

        If mParentRichTextBox IsNot Nothing Then
            Me.PaintLineNumbers(g)
        End If

        If mShowMarginLines Then
            ' A pen is centred on its line, so the margin line sits half its thickness inside the
            ' edge to stay fully visible: thickness 1 on a bar 30 wide gives x 29.5.
            Dim x As Single = Me.Width - mMarginLinesThickness / 2
            If mMarginLinesSide = LineNumberDockSide.Left Then
                x = mMarginLinesThickness / 2
            End If
            Using p As Pen = Me.NewPen(mMarginLinesColor, mMarginLinesThickness, mMarginLinesStyle)
                g.DrawLine(p, x, 0, x, Me.Height)
            End Using
        End If
        If mShowBorderLines Then
            ' Insetting by half the thickness and shrinking by the whole thickness keeps the
            ' stroke inside the bar: thickness 2 on a 30 by 100 bar draws at 1,1 sized 28 by 98,
            ' covering 0 to 30 and 0 to 100.
            Dim half As Single = mBorderLinesThickness / 2
            Using p As Pen = Me.NewPen(mBorderLinesColor, mBorderLinesThickness, mBorderLinesStyle)
                g.DrawRectangle(p, half, half, Me.Width - mBorderLinesThickness, Me.Height - mBorderLinesThickness)
            End Using
        End If
        ' The base call comes last, so Paint handlers draw over the bar's own drawing.
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Nummeriert die Zeilen von der ersten sichtbaren Zeile der Box an, jede auf der Höhe ihrer
    ''' Zeile; mit AutoSizing passt sich die Breite der breitesten Nummer an.
    ''' </summary>
    Private Sub PaintLineNumbers(ByVal g As Graphics)
        Dim box As RichTextBox = mParentRichTextBox
        Dim lineCount As Integer = Math.Max(box.Lines.Length, 1)
        ' This counts the digits of the highest line number in the chosen base: 1234 lines give 4
        ' decimal digits, or 3 in hexadecimal.
        Dim digits As Integer = If(mLineNrsAsHexadecimal, lineCount.ToString("X"), lineCount.ToString()).Length
        Dim numberFormat As String = If(mLineNrsAsHexadecimal, "X", "D") & If(mLineNrsLeadingZeroes, digits.ToString(), "")
        Dim line As Integer = box.GetLineFromCharIndex(box.GetCharIndexFromPosition(New Point(1, 1)))
        Dim widest As Single = 0

        ' ContentAlignment: the left column is &H1, &H10, &H100, the centre &H2, &H20, &H200; the top row is below &H10, the middle below &H100.
        Dim column As Integer = CInt(mLineNrsAlignment)

        Using sf As New StringFormat(), textBrush As New SolidBrush(Me.ForeColor), gridPen As Pen = Me.NewPen(mGridLinesColor, mGridLinesThickness, mGridLinesStyle)
            ' For the default TopRight, &H4, neither mask matches, so numbers go Far, to the
            ' right; &H4 is below &H10, so they sit Near, at the top of their line.
            sf.Alignment = If((column And &H111) <> 0, StringAlignment.Near, If((column And &H222) <> 0, StringAlignment.Center, StringAlignment.Far))
            sf.LineAlignment = If(column < &H10, StringAlignment.Near, If(column < &H100, StringAlignment.Center, StringAlignment.Far))
            If Not mLineNrsClippedByItemRectangle Then
                sf.FormatFlags = StringFormatFlags.NoClip
            End If
            ' This is the Y of the first visible line in the box's client area, used as the bar's
            ' Y because PlaceBesideBox gives the bar the box's top.
            Dim top As Integer = box.GetPositionFromCharIndex(box.GetFirstCharIndexFromLine(line)).Y
            Do While line < lineCount AndAlso top < Me.Height
                ' Each line ends where the next one begins, following the box's real line spacing;
                ' the last line has no next line, so the box font's height stands in for its
                ' height.
                Dim bottom As Integer = top + box.Font.Height
                If line + 1 < lineCount Then
                    bottom = box.GetPositionFromCharIndex(box.GetFirstCharIndexFromLine(line + 1)).Y
                End If
                Dim number As String = (line + 1).ToString(numberFormat)
                ' The width is measured even when numbers are hidden, so AutoSizing still works,
                ' and only over the lines drawn now, so without leading zeroes the width follows
                ' the numbers on screen.
                widest = Math.Max(widest, g.MeasureString(number, Me.Font).Width)
                If mShowLineNrs Then
                    Dim item As New RectangleF(mLineNrsOffset.Width, top + mLineNrsOffset.Height, Me.Width, bottom - top)
                    g.DrawString(number, Me.Font, textBrush, item, sf)
                End If
                If mShowGridLines Then
                    ' The grid line uses the line's last pixel row, bottom - 1, so it stays off
                    ' the next line.
                    g.DrawLine(gridPen, 0, bottom - 1, Me.Width, bottom - 1)
                End If
                top = bottom
                line += 1
            Loop
        End Using

        If mAutoSizing Then
            ' The width adds the rounded-up widest number, the horizontal offset, the rounded-up
            ' margin thickness and 2 spare pixels: widest 13.4, offset 0 and thickness 1 give 14 +
            ' 0 + 1 + 2 = 17.
            Dim fit As Integer = CInt(Math.Ceiling(widest)) + mLineNrsOffset.Width + CInt(Math.Ceiling(mMarginLinesThickness)) + 2
            ' Resizing only on a difference ends the cycle: PlaceBesideBox invalidates, the next
            ' paint computes the same width and leaves the bar alone; docked left, x moves too, so
            ' the bar still ends at the box.
            If fit <> Me.Width Then
                Me.PlaceBesideBox(fit)
            End If
        End If
    End Sub

#End Region

End Class
