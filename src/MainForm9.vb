' Declares WithEvents control fields on a Windows form, so Handles clauses in this class can
' attach event handlers to them.
Option Explicit On
Imports System.Data.OleDb
Imports sdt = System.Drawing.Text
Imports Gigasoft.ProEssentials

Partial Class MainForm9
    Inherits Form

    Protected WithEvents _toolStripTextBox As ToolStripTextBox
    Public WithEvents _vTestFrame As GroupBox
    Public WithEvents _factorComboBox As ComboBox
    Public WithEvents _bothButton As Button
    Public WithEvents _vTestComboBox As ComboBox
    ''' <summary>
    ''' Private, unlike the other fields, so only this class's own code can reach this button.
    ''' </summary>
    Private WithEvents _button3d As Nevron.UI.WinForm.Controls.NButton
End Class
