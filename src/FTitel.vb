''' <summary>
''' Titelfenster beim Start. Während Initialisiere die Datenbank aktualisiert, zeigen ErneuereDB
''' und Initialisiere Label8 und ProgressBar1 an Stelle von Label6/Label7.
''' </summary>
Friend Class FTitel
    Private Sub FTitel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label6.Text = TitelName
        Label7.Text = "Version " & My.Application.Info.Version.ToString
    End Sub
End Class
