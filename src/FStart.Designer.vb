<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FStart
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MnuDatei = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuNeueSerie = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuÖffnen = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuSichern = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuRollBack = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuKille = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuEnde = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuTurnier = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuNeuerTag = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuTag = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuTeilnehmer = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuTeams = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuPlätze = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuMannschaft = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuLochMannschaft = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuStart = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuStartliste = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuStartlisteLoch = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuLabel = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuErfassung = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuErgebnis = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuScoreNeu = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuScoreKorr = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuScoreLösch = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuSep3 = New System.Windows.Forms.ToolStripSeparator
        Me.MnuVierer = New System.Windows.Forms.ToolStripMenuItem
        Me.MnuJahr = New System.Windows.Forms.ToolStripMenuItem
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me.TB_Tag = New System.Windows.Forms.ToolStripButton
        Me.TB_Teilnehmer = New System.Windows.Forms.ToolStripButton
        Me.TB_Startliste = New System.Windows.Forms.ToolStripButton
        Me.TB_Score = New System.Windows.Forms.ToolStripButton
        Me.TB_Vierer = New System.Windows.Forms.ToolStripButton
        Me.TB_Jahr = New System.Windows.Forms.ToolStripButton
        Me.TB_Sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolstripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.IL_Tees = New System.Windows.Forms.ImageList(Me.components)
        Me.IL_TeesKreuz = New System.Windows.Forms.ImageList(Me.components)
        Me.Grid1 = New System.Windows.Forms.DataGridView
        Me.MenuStrip1.SuspendLayout()
        Me.Toolbar1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuDatei, Me.MnuTurnier, Me.MnuStart, Me.MnuErgebnis})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(800, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MnuDatei
        '
        Me.MnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuNeueSerie, Me.MnuÖffnen, Me.MnuSep1, Me.MnuSichern, Me.MnuRollBack, Me.MnuKille, Me.MnuSep2, Me.MnuEnde})
        Me.MnuDatei.Name = "MnuDatei"
        Me.MnuDatei.Text = "&Datei"
        '
        'MnuNeueSerie
        '
        Me.MnuNeueSerie.Name = "MnuNeueSerie"
        Me.MnuNeueSerie.Text = "&Neue Turnierserie ..."
        '
        'MnuÖffnen
        '
        Me.MnuÖffnen.Name = "MnuÖffnen"
        Me.MnuÖffnen.Text = "Turnier ö&ffnen"
        '
        'MnuSep1
        '
        Me.MnuSep1.Name = "MnuSep1"
        '
        'MnuSichern
        '
        Me.MnuSichern.Name = "MnuSichern"
        Me.MnuSichern.Text = "Daten &sichern ..."
        '
        'MnuRollBack
        '
        Me.MnuRollBack.Name = "MnuRollBack"
        Me.MnuRollBack.Text = "Daten &zurückholen"
        '
        'MnuKille
        '
        Me.MnuKille.Name = "MnuKille"
        Me.MnuKille.Text = "&Arbeitsdateien des Turniers löschen"
        '
        'MnuSep2
        '
        Me.MnuSep2.Name = "MnuSep2"
        '
        'MnuEnde
        '
        Me.MnuEnde.Name = "MnuEnde"
        Me.MnuEnde.Text = "&Beenden"
        '
        'MnuTurnier
        '
        Me.MnuTurnier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuNeuerTag, Me.MnuTag, Me.MnuTeilnehmer, Me.MnuTeams, Me.MnuPlätze, Me.MnuMannschaft, Me.MnuLochMannschaft})
        Me.MnuTurnier.Name = "MnuTurnier"
        Me.MnuTurnier.Text = "&Turnier"
        '
        'MnuNeuerTag
        '
        Me.MnuNeuerTag.Name = "MnuNeuerTag"
        Me.MnuNeuerTag.Text = "&Neuer Turniertag ..."
        '
        'MnuTag
        '
        Me.MnuTag.Name = "MnuTag"
        Me.MnuTag.Text = "&Turnierdaten ..."
        '
        'MnuTeilnehmer
        '
        Me.MnuTeilnehmer.Name = "MnuTeilnehmer"
        Me.MnuTeilnehmer.Text = "T&eilnehmer ..."
        '
        'MnuTeams
        '
        Me.MnuTeams.Name = "MnuTeams"
        Me.MnuTeams.Text = "Tea&ms ..."
        '
        'MnuPlätze
        '
        Me.MnuPlätze.Name = "MnuPlätze"
        Me.MnuPlätze.Text = "&Plätze ..."
        '
        'MnuMannschaft
        '
        Me.MnuMannschaft.Name = "MnuMannschaft"
        Me.MnuMannschaft.Text = "M&annschaften ..."
        '
        'MnuLochMannschaft
        '
        Me.MnuLochMannschaft.Name = "MnuLochMannschaft"
        Me.MnuLochMannschaft.Text = "&Lochspiel-Mannschaften ..."
        '
        'MnuStart
        '
        Me.MnuStart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuStartliste, Me.MnuStartlisteLoch, Me.MnuLabel, Me.MnuErfassung})
        Me.MnuStart.Name = "MnuStart"
        Me.MnuStart.Text = "&Startliste"
        '
        'MnuStartliste
        '
        Me.MnuStartliste.Name = "MnuStartliste"
        Me.MnuStartliste.Text = "&Startliste ..."
        '
        'MnuStartlisteLoch
        '
        Me.MnuStartlisteLoch.Name = "MnuStartlisteLoch"
        Me.MnuStartlisteLoch.Text = "Startliste &Lochspiel ..."
        '
        'MnuLabel
        '
        Me.MnuLabel.Name = "MnuLabel"
        Me.MnuLabel.Text = "Labels && S&corekarten ..."
        Me.MnuErfassung.Name = "MnuErfassung"
        Me.MnuErfassung.Text = "&Erfassungsbögen ..."
        '
        'MnuErgebnis
        '
        Me.MnuErgebnis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuScoreNeu, Me.MnuScoreKorr, Me.MnuScoreLösch, Me.MnuSep3, Me.MnuVierer, Me.MnuJahr})
        Me.MnuErgebnis.Name = "MnuErgebnis"
        Me.MnuErgebnis.Text = "&Ergebnisse"
        '
        'MnuScoreNeu
        '
        Me.MnuScoreNeu.Name = "MnuScoreNeu"
        Me.MnuScoreNeu.Text = "Scorekarten &eingeben ..."
        '
        'MnuScoreKorr
        '
        Me.MnuScoreKorr.Name = "MnuScoreKorr"
        Me.MnuScoreKorr.Text = "Scorekarten &korrigieren ..."
        '
        'MnuScoreLösch
        '
        Me.MnuScoreLösch.Name = "MnuScoreLösch"
        Me.MnuScoreLösch.Text = "Scorekarten &löschen ..."
        '
        'MnuSep3
        '
        Me.MnuSep3.Name = "MnuSep3"
        '
        'MnuVierer
        '
        Me.MnuVierer.Name = "MnuVierer"
        Me.MnuVierer.Text = "E&rgebnisliste ..."
        '
        'MnuJahr
        '
        Me.MnuJahr.Name = "MnuJahr"
        Me.MnuJahr.Text = "&Jahreswertung ..."
        '
        'Toolbar1
        '
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TB_Tag, Me.TB_Teilnehmer, Me.TB_Startliste, Me.TB_Score, Me.TB_Vierer, Me.TB_Jahr, Me.TB_Sep1, Me.toolstripLabel1})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 24)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(800, 25)
        Me.Toolbar1.TabIndex = 1
        '
        'TB_Tag
        '
        Me.TB_Tag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Tag.Name = "TB_Tag"
        Me.TB_Tag.Text = "Turnierdaten"
        '
        'TB_Teilnehmer
        '
        Me.TB_Teilnehmer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Teilnehmer.Name = "TB_Teilnehmer"
        Me.TB_Teilnehmer.Text = "Teilnehmer"
        '
        'TB_Startliste
        '
        Me.TB_Startliste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Startliste.Name = "TB_Startliste"
        Me.TB_Startliste.Text = "Startliste"
        '
        'TB_Score
        '
        Me.TB_Score.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Score.Name = "TB_Score"
        Me.TB_Score.Text = "Scorekarten"
        '
        'TB_Vierer
        '
        Me.TB_Vierer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Vierer.Name = "TB_Vierer"
        Me.TB_Vierer.Text = "Ergebnisliste"
        '
        'TB_Jahr
        '
        Me.TB_Jahr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TB_Jahr.Name = "TB_Jahr"
        Me.TB_Jahr.Text = "Jahreswertung"
        '
        'TB_Sep1
        '
        Me.TB_Sep1.Name = "TB_Sep1"
        '
        'toolstripLabel1
        '
        Me.toolstripLabel1.Name = "toolstripLabel1"
        Me.toolstripLabel1.Text = ""
        Me.toolstripLabel1.Tag = ""
        '
        'IL_Tees
        '
        Me.IL_Tees.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.IL_Tees.ImageSize = New System.Drawing.Size(16, 16)
        Me.IL_Tees.TransparentColor = System.Drawing.Color.Transparent
        '
        'IL_TeesKreuz
        '
        Me.IL_TeesKreuz.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.IL_TeesKreuz.ImageSize = New System.Drawing.Size(16, 16)
        Me.IL_TeesKreuz.TransparentColor = System.Drawing.Color.Transparent
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.Location = New System.Drawing.Point(0, 60)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(240, 150)
        Me.Grid1.TabIndex = 2
        Me.Grid1.Visible = False
        '
        'FStart
        '
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MnuDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuNeueSerie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuSichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRollBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuKille As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuEnde As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTurnier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuNeuerTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTeilnehmer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTeams As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPlätze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMannschaft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuLochMannschaft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuStartliste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuStartlisteLoch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuLabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuErfassung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuErgebnis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuScoreNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuScoreKorr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuScoreLösch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MnuVierer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuJahr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TB_Tag As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Teilnehmer As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Startliste As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Score As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Vierer As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Jahr As System.Windows.Forms.ToolStripButton
    Friend WithEvents TB_Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolstripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents IL_Tees As System.Windows.Forms.ImageList
    Friend WithEvents IL_TeesKreuz As System.Windows.Forms.ImageList
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
End Class
