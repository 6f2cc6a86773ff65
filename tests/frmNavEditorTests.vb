''' <summary>
''' The editor form's own jobs, in the dialog as brariNiaClass.ShowDialog opens it.
''' </summary>
Public Class frmNavEditorTests

    <Fact>
    Public Sub TheStatusBarCountsTheColumnAgainstTheLimit()
        Dim editor As New brariNiaClass With {.Text = New String("x"c, 85) & vbCrLf & New String("y"c, 70), .MaxLineCharLength = 80}
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          Dim box As MyRichTextBox = EditorBox(f)
                                          box.SelectionStart = 85
                                          ' Releasing End makes the form refresh its status, as if
                                          ' the user had pressed the key.
                                          ReleaseKey(box, Keys.End)
                                          Assert.Equal("Zeile 1, Spalte 85, überschritten um 5", f.lblStatus.Text)
                                          Assert.True(f.tsslReachMax.Visible)
                                          box.SelectionStart = box.TextLength
                                          ReleaseKey(box, Keys.End)
                                          Assert.Equal("Zeile 2, Spalte 70, verfügbar 10", f.lblStatus.Text)
                                          Assert.False(f.tsslReachMax.Visible)
                                          f.Close()
                                      End Sub))
    End Sub

    <Fact>
    Public Sub TheMarkerStandsAtTheLimitAndTheHelpLineFitsTheWindowToIt()
        ' All 12 lines are 40 characters long, past the limit of 30, so the limit marker has a
        ' column to stand at.
        Dim editor As New brariNiaClass With {.Text = String.Join(vbCrLf, Enumerable.Repeat(New String("x"c, 40), 12)), .MaxLineCharLength = 30}
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          Dim box As MyRichTextBox = EditorBox(f)
                                          ' The expected marker position is where character index
                                          ' 30 is drawn, in form coordinates. The assertion below
                                          ' allows 4 pixels either way.
                                          Dim column As Integer = box.Left + box.GetPositionFromCharIndex(30).X
                                          Assert.True(f.pnlMaxLine.Visible)
                                          Assert.InRange(f.pnlMaxLine.Left, column - 4, column + 4)
                                          ' The second item of this menu is the help-line command.
                                          ' Afterwards the window width must end exactly 35 pixels
                                          ' right of the marker.
                                          f.MenuItem4.MenuItems(1).PerformClick()
                                          Assert.Equal(f.pnlMaxLine.Left + 35, f.Width)
                                          f.Close()
                                      End Sub))
    End Sub

    <Fact>
    Public Sub TheStripNumbersTheVisibleLinesBesideTheBoxAndFollowsScrolling()
        ' There are 150 lines numbered 1 to 150, so scrolling to the end brings three-digit
        ' numbers into view.
        Dim editor As New brariNiaClass With {.Text = String.Join(vbCrLf, Enumerable.Range(1, 150))}
        Dim widthAtTop As Integer
        ShowAndDrive(editor,
            OnEditor(Sub(f)
                         Dim strip As LineNumbers_For_RichTextBox = f.LineNumbers_For_RichTextBox1
                         Dim box As MyRichTextBox = EditorBox(f)
                         ' The strip fills the band directly left of the box, matching its top and
                         ' height.
                         Assert.Equal(New Rectangle(box.Left - strip.Width, box.Top, strip.Width, box.Height), strip.Bounds)
                         widthAtTop = strip.Width
                         ' Moving the caret to the end and scrolling to it shows the last lines.
                         ' The width is checked again in a separate step after this one.
                         box.SelectionStart = box.TextLength
                         box.ScrollToCaret()
                     End Sub),
            OnEditor(Sub(f)
                         ' The last lines shown have three digits, the first ones two.
                         Assert.True(f.LineNumbers_For_RichTextBox1.Width > widthAtTop)
                         ' After widening, the strip still ends at the box's left edge, so it
                         ' grows leftward.
                         Assert.Equal(EditorBox(f).Left, f.LineNumbers_For_RichTextBox1.Right)
                         f.Close()
                     End Sub))
    End Sub

    <Fact>
    Public Sub TheContextMenuEditsTheText()
        Dim editor As New brariNiaClass With {.Text = "abc"}
        ShowAndDrive(editor,
            OnEditor(Sub(f)
                         Dim box As MyRichTextBox = EditorBox(f)
                         ' Mono pastes and undoes the copied RTF with a line break after it.
                         Dim plainText As Func(Of String) = Function() box.Text.TrimEnd(ControlChars.Lf)
                         ' A full round trip: select all, copy, delete, then paste must restore
                         ' the text; cut, then undo must restore it again.
                         f.SelectAllToolStripMenuItem.PerformClick()
                         Assert.Equal("abc", box.SelectedText)
                         f.CopyToolStripMenuItem.PerformClick()
                         f.DeleteToolStripMenuItem.PerformClick()
                         Assert.Equal("", box.Text)
                         f.PasteToolStripMenuItem.PerformClick()
                         Assert.Equal("abc", plainText())
                         f.SelectAllToolStripMenuItem.PerformClick()
                         f.CutToolStripMenuItem.PerformClick()
                         Assert.Equal("", box.Text)
                         f.UndoToolStripMenuItem.PerformClick()
                         Assert.Equal("abc", plainText())
                         f.Close()
                     End Sub),
            Answer("Yes"))
    End Sub

    <Fact>
    Public Sub InfoNamesTheLibraryAndItsVersion()
        ' These steps run in sequence: open the info box from the editor, check and close it, then
        ' close the editor.
        ShowAndDrive(New brariNiaClass(),
            OnEditor(Sub(f) f.mnuAbout.PerformClick()),
            OnForm(Of frmAbout)(Sub(about)
                                    ' The expected text is built from the library assembly's own
                                    ' version, so the test does not depend on a fixed number.
                                    Dim name As Reflection.AssemblyName = GetType(brariNiaClass).Assembly.GetName()
                                    Assert.Equal("brariNia" & vbCrLf & "Version " & name.Version.ToString(), about.lblProduct.Text)
                                    about.btnClose.PerformClick()
                                End Sub),
            OnEditor(Sub(f) f.Close()))
    End Sub

End Class
