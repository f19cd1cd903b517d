' Writes the settings edited on this dialog back to one database row, then reloads them and ends
' the dialog. The Command1 click handler asks for confirmation, builds a single UPDATE from the
' spin controls declared here and others on the form, runs it through the shared command object,
' reloads the settings through a Dateienmanager and finally returns OK to the caller. The columns
' hold integers, so decimal spinner values are scaled by 10 or 100 before writing, while the BZ
' limits are written unchanged. The steps must run in order: confirm, write, reload, then end the
' dialog.
Partial Public Class FEinstellungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each spinner's Value is read only when Command1 is clicked; the _High/_low pairs feed the
    ''' *_high and *_low columns scaled by 100, and the numbered ones feed columns scaled by 10,
    ''' except the BZ limits.
    ''' </summary>
    Friend WithEvents SpAustralien_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpAustralien_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpUntersp_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpÜbersp_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpBZup9_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpBZdown9_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpBZup18_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpBZdown18_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpAggrgat_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpAggrgat_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpKlasse_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpVierball_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpVierball_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpChapman_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpChapman_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpAuswahl_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpAuswahl_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpVierer_High As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpVierer_low As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpUntersp_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpBZup9_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpÜbersp_2 As System.Windows.Forms.NumericUpDown

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        ' Holds the MsgBox result, compared against vbNo below; any answer other than No goes on
        ' to save.
        Dim Clicked As Long
        ' Created before the prompt but used only after the update, to reload the stored settings.
        Dim i As New Dateienmanager
        ' Message and title text come from res with the keys "999" and "115"; the box offers only
        ' Yes and No.
        Clicked = MsgBox(res("999"), vbYesNo + vbQuestion, res("115"))
        ' Answering No leaves the database untouched and the dialog open, with its edited values
        ' still in place.
        If Clicked = vbNo Then Exit Sub
        ' Scaled values are rounded by Convert.ToInt32, which rounds halves to even: a spinner at
        ' 54.3 is stored as 543, one at 0.35 with factor 100 as 35, and one at 2.25 with factor 10
        ' gives 22.5 and is stored as 22. Only the row with FileNr -1 and TurnierNr 0 is changed.
        command.CommandText = "Update Einstellungen" & _
               " set Handimax = " & Convert.ToInt32(Me.SpHandimax.Value * 10D) & _
              ", Stammmax = " & Convert.ToInt32(Me.SpStammmax.Value * 10D) & _
              ", Klasse_1 = " & Convert.ToInt32(Me.SpKlasse_1.Value * 10D) & _
              ", Klasse_2 = " & Convert.ToInt32(Me.SpKlasse_2.Value * 10D) & _
              ", Klasse_3 = " & Convert.ToInt32(Me.SpKlasse_3.Value * 10D) & _
              ", Klasse_4 = " & Convert.ToInt32(Me.SpKlasse_4.Value * 10D) & _
              ", Klasse_5 = " & Convert.ToInt32(Me.SpKlasse_5.Value * 10D) & _
              ", Klasse_6 = " & Convert.ToInt32(Me.SpKlasse_6.Value * 10D) & _
              ", BZ18_unten_1 = " & Me.SpBZdown18_1.Value & _
              ", BZ18_unten_2 = " & Me.SpBZdown18_2.Value & _
              ", BZ18_unten_3 = " & Me.SpBZdown18_3.Value & _
              ", BZ18_unten_4 = " & Me.SpBZdown18_4.Value & _
              ", BZ18_unten_5 = " & Me.SpBZdown18_5.Value & _
              ", BZ18_unten_6 = " & Me.SpBZdown18_6.Value & _
              ", BZ18_oben_1 = " & Me.SpBZup18_1.Value & _
              ", BZ18_oben_2 = " & Me.SpBZup18_2.Value & _
              ", BZ18_oben_3 = " & Me.SpBZup18_3.Value & _
              ", BZ18_oben_4 = " & Me.SpBZup18_4.Value & _
              ", BZ18_oben_5 = " & Me.SpBZup18_5.Value & _
              ", BZ18_oben_6 = " & Me.SpBZup18_6.Value & _
              ", BZ9_unten_1 = " & Me.SpBZdown9_1.Value & _
              ", BZ9_unten_2 = " & Me.SpBZdown9_2.Value & _
              ", BZ9_unten_3 = " & Me.SpBZdown9_3.Value & _
              ", BZ9_unten_4 = " & Me.SpBZdown9_4.Value & _
              ", BZ9_unten_5 = " & Me.SpBZdown9_5.Value & _
              ", BZ9_unten_6 = " & Me.SpBZdown9_6.Value & _
              ", BZ9_oben_1 = " & Me.SpBZup9_1.Value & _
              ", BZ9_oben_2 = " & Me.SpBZup9_2.Value & _
              ", BZ9_oben_3 = " & Me.SpBZup9_3.Value & _
              ", BZ9_oben_4 = " & Me.SpBZup9_4.Value & _
              ", BZ9_oben_5 = " & Me.SpBZup9_5.Value & _
              ", BZ9_oben_6 = " & Me.SpBZup9_6.Value & _
              ", Überspielung_1 = " & Convert.ToInt32(Me.SpÜbersp_1.Value * 10D) & _
              ", Überspielung_2 = " & Convert.ToInt32(Me.SpÜbersp_2.Value * 10D) & _
              ", Überspielung_3 = " & Convert.ToInt32(Me.SpÜbersp_3.Value * 10D) & _
              ", Überspielung_4 = " & Convert.ToInt32(Me.SpÜbersp_4.Value * 10D) & _
              ", Überspielung_5 = " & Convert.ToInt32(Me.SpÜbersp_5.Value * 10D) & _
              ", Überspielung_6 = " & Convert.ToInt32(Me.SpÜbersp_6.Value * 10D) & _
              ", Unterspielung_1 = " & Convert.ToInt32(Me.SpUntersp_1.Value * 10D) & _
              ", Unterspielung_2 = " & Convert.ToInt32(Me.SpUntersp_2.Value * 10D) & _
              ", Unterspielung_3 = " & Convert.ToInt32(Me.SpUntersp_3.Value * 10D) & _
              ", Unterspielung_4 = " & Convert.ToInt32(Me.SpUntersp_4.Value * 10D) & _
              ", Unterspielung_5 = " & Convert.ToInt32(Me.SpUntersp_5.Value * 10D) & _
              ", Unterspielung_6 = " & Convert.ToInt32(Me.SpUntersp_6.Value * 10D) & _
              ", Vierer_low = " & Convert.ToInt32(Me.SpVierer_low.Value * 100D) & _
              ", Vierer_high = " & Convert.ToInt32(Me.SpVierer_High.Value * 100D) & _
              ", Vierball_low = " & Convert.ToInt32(Me.SpVierball_low.Value * 100D) & _
              ", Vierball_high = " & Convert.ToInt32(Me.SpVierball_High.Value * 100D) & _
              ", Chapman_low = " & Convert.ToInt32(Me.SpChapman_low.Value * 100D) & _
              ", Chapman_high = " & Convert.ToInt32(Me.SpChapman_High.Value * 100D) & _
              ", Aggregat_low = " & Convert.ToInt32(Me.SpAggrgat_low.Value * 100D) & _
              ", Aggregat_high = " & Convert.ToInt32(Me.SpAggrgat_High.Value * 100D) & _
              ", Auswahl_low = " & Convert.ToInt32(Me.SpAuswahl_low.Value * 100D) & _
              ", Auswahl_high = " & Convert.ToInt32(Me.SpAuswahl_High.Value * 100D) & _
              ", Australien_low = " & Convert.ToInt32(Me.SpAustralien_low.Value * 100D) & _
              ", Australien_high = " & Convert.ToInt32(Me.SpAustralien_High.Value * 100D) & _
        " WHERE FileNr = -1 and TurnierNr = 0"
        ' If this throws, the reload, the Tag and the DialogResult below never run, and the dialog stays
        ' open.
        command.ExecuteNonQuery()
        ' Reloads from the same row just written (-1 and 0 match the WHERE clause), so the
        ' settings held by the program match what was stored rather than the form's copies.
        i.holeEinstellungen("20160101", -1, 0, TurnAktuellNr)
        ' Cleared before the dialog ends, so FStart no longer stays above other windows.
        FStart.TopMost = False
        ' Tag is set before the dialog ends. DialogResult hides instead of closing and keeps the form
        ' instance alive, so Tag can still be read as "OK"; under Mono Hide would leave FTag disabled.
        Me.Tag = "OK"
        ' Ending with OK here means the caller sees OK only after both the update and the reload
        ' returned without an exception.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
