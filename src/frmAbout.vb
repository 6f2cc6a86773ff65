''' <summary>
''' Info-Dialog: Name und Version der Bibliothek, aus der Assembly gelesen.
''' </summary>
Friend Class frmAbout

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        Dim name As System.Reflection.AssemblyName = GetType(frmAbout).Assembly.GetName()
        Me.lblProduct.Text = String.Format("{0}{1}Version {2}", name.Name, vbCrLf, name.Version)
    End Sub

End Class
