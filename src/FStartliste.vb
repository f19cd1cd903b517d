' Partial Windows Forms form declaring one label control.
Option Strict Off
Option Explicit On

Partial Friend Class FStartliste
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' WithEvents lets Handles clauses bind this label's events.
	''' </summary>
	Public WithEvents Label1 As System.Windows.Forms.Label
End Class
