' Partial declaration of a Windows Forms form that holds the form's controls and components as
' fields. They include list boxes, combo boxes, checked list boxes, two data grids, a menu strip,
' a toolbar, a status strip, two timers, five print documents and a print preview dialog. Each
' field is declared WithEvents, so methods in any part of this partial class can attach to its
' events through Handles clauses.
Partial Class FVierer
    Inherits System.Windows.Forms.Form

    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents ComboClub As System.Windows.Forms.ComboBox
    Public WithEvents _ListB_0 As System.Windows.Forms.ListBox
    Public WithEvents _ListN_0 As System.Windows.Forms.ListBox
    Public WithEvents ComboKlasse As System.Windows.Forms.ComboBox
    Public WithEvents ComboGeschlecht As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' List3 and List2 are CheckedListBox controls, so each item keeps a checked state that the
    ''' plain list boxes here lack.
    ''' </summary>
    Public WithEvents List3 As System.Windows.Forms.CheckedListBox
    Public WithEvents List2 As System.Windows.Forms.CheckedListBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_6 As System.Windows.Forms.Label
    ''' <summary>
    ''' A PrintDocument draws its pages only when it raises PrintPage after Print is called or a
    ''' preview is shown.
    ''' </summary>
    Friend WithEvents PD_ViererEinzel As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PD_Vierer As System.Drawing.Printing.PrintDocument
    Public WithEvents _LabelF_0 As System.Windows.Forms.Label
    Public WithEvents _LabelS_0 As System.Windows.Forms.Label
    Public WithEvents _LabelS_1 As System.Windows.Forms.Label
    Public WithEvents _Mnu_11_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Mnu_11_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Mnu_11_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_30 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_31 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_32 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Mnu_11_3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents Popup_mnu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Popup_mnu1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_CSA As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_20 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Mnu_Sieger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Mnu_Help As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ComboWertung As System.Windows.Forms.ComboBox
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Grid1 and Grid2 are Friend, so code anywhere in the same assembly can reach them, while the
    ''' Public controls are reachable from any assembly.
    ''' </summary>
    Friend WithEvents Grid2 As System.Windows.Forms.DataGridView
    Friend WithEvents Grid1 As System.Windows.Forms.DataGridView
    Friend WithEvents PD_Mannschaft As System.Drawing.Printing.PrintDocument
    Friend WithEvents PD_TagEinzelVW As System.Drawing.Printing.PrintDocument
    Friend WithEvents PD_MannschaftEinzel As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' This handler runs when Timer1 is disposed, which needs Timer1 to be declared WithEvents.
    ''' </summary>
    Private Sub Timer1_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Disposed

    End Sub
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents LabelS_5 As System.Windows.Forms.Label
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The preview dialog shows whichever PrintDocument is assigned to its Document property before
    ''' ShowDialog is called.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    ''' <summary>
    ''' The status strip shows its four labels in the order they sit in its Items collection.
    ''' </summary>
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
End Class
