''' <summary>
''' The class a COM host creates: it holds the text and the settings, shows them in
''' frmNavEditorTest and hands the text back in fields of at most TextFieldLength characters.
''' </summary>
<ComVisible(True), ClassInterface(ClassInterfaceType.None), ProgId("brariNia.brariNiaClass")> _
Public Class brariNiaClass
    Implements INavTextEditor

    ''' <summary>
    ''' This is the longest field GetNextTextField returns when no line break comes first.
    ''' </summary>
    Private mTextFieldLength As Integer = 250
    ''' <summary>
    ''' The text stays Nothing until set; Len treats Nothing as 0, so a new instance is at EOS with
    ''' a Count of 0.
    ''' </summary>
    Private mText As String
    ''' <summary>
    ''' This is GetNextTextField's read cursor, a character index into mText; the Text setter and
    ''' ShowDialog put it back to 0.
    ''' </summary>
    Private mPosition As Integer
    Private mFormId As String = "NavTextEditor"
    Private mFormTitle As String = "Texteditor"
    Private mOkButtonText As String = "OK"
    Private mCancelButtonText As String = "Abbrechen"
    Private mDialogResultOk As Boolean
    Private mTextChanged As Boolean
    Private mChangedWarningText As String = "Der Text wurde geändert. Möchten Sie den Editor schließen?"
    Private mChangedWarningTitleText As String = "Text geändert"
    Private mFontName As String = "Courier New"
    Private mFontSize As Integer = 10
    ''' <summary>
    ''' Field initializers run in order, so mFontName and mFontSize already hold their defaults
    ''' here; FontName and FontSize each rebuild the font from both current values, so the order the
    ''' host sets them in does not matter.
    ''' </summary>
    Private mFont As New Font(mFontName, mFontSize)
    Private mMaxLineCharLength As Integer
    Private mSaveUserSettings As Boolean
    Private mShowStatus As Boolean = True
    Private mShowLineNumbers As Boolean = True

#Region "Properties"

    Public Property TextFieldLength() As Integer Implements INavTextEditor.TextFieldLength
        Get
            Return mTextFieldLength
        End Get
        Set(ByVal value As Integer)
            mTextFieldLength = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the text starts GetNextTextField at its beginning again.
    ''' </summary>
    Public Property Text() As String Implements INavTextEditor.Text
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
            ' Any new text, including each AppendText, starts reading fields from the beginning.
            mPosition = 0
        End Set
    End Property

    Public ReadOnly Property EOS() As Boolean Implements INavTextEditor.EOS
        Get
            Return mPosition >= Len(mText)
        End Get
    End Property

    Public Property FormId() As String Implements INavTextEditor.FormId
        Get
            Return mFormId
        End Get
        Set(ByVal value As String)
            mFormId = value
        End Set
    End Property

    Public Property FormTitle() As String Implements INavTextEditor.FormTitle
        Get
            Return mFormTitle
        End Get
        Set(ByVal value As String)
            mFormTitle = value
        End Set
    End Property

    ''' <summary>
    ''' The number of fields that GetNextTextField returns for the whole text.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements INavTextEditor.Count
        Get
            ' Count walks the text with its own local cursor through the same ReadField that
            ' GetNextTextField uses, so it matches the fields returned and leaves mPosition
            ' untouched; a trailing break adds no empty field, e.g. "ab" & vbLf counts 1.
            Dim position As Integer = 0
            Dim field As String = Nothing
            Dim fields As Integer = 0
            Do While position < Len(mText)
                Me.ReadField(position, field)
                fields += 1
            Loop
            Return fields
        End Get
    End Property

    Public Property OkButtonText() As String Implements INavTextEditor.OkButtonText
        Get
            Return mOkButtonText
        End Get
        Set(ByVal value As String)
            mOkButtonText = value
        End Set
    End Property

    Public Property CancelButtonText() As String Implements INavTextEditor.CancelButtonText
        Get
            Return mCancelButtonText
        End Get
        Set(ByVal value As String)
            mCancelButtonText = value
        End Set
    End Property

    Public ReadOnly Property DialogResultOk() As Boolean Implements INavTextEditor.DialogResultOk
        Get
            Return mDialogResultOk
        End Get
    End Property

    Public Property TextChanged() As Boolean Implements INavTextEditor.TextChanged
        Get
            Return mTextChanged
        End Get
        Set(ByVal value As Boolean)
            mTextChanged = value
        End Set
    End Property

    Public Property ChangedWarningText() As String Implements INavTextEditor.ChangedWarningText
        Get
            Return mChangedWarningText
        End Get
        Set(ByVal value As String)
            mChangedWarningText = value
        End Set
    End Property

    Public Property ChangedWarningTitleText() As String Implements INavTextEditor.ChangedWarningTitleText
        Get
            Return mChangedWarningTitleText
        End Get
        Set(ByVal value As String)
            mChangedWarningTitleText = value
        End Set
    End Property

    Public WriteOnly Property FontSize() As Integer Implements INavTextEditor.FontSize
        Set(ByVal value As Integer)
            mFontSize = value
            mFont = New Font(mFontName, mFontSize)
        End Set
    End Property

    Public WriteOnly Property FontName() As String Implements INavTextEditor.FontName
        Set(ByVal value As String)
            mFontName = value
            mFont = New Font(mFontName, mFontSize)
        End Set
    End Property

    Public ReadOnly Property Font() As Font Implements INavTextEditor.Font
        Get
            Return mFont
        End Get
    End Property

    Public Property MaxLineCharLength() As Integer Implements INavTextEditor.MaxLineCharLength
        Get
            Return mMaxLineCharLength
        End Get
        Set(ByVal value As Integer)
            mMaxLineCharLength = value
        End Set
    End Property

    Public Property SaveUserSettings() As Boolean Implements INavTextEditor.SaveUserSettings
        Get
            Return mSaveUserSettings
        End Get
        Set(ByVal value As Boolean)
            mSaveUserSettings = value
        End Set
    End Property

    Public Property ShowStatus() As Boolean Implements INavTextEditor.ShowStatus
        Get
            Return mShowStatus
        End Get
        Set(ByVal value As Boolean)
            mShowStatus = value
        End Set
    End Property

    Public Property ShowLineNumbers() As Boolean Implements INavTextEditor.ShowLineNumbers
        Get
            Return mShowLineNumbers
        End Get
        Set(ByVal value As Boolean)
            mShowLineNumbers = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the editor modally; with SaveUserSettings it opens where it was last closed under FormId.
    ''' </summary>
    Public Sub ShowDialog() Implements INavTextEditor.ShowDialog
        Using f As New frmNavEditorTest(Me)
            ' The settings reach the form before it is shown, so they take effect on its first
            ' display.
            f.Text = Me.FormTitle
            f.MaxCharLength = Me.MaxLineCharLength
            f.SetShowZeilenNummern(Me.ShowLineNumbers)
            f.StatusStrip1.Visible = Me.ShowStatus
            If Me.SaveUserSettings Then
                ' Bounds are kept in Visual Basic's per-user settings under the name brariNia, one
                ' section per FormId, as the invariant string WriteFormProperties writes; an empty
                ' string means none were saved, and the form keeps its default start position.
                Dim bounds As String = GetSetting("brariNia", Me.FormId, "Bounds", "")
                If bounds <> "" Then
                    ' Without a manual start position, the form would not open at the restored
                    ' Bounds.
                    f.StartPosition = FormStartPosition.Manual
                    f.Bounds = CType(New RectangleConverter().ConvertFromInvariantString(bounds), Rectangle)
                End If
            End If
            ' The constructor's setting of the box's text has set the flag.
            f.EditorTextChanged = False
            ' Only an OK result counts; any other way of closing leaves DialogResultOk False.
            mDialogResultOk = (f.ShowDialog() = DialogResult.OK)
        End Using
        ' This rewinds the field cursor, so the host reads the text from its start after the
        ' dialog.
        mPosition = 0
    End Sub

    Public Sub AppendText(ByVal ptext As String) Implements INavTextEditor.AppendText
        ' This goes through the Text setter, so appending also resets the field cursor; & treats
        ' the initial Nothing as an empty string.
        Me.Text = Me.Text & ptext
    End Sub

    Public Sub GetNextTextField(ByRef ReturnText As String, ByRef ReturnSeperator As Integer) Implements INavTextEditor.GetNextTextField
        ' ReadField advances mPosition by reference, so successive calls return successive fields;
        ' past the end, each call returns an empty field and 0.
        ReturnSeperator = Me.ReadField(mPosition, ReturnText)
    End Sub

    ''' <summary>
    ''' Reads the field at pPosition into pField and moves pPosition past it. Returns the 1-based
    ''' position of the line break that ends the field, -1 when the field was cut at
    ''' TextFieldLength, or 0 when it reaches the end of the text.
    ''' </summary>
    Private Function ReadField(ByRef pPosition As Integer, ByRef pField As String) As Integer
        Dim rest As Integer = Len(mText) - pPosition
        Dim lineBreak As Integer = -1
        If rest > 0 Then
            ' The search covers one character more than TextFieldLength, so a break right after a
            ' full-length field ends that field instead of cutting it: with length 4, "abcd" &
            ' vbCrLf gives "abcd" ended by the break.
            lineBreak = mText.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}, pPosition, Math.Min(rest, mTextFieldLength + 1))
        End If
        If lineBreak >= 0 Then
            pField = mText.Substring(pPosition, lineBreak - pPosition)
            ' The cursor moves past the break; for CR LF, the check below skips the LF too, so the
            ' pair ends one field, while a lone CR or LF ends a field by itself.
            pPosition = lineBreak + 1
            If String.CompareOrdinal(mText, lineBreak, vbCrLf, 0, 2) = 0 Then
                pPosition += 1
            End If
            ' This is the 1-based index of the break in the whole text, e.g. 3 for an LF at index
            ' 2.
            Return lineBreak + 1
        End If
        ' With no break within reach, exactly TextFieldLength characters are cut and -1 signals
        ' the cut; the next field starts right after them.
        If rest > mTextFieldLength Then
            pField = mText.Substring(pPosition, mTextFieldLength)
            pPosition += mTextFieldLength
            Return -1
        End If
        ' Either the rest fits into one field or nothing is left; in both cases the cursor moves
        ' to the end and 0 marks it.
        pField = If(rest > 0, mText.Substring(pPosition), "")
        pPosition = Len(mText)
        Return 0
    End Function

    ''' <summary>
    ''' Stores the window's position and size under FormId, when SaveUserSettings is set.
    ''' </summary>
    Friend Sub WriteFormProperties(ByVal pForm As Form)
        ' This writes the same invariant rectangle string ShowDialog reads back; without
        ' SaveUserSettings, nothing is stored.
        If Me.SaveUserSettings Then
            SaveSetting("brariNia", Me.FormId, "Bounds", New RectangleConverter().ConvertToInvariantString(pForm.Bounds))
        End If
    End Sub

#End Region

End Class
