Partial Class Form3Dbubble
    Inherits System.Windows.Forms.Form

    Private WithEvents XYPlaneValueNumericUpDown As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents NNumericUpDown3 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents NGroupYZ As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents YZPlaneValueNumericUpDown As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents NNumericUpDown6 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents NLabelVis As Nevron.UI.WinForm.Controls.NGroupBox
    Private WithEvents NNumericUpDown4 As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents NNumericUpDownMaxBub As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents NNumericUpDownMinBub As Nevron.UI.WinForm.Controls.NNumericUpDown
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents buttonChangeData As Nevron.UI.WinForm.Controls.NButton
End Class
