' Fills a settings form for six class groups from the Einstellungen table. On load it selects
' TabPage2, centres the form, sets every caption from res keys and then calls holeDaten(0).
' holeDaten runs a query through the shared command object and reads the result with dataReader.
' It selects either the row for the current File and TurnAktuellNr or, with flag 20, the fixed row
' FileNr -2 / TurnierNr 0, scaling stored integers into the NumericUpDown controls. The cancel
' button clears Tag and hides the form, and the Command6 button reloads values through the same
' routine.
Partial Public Class FEinstellungen
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label48 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls ending in _1 to _6 belong to group 1 to 6; for example SpBZdown18_3 and SpKlasse_3
    ''' are filled by holeDaten from columns BZ18_unten_3 and Klasse_3.
    ''' </summary>
    Friend WithEvents SpBZdown18_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents SpKlasse_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its caption is built in FEinstellungen_Load as the res("978") text followed by " 2".
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SpBZup18_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents SpBZdown18_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents SpKlasse_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    Private Sub FEinstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Selecting the tab first makes the form open on TabPage2 whatever tab was selected
        ' before.
        Me.TabControl1.SelectedTab = Me.TabPage2
        CenterF(Me, False)
        Command1.Text = res("108")
        Command2.Text = res("1")
        Command3.Text = res("20")
        Command6.Text = res("155")
        Label15.Text = res("991")  'Turniereinstellungen
        ' One res key is reused across all six groups, so matching labels read the same and only
        ' the GroupBox captions tell the groups apart.
        Label1.Text = res("979")  'Klasse
        Label34.Text = res("979")  'Klasse
        Label51.Text = res("979")  'Klasse
        Label68.Text = res("979")  'Klasse
        Label85.Text = res("979")  'Klasse
        Label102.Text = res("979")  'Klasse

        ' The group number is appended to one shared text: group 3 shows the res("978") text plus
        ' " 3".
        GroupBox1.Text = res("978") + " 1"
        GroupBox2.Text = res("978") + " 2"
        GroupBox3.Text = res("978") + " 3"
        GroupBox4.Text = res("978") + " 4"
        GroupBox5.Text = res("978") + " 5"
        GroupBox6.Text = res("978") + " 6"
        Label2.Text = res("980")       '6-er Bonus:
        Label33.Text = res("980")       '6-er Bonus:
        Label50.Text = res("980")       '6-er Bonus:
        Label67.Text = res("980")       '6-er Bonus:
        Label84.Text = res("980")       '6-er Bonus:
        Label101.Text = res("980")       '6-er Bonus:
        Label3.Text = res("981")    'Handimax
        Label32.Text = res("981")    'Handimax
        Label49.Text = res("981")    'Handimax
        Label66.Text = res("981")    'Handimax
        Label83.Text = res("981")    'Handimax
        Label100.Text = res("981")    'Handimax
        ' Key 552 is set on two labels per group, twelve in all, where the neighbouring keys get
        ' one label per group.
        Label4.Text = res("552")   'Stammmax
        Label5.Text = res("552")   'Stammmax
        Label30.Text = res("552")   'Stammmax
        Label31.Text = res("552")   'Stammmax
        Label47.Text = res("552")   'Stammmax
        Label48.Text = res("552")   'Stammmax
        Label64.Text = res("552")   'Stammmax
        Label65.Text = res("552")   'Stammmax
        Label81.Text = res("552")   'Stammmax
        Label82.Text = res("552")   'Stammmax
        Label98.Text = res("552")   'Stammmax
        Label99.Text = res("552")   'Stammmax
        Label6.Text = res("982")                   'Beim Zählen eine 18
        Label29.Text = res("982")
        Label46.Text = res("982")
        Label63.Text = res("982")
        Label80.Text = res("982")
        Label97.Text = res("982")
        Label7.Text = res("983")                   'Beim Zählen eine 9
        Label28.Text = res("983")
        Label45.Text = res("983")
        Label62.Text = res("983")
        Label79.Text = res("983")
        Label96.Text = res("983")
        Label11.Text = res("985")                  'Überspielungsgrenze:
        Label25.Text = res("985")
        Label42.Text = res("985")
        Label59.Text = res("985")
        Label76.Text = res("985")
        Label93.Text = res("985")
        ' Keys 984 and 986 here, and 995 and 996 below, are each set on a single label rather than
        ' once per group.
        Label12.Text = res("984")                  'Beim Zählen eine 3
        Label13.Text = res("986")                    'und
        Me.Text = res("987")     'Kugelberechnung
        TabPage1.Text = res("988")
        TabPage2.Text = res("989")
        Label14.Text = res("990")  'Handicap
        Label16.Text = res("992")  'Vierballgrenze:
        Label36.Text = res("992")  'Vierballgrenze:
        Label56.Text = res("992")  'Vierballgrenze:
        Label72.Text = res("992")  'Vierballgrenze:
        Label88.Text = res("992")  'Vierballgrenze:
        Label105.Text = res("992")  'Vierballgrenze:
        Label17.Text = res("993")  'Chapmangrenze:
        Label35.Text = res("993")  'Chapmangrenze:
        Label55.Text = res("993")  'Chapmangrenze:
        Label71.Text = res("993")  'Chapmangrenze:
        Label87.Text = res("993")  'Chapmangrenze:
        Label104.Text = res("993")  'Chapmangrenze:
        Label18.Text = res("994")  'Aggregatgrenze:
        Label23.Text = res("994")  'Aggregatgrenze:
        Label54.Text = res("994")  'Aggregatgrenze:
        Label70.Text = res("994")  'Aggregatgrenze:
        Label86.Text = res("994")  'Aggregatgrenze:
        Label91.Text = res("994")  'Aggregatgrenze:
        Label22.Text = res("995")  'Auswahlgrenze:
        Label110.Text = res("996")  'Australiengrenze:
        GroupBox7.Text = res("43")
        GroupBox9.Text = res("44")
        GroupBox11.Text = res("41")
        GroupBox12.Text = res("42")
        GroupBox13.Text = res("997")

        ' Data is loaded after all captions are set; any flag other than 20 selects the current
        ' file and tournament row.
        Call holeDaten(0)
    End Sub

    ''' <summary>
    ''' Loads one Einstellungen row into the form controls; Flag 20 picks the fixed row, every other
    ''' value the row keyed by File and TurnAktuellNr.
    ''' </summary>
    Public Sub holeDaten(ByVal Flag As Integer)
        If Flag = 20 Then
            ' This branch ignores File and TurnAktuellNr entirely.
            command.CommandText = "Select * FROM Einstellungen WHERE FileNr = -2 and TurnierNr = 0"
        Else
            ' Val(File) turns the value into a number, so "12" gives FileNr = 12 and a non-numeric
            ' value gives 0; TurnAktuellNr is concatenated unchanged.
            command.CommandText = "Select * FROM Einstellungen WHERE FileNr = " & Val(File) & " and TurnierNr = " & TurnAktuellNr & ""
        End If
        dataReader = command.ExecuteReader
        ' Each matching row overwrites every control, so with several rows the last one wins; with
        ' no row the controls keep the values they already had.
        Do While dataReader.Read()
            ' These columns are stored in tenths: a stored Handimax of 540 shows as 54. Assigning
            ' a Value outside the control's Minimum..Maximum raises ArgumentOutOfRangeException
            ' and stops the load.
            Me.SpHandimax.Value = dataReader("Handimax") / 10
            Me.SpStammmax.Value = dataReader("Stammmax") / 10
            Me.SpKlasse_1.Value = dataReader("Klasse_1") / 10
            Me.SpKlasse_2.Value = dataReader("Klasse_2") / 10
            Me.SpKlasse_3.Value = dataReader("Klasse_3") / 10
            Me.SpKlasse_4.Value = dataReader("Klasse_4") / 10
            Me.SpKlasse_5.Value = dataReader("Klasse_5") / 10
            Me.SpKlasse_6.Value = dataReader("Klasse_6") / 10
            ' The BZ columns are copied unscaled, one per group and direction.
            Me.SpBZdown18_1.Value = dataReader("BZ18_unten_1")
            Me.SpBZdown18_2.Value = dataReader("BZ18_unten_2")
            Me.SpBZdown18_3.Value = dataReader("BZ18_unten_3")
            Me.SpBZdown18_4.Value = dataReader("BZ18_unten_4")
            Me.SpBZdown18_5.Value = dataReader("BZ18_unten_5")
            Me.SpBZdown18_6.Value = dataReader("BZ18_unten_6")
            Me.SpBZup18_1.Value = dataReader("BZ18_oben_1")
            Me.SpBZup18_2.Value = dataReader("BZ18_oben_2")
            Me.SpBZup18_3.Value = dataReader("BZ18_oben_3")
            Me.SpBZup18_4.Value = dataReader("BZ18_oben_4")
            Me.SpBZup18_5.Value = dataReader("BZ18_oben_5")
            Me.SpBZup18_6.Value = dataReader("BZ18_oben_6")
            Me.SpBZdown9_1.Value = dataReader("BZ9_unten_1")
            Me.SpBZdown9_2.Value = dataReader("BZ9_unten_2")
            Me.SpBZdown9_3.Value = dataReader("BZ9_unten_3")
            Me.SpBZdown9_4.Value = dataReader("BZ9_unten_4")
            Me.SpBZdown9_5.Value = dataReader("BZ9_unten_5")
            Me.SpBZdown9_6.Value = dataReader("BZ9_unten_6")
            Me.SpBZup9_1.Value = dataReader("BZ9_oben_1")
            Me.SpBZup9_2.Value = dataReader("BZ9_oben_2")
            Me.SpBZup9_3.Value = dataReader("BZ9_oben_3")
            Me.SpBZup9_4.Value = dataReader("BZ9_oben_4")
            Me.SpBZup9_5.Value = dataReader("BZ9_oben_5")
            Me.SpBZup9_6.Value = dataReader("BZ9_oben_6")
            Me.SpÜbersp_1.Value = dataReader("Überspielung_1") / 10
            Me.SpÜbersp_2.Value = dataReader("Überspielung_2") / 10
            Me.SpÜbersp_3.Value = dataReader("Überspielung_3") / 10
            Me.SpÜbersp_4.Value = dataReader("Überspielung_4") / 10
            Me.SpÜbersp_5.Value = dataReader("Überspielung_5") / 10
            Me.SpÜbersp_6.Value = dataReader("Überspielung_6") / 10

            Me.SpUntersp_1.Value = dataReader("Unterspielung_1") / 10
            Me.SpUntersp_2.Value = dataReader("Unterspielung_2") / 10
            Me.SpUntersp_3.Value = dataReader("Unterspielung_3") / 10
            Me.SpUntersp_4.Value = dataReader("Unterspielung_4") / 10
            Me.SpUntersp_5.Value = dataReader("Unterspielung_5") / 10
            Me.SpUntersp_6.Value = dataReader("Unterspielung_6") / 10
            ' Low/high limits are stored in hundredths: a stored Vierer_low of 75 shows as 0.75.
            Me.SpVierer_low.Value = dataReader("Vierer_low") / 100
            Me.SpVierer_High.Value = dataReader("Vierer_high") / 100
            Me.SpVierball_low.Value = dataReader("Vierball_low") / 100
            Me.SpVierball_High.Value = dataReader("Vierball_high") / 100
            Me.SpChapman_low.Value = dataReader("Chapman_low") / 100
            Me.SpChapman_High.Value = dataReader("Chapman_high") / 100
            Me.SpAggrgat_low.Value = dataReader("Aggregat_low") / 100
            Me.SpAggrgat_High.Value = dataReader("Aggregat_high") / 100
            Me.SpAuswahl_low.Value = dataReader("Auswahl_low") / 100
            Me.SpAuswahl_High.Value = dataReader("Auswahl_high") / 100
            Me.SpAustralien_low.Value = dataReader("Australien_low") / 100
            Me.SpAustralien_High.Value = dataReader("Australien_high") / 100
        Loop
        ' The reader is closed so the shared command can run the next query.
        dataReader.Close()
    End Sub


    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        ' Tag is reset to an empty string, and Hide keeps the form instance and its control values
        ' instead of disposing it.
        Me.Tag = ""
        Me.Hide()
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        ' Passes the form's HelpContextID so help opens at the entry for this form.
        WinHelp(Me, HelpContextID)
    End Sub

    ''' <summary>
    ''' Shows the standard values (the default row); Command1 saves them.
    ''' </summary>
    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        ' holeDaten only runs a Select, so this replaces the spinner values with the FileNr -2 row
        ' without writing anything.
        Call holeDaten(20)
    End Sub

End Class
