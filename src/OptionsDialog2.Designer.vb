<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog2
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public HintTip As System.Windows.Forms.ToolTip
    Public WithEvents ComboInput As System.Windows.Forms.ComboBox
    Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents TastoAbilita As System.Windows.Forms.Button
    Public WithEvents Annulla As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsDialog2))
        Me.HintTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TastoAbilita = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.ComboInput = New System.Windows.Forms.ComboBox()
        Me._Option1_0 = New System.Windows.Forms.RadioButton()
        Me._Option1_1 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'TastoAbilita
        '
        Me.TastoAbilita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TastoAbilita.Cursor = System.Windows.Forms.Cursors.Default
        Me.TastoAbilita.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TastoAbilita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TastoAbilita.Image = CType(resources.GetObject(StringTable2.GetString(858400994)), System.Drawing.Image)
        Me.TastoAbilita.Location = New System.Drawing.Point(475, 60)
        Me.TastoAbilita.Name = StringTable2.GetString(858401019)
        Me.TastoAbilita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TastoAbilita.Size = New System.Drawing.Size(38, 37)
        Me.TastoAbilita.TabIndex = 61
        Me.TastoAbilita.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TastoAbilita.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.AliceBlue
        Me.Annulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.Annulla.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Annulla.Image = CType(resources.GetObject(StringTable2.GetString(858742099)), System.Drawing.Image)
        Me.Annulla.Location = New System.Drawing.Point(475, 13)
        Me.Annulla.Name = StringTable2.GetString(858260122)
        Me.Annulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Annulla.Size = New System.Drawing.Size(37, 37)
        Me.Annulla.TabIndex = 60
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'ComboInput
        '
        Me.ComboInput.BackColor = System.Drawing.SystemColors.Window
        Me.ComboInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboInput.Location = New System.Drawing.Point(414, 69)
        Me.ComboInput.Name = StringTable2.GetString(858338291)
        Me.ComboInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboInput.Size = New System.Drawing.Size(55, 21)
        Me.ComboInput.TabIndex = 3
        Me.ComboInput.Visible = False
        '
        '_Option1_0
        '
        Me._Option1_0.AutoSize = True
        Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Option1_0.Location = New System.Drawing.Point(22, 30)
        Me._Option1_0.Name = StringTable2.GetString(858335653)
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(82, 18)
        Me._Option1_0.TabIndex = 10
        Me._Option1_0.Text = StringTable2.GetString(858335674)
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.AutoSize = True
        Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_1.Checked = True
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Font = New System.Drawing.Font(StringTable2.GetString(858400784), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Option1_1.Location = New System.Drawing.Point(22, 73)
        Me._Option1_1.Name = StringTable2.GetString(858335694)
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(82, 18)
        Me._Option1_1.TabIndex = 11
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = StringTable2.GetString(858335674)
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        'OptionsDialog2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(536, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.TastoAbilita)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me._Option1_1)
        Me.Controls.Add(Me._Option1_0)
        Me.Controls.Add(Me.ComboInput)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable2.GetString(858743458)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable2.GetString(858743478)
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
