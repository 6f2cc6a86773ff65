''' <summary>
''' Stands in for the COM host: hands a text file's text to brariNiaClass through INavTextEditor,
''' shows the editor and prints what comes back, one field a line.
''' </summary>
Module Program

    Sub Main(ByVal args As String())
        Dim editor As brariNia.INavTextEditor = New brariNia.brariNiaClass()
        Dim text As String = System.IO.File.ReadAllText(args(0))
        ' A host that stores its text in fields of 250 characters hands it on piece by piece.
        For i As Integer = 0 To text.Length - 1 Step 250
            editor.AppendText(text.Substring(i, Math.Min(250, text.Length - i)))
        Next
        editor.TextFieldLength = 80
        editor.FormId = "Beispiel"
        editor.FormTitle = "Beispiel: " & System.IO.Path.GetFileName(args(0))
        editor.OkButtonText = "Speichern"
        editor.CancelButtonText = "Abbrechen"
        editor.ChangedWarningText = "Der Text wurde geändert. Editor schließen?"
        editor.ChangedWarningTitleText = "Beispiel"
        editor.FontName = "Courier New"
        editor.FontSize = 10
        editor.MaxLineCharLength = 60
        editor.SaveUserSettings = True
        editor.ShowStatus = True
        editor.ShowLineNumbers = True

        editor.ShowDialog()

        Console.WriteLine("DialogResultOk: {0}", editor.DialogResultOk)
        Console.WriteLine("Count: {0}", editor.Count)
        Dim field As String = Nothing
        Dim seperator As Integer
        Do Until editor.EOS
            editor.GetNextTextField(field, seperator)
            Console.WriteLine("{0}: {1}", seperator, field)
        Loop
    End Sub

End Module
