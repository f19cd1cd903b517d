''' <summary>
''' Shown by machMeldung: Label1 (head), the lines machMeldung wrote to the file res(1135), and
''' Label2 (foot).
''' </summary>
Partial Class FMeldung
	Inherits System.Windows.Forms.Form

	Private Sub FMeldung_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		Dim Fl As Integer
		If Not Me.Visible Then Exit Sub
		Me.Text = res("2079")
		CommandOK.Text = res("158")
		Text1.Text = ""
		If Exists(res(1135)) = False Then Exit Sub
		' Read the way machMeldung wrote it (Binary FilePut of one string).
		Fl = FreeFile()
		FileOpen(Fl, res(1135), OpenMode.Binary, OpenAccess.Read)
		Text1.Text = InputString(Fl, CInt(LOF(Fl)))
		FileClose(Fl)
		Text1.SelectionStart = 0
		Text1.SelectionLength = 0
	End Sub
End Class
