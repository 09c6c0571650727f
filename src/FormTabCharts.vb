' Shows charts on three ProEssentials controls that share one position and size (0,31, 751x629)
' under a toolstrip, and exports data to a text file. Which chart control shows depends on its
' Visible flag. cmdHisto runs DispatchCommand, which reads the section key in
' AppState.percorso(12) and calls the matching chart builder. cmdAggrega runs ExportDataToFile,
' which uses the key in AppState.percorso(4) to query a table through AppState.ExecSQL, write its
' rows as tagged text, and then open the file. The Dispose override releases the designer's
' component container, which holds ToolTip1, before calling the base Dispose.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

    Private _isInitialized As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose is in the Finally block so the form is still released if disposing the
        ' component container throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata mediante l'utilizzo di Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTabCharts))
        Me.Pepco1 = New Gigasoft.ProEssentials.Pepco()
        Me.Pesgo1 = New Gigasoft.ProEssentials.Pesgo()
        Me.Pego1 = New Gigasoft.ProEssentials.Pego()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ShortHelp = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.cmdHisto = New System.Windows.Forms.ToolStripButton()
        Me.CmdPie = New System.Windows.Forms.ToolStripButton()
        Me.cmdAggrega = New System.Windows.Forms.ToolStripButton()
        Me.TastoSalva = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pepco1
        '
        Me.Pepco1.Location = New System.Drawing.Point(0, 31)
        Me.Pepco1.Margin = New System.Windows.Forms.Padding(4)
        Me.Pepco1.Name = "Pepco1"
        Me.Pepco1.Size = New System.Drawing.Size(751, 629)
        Me.Pepco1.TabIndex = 16
        Me.Pepco1.Text = "Pepco1"
        Me.ToolTip1.SetToolTip(Me.Pepco1, "Click on legend for show/hide data serie")
        '
        'Pesgo1
        '
        Me.Pesgo1.Location = New System.Drawing.Point(0, 31)
        Me.Pesgo1.Margin = New System.Windows.Forms.Padding(4)
        Me.Pesgo1.Name = "Pesgo1"
        Me.Pesgo1.Size = New System.Drawing.Size(751, 629)
        Me.Pesgo1.TabIndex = 17
        Me.Pesgo1.Text = "Pesgo1"
        '
        'Pego1
        '
        Me.Pego1.Location = New System.Drawing.Point(0, 31)
        Me.Pego1.Margin = New System.Windows.Forms.Padding(4)
        Me.Pego1.Name = "Pego1"
        Me.Pego1.Size = New System.Drawing.Size(751, 629)
        Me.Pego1.TabIndex = 18
        Me.Pego1.Text = "Pego1"
        '
        'ShortHelp
        '
        Me.ShortHelp.BackColor = System.Drawing.Color.Transparent
        Me.ShortHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShortHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShortHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ShortHelp.Location = New System.Drawing.Point(199, 4)
        Me.ShortHelp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ShortHelp.Name = "ShortHelp"
        Me.ShortHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShortHelp.Size = New System.Drawing.Size(500, 19)
        Me.ShortHelp.TabIndex = 19
        Me.ShortHelp.Text = "ShortHelp"
        Me.ShortHelp.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(30, 30)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.cmdHisto, Me.CmdPie, Me.cmdAggrega, Me.TastoSalva})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(742, 37)
        Me.ToolStrip1.TabIndex = 20
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSave.Image = ImageResources.Grafico24
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(34, 34)
        Me.btnSave.Text = "Print"
        '
        'cmdHisto
        '
        Me.cmdHisto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHisto.Image = CType(resources.GetObject("cmdHisto.Image"), System.Drawing.Image)
        Me.cmdHisto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHisto.Name = "cmdHisto"
        Me.cmdHisto.Size = New System.Drawing.Size(34, 34)
        Me.cmdHisto.Text = "Print"
        '
        'CmdPie
        '
        Me.CmdPie.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdPie.Image = CType(resources.GetObject("CmdPie.Image"), System.Drawing.Image)
        Me.CmdPie.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CmdPie.Name = "CmdPie"
        Me.CmdPie.Size = New System.Drawing.Size(34, 34)
        Me.CmdPie.Text = "Print"
        '
        'cmdAggrega
        '
        Me.cmdAggrega.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAggrega.Image = CType(resources.GetObject("cmdAggrega.Image"), System.Drawing.Image)
        Me.cmdAggrega.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAggrega.Name = "cmdAggrega"
        Me.cmdAggrega.Size = New System.Drawing.Size(34, 34)
        Me.cmdAggrega.Text = "Print"
        '
        'TastoSalva
        '
        Me.TastoSalva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TastoSalva.Image = CType(resources.GetObject("TastoSalva.Image"), System.Drawing.Image)
        Me.TastoSalva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TastoSalva.Name = "TastoSalva"
        Me.TastoSalva.Size = New System.Drawing.Size(34, 34)
        Me.TastoSalva.Text = "Print"
        '
        'FormTabCharts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(742, 661)
        Me.Controls.Add(Me.ShortHelp)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Pepco1)
        Me.Controls.Add(Me.Pego1)
        Me.Controls.Add(Me.Pesgo1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 34)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "FormTabCharts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form Charts"
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' All three chart controls overlap exactly, so only the visible one is seen; DispatchCommand
    ''' reads Pego1.Visible to decide whether to rebuild.
    ''' </summary>
    Friend WithEvents Pepco1 As Gigasoft.ProEssentials.Pepco
    Friend WithEvents Pesgo1 As Gigasoft.ProEssentials.Pesgo
    Friend WithEvents Pego1 As Gigasoft.ProEssentials.Pego
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ShortHelp As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdHisto As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdPie As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAggrega As System.Windows.Forms.ToolStripButton
    Friend WithEvents TastoSalva As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Nothing happens, not even the dialog, when the section key in percorso(4) is empty, because
    ''' it names both the suggested file and the queried table.
    ''' </summary>
    Private Sub ExportDataToFile(sender As Object, e As EventArgs) Handles cmdAggrega.Click
        If AppState.percorso(4) = String.Empty Then Return
        Dim fileName As String = "Expert_" & AppState.percorso(4) & ".txt"

        Dim SFD As New SaveFileDialog With {.FileName = fileName, .Filter = "txt files (*.txt)|*.txt", .Title = "SAVE FILE", .InitialDirectory = AppState.DefaultExportFolder}

        ' Cancelling the dialog or ending with an empty name stops the export before any file is
        ' touched.
        If SFD.ShowDialog <> DialogResult.OK Or SFD.FileName = String.Empty Then Return
        Dim nomeFile As String = SFD.FileName

        AppState.UNICODE_CorrectFile(nomeFile)

        Dim objWriter As System.IO.StreamWriter
        ' The writer opens in append mode after UNICODE_CorrectFile has removed an existing file.
        objWriter = New System.IO.StreamWriter(SFD.FileName, True)
        Try
            objWriter.WriteLine("<language>")
            ' The tag uses the suggested name, not the name the user picked in the dialog.
            objWriter.WriteLine("<" & fileName & ">")
            ' The table name is "expert" plus the section key in upper case; a key "abc" queries
            ' expertABC.
            AppState.ProbePath = "select * From expert" & UCase(AppState.percorso(4)) & ""
            ' numExpert is the index of the last row, so an empty result gives -1; the header tag
            ' is then skipped and the loop body never runs.
            Dim tb As DataTable = AppState.ExecSQL(AppState.ProbePath)
            Dim numExpert As Integer = tb.Rows.Count - 1
            objWriter.WriteLine("<main>")
            ' Only the first row's column 0 is written as a tag, in upper case.
            If numExpert >= 0 Then objWriter.WriteLine("<" & UCase(tb.Rows(0)(0)) & ">")
            objWriter.WriteLine("<main>")

            objWriter.WriteLine("<item>")
            objWriter.WriteLine("<item>")
            objWriter.WriteLine("<main>")
            ' With three rows numExpert is 2: rows 0 and 1 each end with a closing item tag, and
            ' row 2 ends right after its caption.
            For i As Integer = 0 To numExpert
                If i <> numExpert Then
                    ' Column 1 is padded to four digits (7 gives "0007"). Chr(13) adds a bare
                    ' carriage return inside the line, and Str puts a leading space before
                    ' non-negative numbers.
                    objWriter.WriteLine(">  " & Format(tb.Rows(i)(1), "0000") & Chr(13) & "   Visible = " & Str(tb.Rows(i)(2)) & Chr(13) & "   Caption = " & tb.Rows(i)(3) & Chr(13) & "</item>")
                Else
                    ' The last row gets no closing item tag.
                    objWriter.WriteLine(">  " & Format(tb.Rows(i)(1), "0000") & Chr(13) & "   Visible = " & Str(tb.Rows(i)(2)) & Chr(13) & "   Caption = " & tb.Rows(i)(3) & "")
                End If
                If i = numExpert Then Exit For
            Next
            objWriter.WriteLine("<item>")
            objWriter.WriteLine("</language>")
        Finally
            ' The writer must be disposed here, flushing and closing the file, before
            ' Process.Start opens it; otherwise the viewer could show a partly written file.
            If Not objWriter Is Nothing Then
                CType(objWriter, IDisposable).Dispose()
            End If
        End Try
        System.Diagnostics.Process.Start(SFD.FileName)
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' A key with no Case of its own falls to Case Else, where only SIGNIF builds a chart, and only
    ''' while Pego1 is hidden.
    ''' </summary>
    Private Sub DispatchCommand(sender As Object, e As EventArgs) Handles cmdHisto.Click

        ' The section key picks which chart builder runs.
        Select Case AppState.percorso(12)
            Case "SPECIFI"
                BuildSubsetChart()

            Case "OPINIONI"
                ' Only the OPINIONI branch changes the window title, using message 34 trimmed and
                ' upper-cased, before building its chart.
                Me.Text = UCase(Trim(AppState.Messages(34)))
                BuildPointChart()

            Case "WORDS"
                BuildChartData()

            ' POSWOR and EVAWOR both go to the same renderer, so any change to RenderTargetChart
            ' affects both sections.
            Case "POSWOR", "EVAWOR"
                RenderTargetChart()

            Case "KWIC"
                BuildRepertoireChart()

            Case "CHI3POV"
                RenderColoredChart()

            Case "CHI3SPE"
                BuildPercentageChart()

            Case Else
                ' While Pego1 is visible no chart is rebuilt, not even for SIGNIF.
                If Me.Pego1.Visible Then

                ElseIf AppState.percorso(12) = "SIGNIF" Then
                    LoadSignificanceChart()
                End If

        End Select

    End Sub

End Class
