<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm4
    Inherits System.Windows.Forms.Form

    ' Esegue l'override del metodo Dispose della classe di base per eseguire la pulitura da un componente.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents SaveColorDialog As System.Windows.Forms.ColorDialog
    Public WithEvents SavePrintDialog As System.Windows.Forms.PrintDialog
    Public WithEvents AnalysisButton As System.Windows.Forms.Button
    Public WithEvents RestoreButton As System.Windows.Forms.Button
    Public WithEvents CoordinateButton As System.Windows.Forms.Button
    Public WithEvents SaveFontDialog As System.Windows.Forms.FontDialog
    Public WithEvents ImageList As System.Windows.Forms.ImageList
    Public WithEvents ClearButton As System.Windows.Forms.Button
    Public WithEvents Esci As System.Windows.Forms.Button
    Public WithEvents SaveNameDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents ToolTipHelper As System.Windows.Forms.ToolTip
    Public WithEvents OpenNameDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents InstructionsLabel As System.Windows.Forms.Label
    Friend WithEvents KeyPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm4))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SaveColorDialog = New System.Windows.Forms.ColorDialog()
        Me.SavePrintDialog = New System.Windows.Forms.PrintDialog()
        Me.AnalysisButton = New System.Windows.Forms.Button()
        Me.RestoreButton = New System.Windows.Forms.Button()
        Me.CoordinateButton = New System.Windows.Forms.Button()
        Me.SaveFontDialog = New System.Windows.Forms.FontDialog()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.Esci = New System.Windows.Forms.Button()
        Me.SaveNameDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenNameDialog = New System.Windows.Forms.OpenFileDialog()
        Me.InstructionsLabel = New System.Windows.Forms.Label()
        Me.KeyPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.KeyPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AnalysisButton
        '
        Me.AnalysisButton.BackColor = System.Drawing.SystemColors.Control
        Me.AnalysisButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AnalysisButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalysisButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AnalysisButton.Location = New System.Drawing.Point(5, 509)
        Me.AnalysisButton.Name = StringTable2.awk(858306657)
        Me.AnalysisButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AnalysisButton.Size = New System.Drawing.Size(193, 19)
        Me.AnalysisButton.TabIndex = 13
        Me.AnalysisButton.Text = StringTable2.awk(858527753)
        Me.AnalysisButton.UseVisualStyleBackColor = False
        '
        'RestoreButton
        '
        Me.RestoreButton.BackColor = System.Drawing.SystemColors.Control
        Me.RestoreButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.RestoreButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestoreButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RestoreButton.Location = New System.Drawing.Point(206, 528)
        Me.RestoreButton.Name = StringTable2.awk(858527969)
        Me.RestoreButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RestoreButton.Size = New System.Drawing.Size(193, 19)
        Me.RestoreButton.TabIndex = 12
        Me.RestoreButton.Text = StringTable2.awk(858527990)
        Me.RestoreButton.UseVisualStyleBackColor = False
        '
        'CoordinateButton
        '
        Me.CoordinateButton.BackColor = System.Drawing.SystemColors.Control
        Me.CoordinateButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CoordinateButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoordinateButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CoordinateButton.Location = New System.Drawing.Point(5, 529)
        Me.CoordinateButton.Name = StringTable2.awk(858527963)
        Me.CoordinateButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CoordinateButton.Size = New System.Drawing.Size(193, 19)
        Me.CoordinateButton.TabIndex = 11
        Me.CoordinateButton.Text = StringTable2.awk(858527919)
        Me.CoordinateButton.UseVisualStyleBackColor = False
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject(StringTable2.awk(858400547)), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList.Images.SetKeyName(0, String.Empty)
        Me.ImageList.Images.SetKeyName(1, String.Empty)
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClearButton.Font = New System.Drawing.Font(StringTable2.awk(858400784), 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClearButton.Location = New System.Drawing.Point(206, 509)
        Me.ClearButton.Name = StringTable2.awk(858749498)
        Me.ClearButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClearButton.Size = New System.Drawing.Size(193, 19)
        Me.ClearButton.TabIndex = 10
        Me.ClearButton.Text = StringTable2.awk(858527876)
        Me.ClearButton.UseVisualStyleBackColor = False
        '
        'Esci
        '
        Me.Esci.BackColor = System.Drawing.SystemColors.Control
        Me.Esci.Cursor = System.Windows.Forms.Cursors.Default
        Me.Esci.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Esci.Image = CType(resources.GetObject(StringTable2.awk(858749696)), System.Drawing.Image)
        Me.Esci.Location = New System.Drawing.Point(403, 510)
        Me.Esci.Name = StringTable2.awk(858749713)
        Me.Esci.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Esci.Size = New System.Drawing.Size(37, 37)
        Me.Esci.TabIndex = 8
        Me.Esci.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Esci.UseVisualStyleBackColor = False
        '
        'InstructionsLabel
        '
        Me.InstructionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.InstructionsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.InstructionsLabel.Font = New System.Drawing.Font(StringTable2.awk(858400784), 8.25!, System.Drawing.FontStyle.Bold)
        Me.InstructionsLabel.ForeColor = System.Drawing.Color.Black
        Me.InstructionsLabel.Location = New System.Drawing.Point(12, 9)
        Me.InstructionsLabel.Name = StringTable2.awk(858721285)
        Me.InstructionsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InstructionsLabel.Size = New System.Drawing.Size(432, 21)
        Me.InstructionsLabel.TabIndex = 7
        Me.InstructionsLabel.Text = StringTable2.awk(858749856)
        Me.InstructionsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KeyPanel
        '
        Me.KeyPanel.ColumnCount = 1
        Me.KeyPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.KeyPanel.Controls.Add(Me.DataGrid, 0, 0)
        Me.KeyPanel.Location = New System.Drawing.Point(4, 33)
        Me.KeyPanel.Name = StringTable2.awk(858422542)
        Me.KeyPanel.RowCount = 1
        Me.KeyPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.KeyPanel.Size = New System.Drawing.Size(435, 470)
        Me.KeyPanel.TabIndex = 14
        '
        'DataGrid
        '
        Me.DataGrid.AllowDrop = True
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AllowUserToResizeRows = False
        Me.DataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EnableHeadersVisualStyles = False
        Me.DataGrid.Location = New System.Drawing.Point(3, 3)
        Me.DataGrid.MultiSelect = False
        Me.DataGrid.Name = StringTable2.awk(858394633)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGrid.RowHeadersWidth = 25
        Me.DataGrid.Size = New System.Drawing.Size(429, 464)
        Me.DataGrid.TabIndex = 0
        '
        'MainForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(445, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.KeyPanel)
        Me.Controls.Add(Me.AnalysisButton)
        Me.Controls.Add(Me.RestoreButton)
        Me.Controls.Add(Me.CoordinateButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.Esci)
        Me.Controls.Add(Me.InstructionsLabel)
        Me.Font = New System.Drawing.Font(StringTable2.awk(858400784), 9.75!, System.Drawing.FontStyle.Bold)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable2.awk(858527903)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable2.awk(858528626)
        Me.TopMost = True
        Me.KeyPanel.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
