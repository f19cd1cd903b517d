''' <summary>
''' Print preview, shown instead of printing when PrinterTrue is False. The callers hand it the
''' PrintDocument through PrintPreviewControl1.Document and show it modally. It offers no print
''' button: the callers reset their page counters only before this run, so a second run from here
''' would start at the end of the list.
''' </summary>
Partial Class FDruckertest
	Inherits System.Windows.Forms.Form

	Private Sub FDruckertest_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		' The default instance is shown again for every list, so each one starts at its first page.
		If Me.Visible Then
			Me.Text = res("2069")
			CommandSchließen.Text = res("2042")
			PrintPreviewControl1.StartPage = 0
			SchreibSeite()
		End If
	End Sub

	Private Sub CommandZurück_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandZurück.Click
		If PrintPreviewControl1.StartPage > 0 Then PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage - 1
		SchreibSeite()
	End Sub

	Private Sub CommandVor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandVor.Click
		' The control keeps StartPage within the pages it has made.
		PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage + 1
		SchreibSeite()
	End Sub

	Private Sub SchreibSeite()
		LabelSeite.Text = res("331") & " " & (PrintPreviewControl1.StartPage + 1).ToString
	End Sub
End Class
