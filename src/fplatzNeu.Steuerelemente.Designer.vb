Partial Class fplatzNeu
    Inherits System.Windows.Forms.Form

    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents OptionG1 As System.Windows.Forms.RadioButton
    Public WithEvents OptionG0 As System.Windows.Forms.RadioButton
    Public WithEvents TSlope As System.Windows.Forms.TextBox
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _CheckP_0 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckP_1 As System.Windows.Forms.CheckBox
    Public WithEvents _CheckP_2 As System.Windows.Forms.CheckBox
    Friend WithEvents LabelP1 As System.Windows.Forms.Label
    Friend WithEvents LabelP2 As System.Windows.Forms.Label
    Friend WithEvents LabelP3 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents TCR_Z As System.Windows.Forms.TextBox
    Public WithEvents TCR_E As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Option9 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckLänge As System.Windows.Forms.CheckBox
    Public WithEvents _LabPar_0 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Combo3 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Mnu_Plätze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Neu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Ändern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Löschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Anzeigen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mnu_Hilfe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Button1 As System.Windows.Forms.Button
End Class
