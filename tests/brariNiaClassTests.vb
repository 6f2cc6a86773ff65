''' <summary>
''' The host's jobs through brariNiaClass, the dialog opened by its ShowDialog.
''' </summary>
Public Class brariNiaClassTests

    ''' <summary>
    ''' Runs the dialog twice on one instance: OK without an edit must report a cancel and keep the
    ''' text, while OK after an edit must report OK and hand the edited text back.
    ''' </summary>
    <Fact>
    Public Sub OkHandsBackTheEditedTextAndWithoutAnEditReportsCancel()
        Dim editor As New brariNiaClass With {.Text = "alt", .FormTitle = "Titel", .OkButtonText = "Speichern"}
        ShowAndDrive(editor, OnEditor(Sub(f) f.btnOK.PerformClick()))
        Assert.False(editor.DialogResultOk)
        Assert.Equal("alt", editor.Text)

        ' The first step also checks that the title and OK caption set on the host reach the form.
        ShowAndDrive(editor,
            OnEditor(Sub(f)
                         Assert.Equal("Titel", f.Text)
                         Assert.Equal("Speichern", f.btnOK.Text)
                         EditorBox(f).AppendText(" neu")
                     End Sub),
            OnEditor(Sub(f) f.btnOK.PerformClick()))
        Assert.True(editor.DialogResultOk)
        Assert.Equal("alt neu", editor.Text)
    End Sub

    ''' <summary>
    ''' Escape and the Exit menu both ask about the unsaved edit; No must keep the form visible, Yes
    ''' closes it, and the edit is not handed back.
    ''' </summary>
    <Fact>
    Public Sub LeavingWithUnsavedEditsAsksAndNoKeepsTheDialogOpen()
        Dim editor As New brariNiaClass With {.Text = "alt"}
        Dim stillOpen As Boolean = False
        ShowAndDrive(editor,
            OnEditor(Sub(f) EditorBox(f).AppendText(" neu")),
            OnEditor(Sub(f) ReleaseKey(EditorBox(f), Keys.Escape)),
            Answer("No"),
            OnEditor(Sub(f)
                         stillOpen = f.Visible
                         f.MenuItemFileExit.PerformClick()
                     End Sub),
            Answer("Yes"))
        Assert.True(stillOpen)
        Assert.False(editor.DialogResultOk)
        Assert.Equal("alt", editor.Text)
    End Sub

    <Fact>
    Public Sub AppendTextAddsToTheEnd()
        Dim editor As New brariNiaClass With {.Text = "ab"}
        editor.AppendText("c" & vbCrLf)
        editor.AppendText("d")
        Assert.Equal("abc" & vbCrLf & "d", editor.Text)
    End Sub

    <Fact>
    Public Sub FieldsEndAtABreakAheadOrAreCutAtTheLength()
        ' A field length of 4 keeps the cases short; before any text is set, there are no fields.
        Dim host As INavTextEditor = New brariNiaClass With {.TextFieldLength = 4}
        Dim field As String = Nothing
        Dim seperator As Integer
        Assert.True(host.EOS)
        Assert.Equal(0, host.Count)

        ' "ab" LF, "abcd" CR LF (break right after the length), "abcdef" (cut), CR alone, rest
        host.Text = "ab" & vbLf & "abcd" & vbCrLf & "abcdef" & vbCr & "xy"
        Assert.Equal(5, host.Count)
        ' There are five fields, but the loop reads a sixth time past the end and gets an empty
        ' field with 0: 3 and 8 are the 1-based LF and CR positions, -1 marks the cut "abcdef", 16
        ' the lone CR, and 0 the end.
        Dim expected As New List(Of Tuple(Of String, Integer)) From {
            Tuple.Create("ab", 3), Tuple.Create("abcd", 8), Tuple.Create("abcd", -1),
            Tuple.Create("ef", 16), Tuple.Create("xy", 0), Tuple.Create("", 0)}
        For Each pair In expected
            host.GetNextTextField(field, seperator)
            Assert.Equal(pair, Tuple.Create(field, seperator))
        Next
        Assert.True(host.EOS)

        ' Setting new text rewinds the cursor, so reading starts over after EOS.
        host.Text = "neu"
        Assert.False(host.EOS)
        host.GetNextTextField(field, seperator)
        Assert.Equal(Tuple.Create("neu", 0), Tuple.Create(field, seperator))
    End Sub

    <Fact>
    Public Sub TheEditorUsesTheFontOfNameAndSize()
        Dim editor As New brariNiaClass()
        editor.FontName = "DejaVu Sans Mono"
        editor.FontSize = 14
        Assert.Equal("DejaVu Sans Mono", editor.Font.Name)
        Assert.Equal(14, editor.Font.Size)
        Dim used As Font = Nothing
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          used = EditorBox(f).Font
                                          f.Close()
                                      End Sub))
        ' The box in the dialog must use a font equal to the one built from name and size.
        Assert.Equal(editor.Font, used)
    End Sub

    <Fact>
    Public Sub HiddenLineNumbersAndStatusBarCanBeShownAgain()
        ' Hidden line numbers leave the box at the form's origin; showing them from the menu makes
        ' the bar visible and shifts the box right by 20.
        Dim editor As New brariNiaClass With {.ShowLineNumbers = False, .ShowStatus = False}
        ShowAndDrive(editor,
            OnEditor(Sub(f)
                         Assert.False(f.LineNumbers_For_RichTextBox1.Visible)
                         Assert.Equal(New Point(0, 0), EditorBox(f).Location)
                         Assert.False(f.StatusStrip1.Visible)
                         f.MenuItemShowLineNumbers.PerformClick()
                         Assert.True(f.LineNumbers_For_RichTextBox1.Visible)
                         Assert.Equal(New Point(20, 0), EditorBox(f).Location)
                         f.Close()
                     End Sub))
    End Sub

    <Fact>
    Public Sub TheWindowOpensWhereItWasClosedOnlyWithSaveUserSettings()
        ' A fresh FormId per run keeps bounds saved by earlier runs out of the test.
        Dim formId As String = "brariNia.Tests." & Guid.NewGuid().ToString("N")
        Dim editor As New brariNiaClass With {.FormId = formId}
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          f.SetBounds(120, 70, 500, 400)
                                          f.Close()
                                      End Sub))
        ' Without SaveUserSettings, closing the form must not store any bounds.
        Assert.Equal("", GetSetting("brariNia", formId, "Bounds", ""))

        editor.SaveUserSettings = True
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          f.SetBounds(120, 70, 500, 400)
                                          f.Close()
                                      End Sub))
        Dim reopened As Rectangle
        ShowAndDrive(editor, OnEditor(Sub(f)
                                          reopened = f.Bounds
                                          f.Close()
                                      End Sub))
        ' The stored setting is deleted before the assertion, so it is removed even when the
        ' assertion fails.
        DeleteSetting("brariNia", formId)
        Assert.Equal(New Rectangle(120, 70, 500, 400), reopened)
    End Sub

End Class
