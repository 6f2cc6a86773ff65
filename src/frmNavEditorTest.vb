''' <summary>
''' Editor dialog that works on the shared brariNiaClass: it reads the text, button captions and font
''' from it, and keeps the unsaved-changes flag there rather than on the form.
''' </summary>
Friend Class frmNavEditorTest
    Private myNavPad As brariNia.brariNiaClass
    ''' <summary>
    ''' Backs MaxCharLength. The constructor sets it to -1, and any value of zero or less means no
    ''' line limit: DrawMaxLine then hides the marker panel and SetStatusBar adds no
    ''' remaining-character text.
    ''' </summary>
    Private mmaxCharLength As Integer
    ''' <summary>
    ''' Letter width in pixels, cached by GetLetterWidthFromRichtextBox. Zero means it has not been
    ''' measured yet, so the line-number double-click shows 0 until the marker has been drawn once.
    ''' </summary>
    Private richTextBoxLetterWidth As Integer

#Region "Form-Eigenschaften"


    ''' <summary>
    ''' Returns the designer's txtRichTextBox typed as MyRichTextBox, so that ActualLine,
    ''' ActualLinePos and MaxCharLengthPerLine can be reached.
    ''' </summary>
    Private ReadOnly Property TheRichTextBox() As brariNia.MyRichTextBox
        Get
            Return Me.txtRichTextBox
        End Get

    End Property

#Region "Konstruktor"

    Sub New(ByVal pNavPad As brariNia.brariNiaClass)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.myNavPad = pNavPad
        ' A Nothing text leaves the box at its designer default.
        If pNavPad.Text IsNot Nothing Then
            Me.TheRichTextBox.Text = Me.myNavPad.Text
        End If

        Me.SetStatusBar()
        Me.btnOK.Text = Me.myNavPad.OkButtonText
        Me.btnCancel.Text = Me.myNavPad.CancelButtonText
        Me.TheRichTextBox.Font = Me.myNavPad.Font
        ' Goes through the property setter, which also pushes -1 to the box and refreshes the
        ' status bar a second time.
        Me.MaxCharLength = -1
        Me.Menu = Me.mnuMain
    End Sub

#End Region

    Private Sub SetStatusBar()
        Dim akt_zeilenposition As Integer = Me.TheRichTextBox.ActualLinePos

        ' The line is shown 1-based (ActualLine + 1), while the column is ActualLinePos as it
        ' stands.
        Me.lblStatus.Text = String.Format("Zeile {0}, Spalte {1}", Me.TheRichTextBox.ActualLine + 1, akt_zeilenposition)
        Me.tsslReachMax.Visible = False
        If TheRichTextBox.MaxCharLengthPerLine > 0 Then
            ' For example, with a limit of 40 at column 45, rest is -5, so the bar adds ",
            ' überschritten um 5" and shows tsslReachMax. At column 30 it adds ", verfügbar 10".
            Dim rest As Integer = TheRichTextBox.MaxCharLengthPerLine - akt_zeilenposition
            If rest < 0 Then
                Me.lblStatus.Text = Me.lblStatus.Text & String.Format(", überschritten um {0}", Math.Abs(rest))
            Else
                Me.lblStatus.Text = Me.lblStatus.Text & String.Format(", verfügbar {0}", rest)
            End If
            If rest < 0 Then
                Me.tsslReachMax.Visible = True
            End If

        End If
        ' Pumps pending window messages so the label repaints right away, even in the middle of
        ' key handling.
        Application.DoEvents()

    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click
        ' When nothing was edited, the shared text is left untouched and the result becomes
        ' Cancel. FormClosing then returns early anyway, because the flag is False.
        If Me.myNavPad.TextChanged = True Then
            Me.myNavPad.Text = Me.TheRichTextBox.Text
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Max. Zeilenlänge kann gesetzt werden. Wenn Max-länge erreicht ist, penst quasi der Cursor. Zusätzlich eine rote Markierung über die Einzelne Zeile
    ''' </summary>
    Public Property MaxCharLength() As Integer
        Get
            Return mmaxCharLength
        End Get
        Set(ByVal value As Integer)
            mmaxCharLength = value
            ' Only the box and the status text are updated here. The red marker is moved by
            ' DrawMaxLine, which runs on Activated, on Paint and when line numbers are toggled.
            Me.TheRichTextBox.MaxCharLengthPerLine = value
            Me.SetStatusBar()

        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub frmNavEditor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles Me.Activated
        If Me.MaxCharLength > 0 Then
            Me.DrawMaxLine()
        End If
        ' Gives the editor keyboard focus each time the form is activated.
        Me.TheRichTextBox.Focus()
    End Sub


    Private Sub frmNavEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        ' Runs on every close attempt, including ones the confirmation below then cancels.
        myNavPad.WriteFormProperties(Me)
        ' Closing by OK asks nothing, since btnOK_Click writes the text back (under Mono right after this).
        If Not Me.myNavPad.TextChanged OrElse Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' Button2 (No) is the default. No sets e.Cancel and keeps the dialog open, while Yes
        ' closes it without copying the edited text back.
        If MessageBox.Show(myNavPad.ChangedWarningText, myNavPad.ChangedWarningTitleText, _
         MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
         MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
        End If

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
              Handles mnuAbout.Click
        Dim f As New frmAbout
        f.ShowDialog()
    End Sub


    Private Sub txtRichTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtRichTextBox.TextChanged
        ' Any edit sets the shared flag. Only EditorTextChanged or outside code resets it.
        Me.myNavPad.TextChanged = True
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles UndoToolStripMenuItem.Click
        Me.TheRichTextBox.Undo()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CutToolStripMenuItem.Click
        Me.TheRichTextBox.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CopyToolStripMenuItem.Click
        Me.TheRichTextBox.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PasteToolStripMenuItem.Click
        Me.TheRichTextBox.Paste()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DeleteToolStripMenuItem.Click
        ' Replacing the selection with an empty string removes it. With no selection, nothing
        ' changes.
        Me.TheRichTextBox.SelectedText = String.Empty
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles SelectAllToolStripMenuItem.Click
        Me.TheRichTextBox.SelectAll()
    End Sub

    Private Sub txtRichTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = Convert.ToChar(Keys.Escape) Then

                Me.Close()

            End If

        Catch ex As ApplicationException
            MessageBox.Show(String.Format("Es ist ein Fehler aufgetreten. Bitte wiederholen Sie Ihren Vorgang.{0}{0}Fehler: {1}", vbCrLf, ex.Message))
        End Try
    End Sub

    Private Sub txtRichTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtRichTextBox.KeyUp

        ' Escape closes through FormClosing, so unsaved edits still trigger the confirmation.
        If e.KeyCode = Keys.Escape Then

            Me.Close()


        End If
        ' calc Location
        Call SetStatusBar()
    End Sub

    Private Sub MenuItemShowLineNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                      Handles MenuItemShowLineNumbers.Click

        ' Flips the current checked state.
        If MenuItemShowLineNumbers.Checked Then

            SetShowZeilenNummern(False)

        Else

            SetShowZeilenNummern(True)
        End If

    End Sub

    Public Sub SetShowZeilenNummern(ByVal Show As Boolean)
        If Show Then
            Me.MenuItemShowLineNumbers.Checked = True
            Me.LineNumbers_For_RichTextBox1.Visible = True
            Me.LineNumbers_For_RichTextBox1.Show()
            ' Moves the box 20 pixels right to make room for the gutter. DrawMaxLine adds the
            ' gutter width when it is visible, so the marker moves along with the box.
            Me.TheRichTextBox.Location = New Point(20, 0)

            Me.DrawMaxLine()
        Else
            Me.MenuItemShowLineNumbers.Checked = False
            Me.LineNumbers_For_RichTextBox1.Visible = False
            Me.LineNumbers_For_RichTextBox1.Hide()
            Me.TheRichTextBox.Location = New Point(0, 0)
            Me.DrawMaxLine()
        End If

    End Sub

    ''' <summary>
    ''' Reads and writes the flag on the shared object. Setting it to False stops OK from copying
    ''' the text back and stops the close confirmation.
    ''' </summary>
    Friend Property EditorTextChanged() As Boolean
        Get
            Return Me.myNavPad.TextChanged
        End Get
        Set(ByVal value As Boolean)
            Me.myNavPad.TextChanged = value
        End Set
    End Property

    Private Sub MenuItemFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                    Handles MenuItemFileExit.Click
        ' A result other than OK means FormClosing still asks for confirmation if there are edits.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function GetLetterWidthFromRichtextBox() As Integer
        ' Only positive widths are cached. A result of zero or less is measured again on the next
        ' call, and a later font change does not trigger a new measurement.
        If Me.richTextBoxLetterWidth > 0 Then
            ' calculated before
            Return Me.richTextBoxLetterWidth
        End If

        Dim g As Graphics = Me.TheRichTextBox.CreateGraphics()
        Dim backbuffer As New Bitmap(32, 1, g)
        Dim sf As Drawing.SizeF = g.MeasureString("A", Me.TheRichTextBox.Font)
        Dim g2 As Graphics = Graphics.FromImage(backbuffer)
        ' Math.Round uses banker's rounding by default, so a measured 8.5 becomes 8.
        Dim charwidth As Integer = Convert.ToInt32(Math.Round(sf.Width, 0))

        If Not g2 Is Nothing Then
            g2.Clear(Color.White)
            ' Draws "A|" so that it ends near the bitmap's right edge. The y offset of minus half
            ' the font height puts mid-glyph pixels into the single bitmap row.
            g2.DrawString("A|", Me.TheRichTextBox.Font, Brushes.Black, _
                     32 - charwidth, Me.TheRichTextBox.Font.Height \ 2 * -1)
            ' go from right to left to see where we got a non-white pixel
            For i As Integer = 31 To 0 Step -1
                charwidth -= 1
                If backbuffer.GetPixel(i, 0).R <> Color.White.R Then
                    Exit For
                End If
            Next
            g2.Dispose()
        End If
        backbuffer.Dispose()
        g.Dispose()
        If charwidth = 7 Then
            charwidth = 8
        End If
        Me.richTextBoxLetterWidth = charwidth
        Return charwidth
    End Function


#Region "Roter Strich"


    Private Sub DrawMaxLine()
        ' Zweck: roten Strich an maxchar.Position markieren
        Dim markLeft As Integer = 0

        If MaxCharLength <= 0 Then
            Me.pnlMaxLine.Visible = False
            Exit Sub
        End If

        ' For example, a limit of 40 at 8 pixels per letter, with the gutter hidden, gives 320 + 3
        ' = 323.
        markLeft = markLeft + Me.MaxCharLength * Me.GetLetterWidthFromRichtextBox()

        If Me.LineNumbers_For_RichTextBox1.Visible Then
            markLeft = markLeft + Me.LineNumbers_For_RichTextBox1.Width
        End If
        markLeft += 3

        Me.pnlMaxLine.Location = New Point(markLeft, 0)
        ' The marker spans the box's full height. Paint calls this again, so the height follows
        ' resizes.
        Me.pnlMaxLine.Height = Me.TheRichTextBox.Height
        Me.pnlMaxLine.Visible = True

    End Sub

    Private Sub frmNavEditor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
           Handles MyBase.Paint

        ' Each repaint repositions the marker, for instance after a resize or a font change.
        Me.DrawMaxLine()

    End Sub

#End Region

    Private Sub LineNumbers_For_RichTextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                               Handles LineNumbers_For_RichTextBox1.DoubleClick
        MessageBox.Show(String.Format("Die Buchstabenbreite beträgt {0} Pixel.", Me.richTextBoxLetterWidth))

    End Sub


    Private Sub txtRichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtRichTextBox.KeyDown

        ' Matches only Ctrl alone, so Ctrl+Shift+V is not caught. Pasting with the Text format
        ' drops rich formatting, and Handled stops the box's own paste. The menu Paste uses the
        ' box's default Paste call instead.
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.V Then
            ' check for plaintext
            Me.txtRichTextBox.Paste(DataFormats.GetFormat(DataFormats.Text))
            e.Handled = True
        End If


    End Sub


    Private Sub menuItemShowHelpLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles menuItemShowHelpLine.Click
        If Me.MaxCharLength > 0 Then
            ' Widens the form to the marker's left edge plus 35 pixels so the marker and a margin
            ' are visible. This only happens when a limit is set.
            Me.Width = Me.pnlMaxLine.Left + 35
        End If

    End Sub

End Class
