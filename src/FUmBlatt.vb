''' <summary>
''' Umblatt-Seite vor FTag beim ersten Tag einer neuen Serie: die Turnierart der Serie, eine der
''' neun, die FTag in Combo2 führt. OK setzt TurnierCombo und ErstFUmblatt, mit denen FTag beim
''' Laden Combo2 vorwählt; Abbrechen legt keinen Tag an.
''' </summary>
Friend Class FUmBlatt

    Private Sub FUmBlatt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Text = res("39")
        Command1.Text = res("158")
        Command2.Text = res("1")
        For i = 0 To 8
            List1.Items.Add(Turnierart(i))
        Next
        List1.SelectedIndex = 0
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click, List1.DoubleClick
        TurnierCombo = List1.SelectedIndex
        ErstFUmblatt = True
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
