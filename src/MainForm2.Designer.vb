<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents FirstOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOption As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdOption As System.Windows.Forms.RadioButton
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ProgressIndicator As System.Windows.Forms.ProgressBar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.FirstOption = New System.Windows.Forms.RadioButton()
        Me.SecondOption = New System.Windows.Forms.RadioButton()
        Me.ThirdOption = New System.Windows.Forms.RadioButton()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ProgressIndicator = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 9)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(396, 20)
        Me.HeaderLabel.TabIndex = 0
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(12, 33)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(396, 36)
        Me.MessageLabel.TabIndex = 1
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(12, 71)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(396, 20)
        Me.InfoLabel.TabIndex = 2
        '
        'FirstOption
        '
        Me.FirstOption.Location = New System.Drawing.Point(24, 95)
        Me.FirstOption.Name = "FirstOption"
        Me.FirstOption.Size = New System.Drawing.Size(384, 22)
        Me.FirstOption.TabIndex = 3
        Me.FirstOption.TabStop = False
        '
        'SecondOption
        '
        Me.SecondOption.Location = New System.Drawing.Point(24, 119)
        Me.SecondOption.Name = "SecondOption"
        Me.SecondOption.Size = New System.Drawing.Size(384, 22)
        Me.SecondOption.TabIndex = 4
        Me.SecondOption.TabStop = False
        '
        'ThirdOption
        '
        Me.ThirdOption.Location = New System.Drawing.Point(24, 143)
        Me.ThirdOption.Name = "ThirdOption"
        Me.ThirdOption.Size = New System.Drawing.Size(384, 22)
        Me.ThirdOption.TabIndex = 5
        Me.ThirdOption.TabStop = False
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(318, 171)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(90, 26)
        Me.OkButton.TabIndex = 6
        Me.OkButton.Text = "OK"
        '
        'ProgressIndicator
        '
        Me.ProgressIndicator.Location = New System.Drawing.Point(12, 174)
        Me.ProgressIndicator.Name = "ProgressIndicator"
        Me.ProgressIndicator.Size = New System.Drawing.Size(294, 20)
        Me.ProgressIndicator.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressIndicator.TabIndex = 7
        '
        'MainForm2
        '
        Me.AcceptButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(420, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.FirstOption)
        Me.Controls.Add(Me.SecondOption)
        Me.Controls.Add(Me.ThirdOption)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ProgressIndicator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MainForm2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
