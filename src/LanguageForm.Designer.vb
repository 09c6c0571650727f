<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LanguageForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanguageForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExitLabel = New System.Windows.Forms.Label()
        Me.PromptLabel = New System.Windows.Forms.Label()
        Me.LanguagePanel = New System.Windows.Forms.Panel()
        Me.EspLabel = New System.Windows.Forms.Label()
        Me.FraLabel = New System.Windows.Forms.Label()
        Me.ItaLabel = New System.Windows.Forms.Label()
        Me.EngLabel = New System.Windows.Forms.Label()
        Me.rbESP = New System.Windows.Forms.RadioButton()
        Me.rbFRA = New System.Windows.Forms.RadioButton()
        Me.rbITA = New System.Windows.Forms.RadioButton()
        Me.rbENG = New System.Windows.Forms.RadioButton()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.LanguagePanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitLabel
        '
        Me.ExitLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExitLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitLabel.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ExitLabel.ForeColor = System.Drawing.Color.White
        Me.ExitLabel.Location = New System.Drawing.Point(638, 501)
        Me.ExitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ExitLabel.Name = "ExitLabel"
        Me.ExitLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitLabel.Size = New System.Drawing.Size(62, 25)
        Me.ExitLabel.TabIndex = 9
        Me.ExitLabel.Text = "Exit"
        Me.ExitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ExitLabel.Visible = False
        '
        'PromptLabel
        '
        Me.PromptLabel.BackColor = System.Drawing.Color.Transparent
        Me.PromptLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.PromptLabel.Font = New System.Drawing.Font("Trebuchet MS", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PromptLabel.ForeColor = System.Drawing.Color.White
        Me.PromptLabel.Location = New System.Drawing.Point(12, 347)
        Me.PromptLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PromptLabel.Name = "PromptLabel"
        Me.PromptLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PromptLabel.Size = New System.Drawing.Size(328, 20)
        Me.PromptLabel.TabIndex = 11
        Me.PromptLabel.Text = "Language"
        Me.PromptLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LanguagePanel
        '
        Me.LanguagePanel.BackColor = System.Drawing.Color.Black
        Me.LanguagePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LanguagePanel.Controls.Add(Me.EspLabel)
        Me.LanguagePanel.Controls.Add(Me.FraLabel)
        Me.LanguagePanel.Controls.Add(Me.ItaLabel)
        Me.LanguagePanel.Controls.Add(Me.EngLabel)
        Me.LanguagePanel.Controls.Add(Me.rbESP)
        Me.LanguagePanel.Controls.Add(Me.rbFRA)
        Me.LanguagePanel.Controls.Add(Me.rbITA)
        Me.LanguagePanel.Controls.Add(Me.rbENG)
        Me.LanguagePanel.Controls.Add(Me.PromptLabel)
        Me.LanguagePanel.Controls.Add(Me.ExitLabel)
        Me.LanguagePanel.Controls.Add(Me.LogoPictureBox)
        Me.LanguagePanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LanguagePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanguagePanel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LanguagePanel.Location = New System.Drawing.Point(0, 0)
        Me.LanguagePanel.Margin = New System.Windows.Forms.Padding(4)
        Me.LanguagePanel.Name = "LanguagePanel"
        Me.LanguagePanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LanguagePanel.Size = New System.Drawing.Size(774, 399)
        Me.LanguagePanel.TabIndex = 0
        Me.LanguagePanel.TabStop = True
        '
        'EspLabel
        '
        Me.EspLabel.BackColor = System.Drawing.Color.Transparent
        Me.EspLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EspLabel.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EspLabel.ForeColor = System.Drawing.Color.White
        Me.EspLabel.Location = New System.Drawing.Point(448, 345)
        Me.EspLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EspLabel.Name = "EspLabel"
        Me.EspLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EspLabel.Size = New System.Drawing.Size(80, 25)
        Me.EspLabel.TabIndex = 7
        Me.EspLabel.Text = "ESPAÑOL"
        Me.EspLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FraLabel
        '
        Me.FraLabel.BackColor = System.Drawing.Color.Transparent
        Me.FraLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FraLabel.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraLabel.ForeColor = System.Drawing.Color.White
        Me.FraLabel.Location = New System.Drawing.Point(530, 345)
        Me.FraLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FraLabel.Name = "FraLabel"
        Me.FraLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraLabel.Size = New System.Drawing.Size(80, 25)
        Me.FraLabel.TabIndex = 6
        Me.FraLabel.Text = "FRANÇAIS"
        Me.FraLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ItaLabel
        '
        Me.ItaLabel.BackColor = System.Drawing.Color.Transparent
        Me.ItaLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItaLabel.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItaLabel.ForeColor = System.Drawing.Color.White
        Me.ItaLabel.Location = New System.Drawing.Point(609, 345)
        Me.ItaLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ItaLabel.Name = "ItaLabel"
        Me.ItaLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ItaLabel.Size = New System.Drawing.Size(80, 25)
        Me.ItaLabel.TabIndex = 5
        Me.ItaLabel.Text = "ITALIANO"
        Me.ItaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'EngLabel
        '
        Me.EngLabel.BackColor = System.Drawing.Color.Transparent
        Me.EngLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EngLabel.Font = New System.Drawing.Font("Trebuchet MS", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EngLabel.ForeColor = System.Drawing.Color.White
        Me.EngLabel.Location = New System.Drawing.Point(371, 345)
        Me.EngLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EngLabel.Name = "EngLabel"
        Me.EngLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EngLabel.Size = New System.Drawing.Size(70, 25)
        Me.EngLabel.TabIndex = 4
        Me.EngLabel.Text = "ENGLISH"
        Me.EngLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbESP
        '
        Me.rbESP.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbESP.Image = CType(resources.GetObject("rbESP.Image"), System.Drawing.Image)
        Me.rbESP.Location = New System.Drawing.Point(450, 289)
        Me.rbESP.Margin = New System.Windows.Forms.Padding(4)
        Me.rbESP.Name = "rbESP"
        Me.rbESP.Size = New System.Drawing.Size(74, 96)
        Me.rbESP.TabIndex = 27
        Me.rbESP.Text = "ESP"
        Me.rbESP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbESP.UseVisualStyleBackColor = True
        '
        'rbFRA
        '
        Me.rbFRA.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbFRA.Image = CType(resources.GetObject("rbFRA.Image"), System.Drawing.Image)
        Me.rbFRA.Location = New System.Drawing.Point(532, 289)
        Me.rbFRA.Margin = New System.Windows.Forms.Padding(4)
        Me.rbFRA.Name = "rbFRA"
        Me.rbFRA.Size = New System.Drawing.Size(74, 96)
        Me.rbFRA.TabIndex = 26
        Me.rbFRA.Text = "FRA"
        Me.rbFRA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbFRA.UseVisualStyleBackColor = True
        '
        'rbITA
        '
        Me.rbITA.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbITA.Image = CType(resources.GetObject("rbITA.Image"), System.Drawing.Image)
        Me.rbITA.Location = New System.Drawing.Point(613, 289)
        Me.rbITA.Margin = New System.Windows.Forms.Padding(4)
        Me.rbITA.Name = "rbITA"
        Me.rbITA.Size = New System.Drawing.Size(74, 96)
        Me.rbITA.TabIndex = 25
        Me.rbITA.Text = "ITA"
        Me.rbITA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbITA.UseVisualStyleBackColor = True
        '
        'rbENG
        '
        Me.rbENG.BackColor = System.Drawing.Color.Black
        Me.rbENG.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbENG.Image = CType(resources.GetObject("rbENG.Image"), System.Drawing.Image)
        Me.rbENG.Location = New System.Drawing.Point(369, 289)
        Me.rbENG.Margin = New System.Windows.Forms.Padding(4)
        Me.rbENG.Name = "rbENG"
        Me.rbENG.Size = New System.Drawing.Size(74, 96)
        Me.rbENG.TabIndex = 24
        Me.rbENG.Text = "ENG"
        Me.rbENG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbENG.UseVisualStyleBackColor = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(772, 397)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 15
        Me.LogoPictureBox.TabStop = False
        '
        'LanguageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(774, 399)
        Me.Controls.Add(Me.LanguagePanel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(136, 96)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LanguageForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select language..."
        Me.LanguagePanel.ResumeLayout(False)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public HelpToolTip As ToolTip
    Public WithEvents ExitLabel As Label
    Public WithEvents PromptLabel As Label
    Public WithEvents LanguagePanel As Panel
    Public WithEvents EngLabel As Label
    Public WithEvents EspLabel As Label
    Public WithEvents FraLabel As Label
    Public WithEvents ItaLabel As Label
    Friend WithEvents LogoPictureBox As PictureBox
    Private WithEvents rbESP As RadioButton
    Private WithEvents rbFRA As RadioButton
    Private WithEvents rbITA As RadioButton
    Private WithEvents rbENG As RadioButton
End Class
