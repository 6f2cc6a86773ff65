''' <summary>
''' RichTextBox des Editors: kennt die maximale Zeilenlänge und meldet Zeile und Spalte des Cursors.
''' </summary>
Public Class MyRichTextBox
    Inherits RichTextBox

    Private mMaxCharLengthPerLine As Integer

    ''' <summary>
    ''' Max. Zeichen je Zeile, 0 oder weniger: keine Grenze. Die Eingabe wird nicht gesperrt.
    ''' </summary>
    Public Property MaxCharLengthPerLine() As Integer
        Get
            Return mMaxCharLengthPerLine
        End Get
        Set(ByVal value As Integer)
            mMaxCharLengthPerLine = value
        End Set
    End Property

    ''' <summary>
    ''' Zeile des Cursors, nullbasiert.
    ''' </summary>
    Public ReadOnly Property ActualLine() As Integer
        Get
            Return Me.GetLineFromCharIndex(Me.SelectionStart)
        End Get
    End Property

    ''' <summary>
    ''' Spalte des Cursors: die Anzahl der Zeichen vor ihm in seiner Zeile.
    ''' </summary>
    Public ReadOnly Property ActualLinePos() As Integer
        Get
            Return Me.SelectionStart - Me.GetFirstCharIndexFromLine(Me.ActualLine)
        End Get
    End Property

End Class
