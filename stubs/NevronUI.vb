' Stands in for Nevron User Interface for .NET (Nevron.UI, Nevron.UI.WinForm.Controls, Nevron.GraphicsCore,
' Nevron licensing), which no registry here serves. Only the types and members that src/ uses: the controls
' are the nearest Windows Forms controls, the designer's style settings are kept and not drawn.

Namespace Nevron

    ''' <summary>The library's own licence key: taken, never checked.</summary>
    Public Class NLicense
        Public Sub New(ByVal key As String)
        End Sub
    End Class

    Public Class NLicenseManager
        Public Shared ReadOnly Property Instance As New NLicenseManager()
        Public Property LockLicense As Boolean

        Public Sub SetLicense(ByVal license As NLicense)
        End Sub
    End Class

End Namespace

Namespace Nevron.GraphicsCore

    Public Structure NSize
        Public Width, Height As Single

        Public Sub New(ByVal width As Single, ByVal height As Single)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

End Namespace

Namespace Nevron.UI

    Public Enum BorderStyle3D
        Raised
        [Single]
        SingleFrame
        Sunken
    End Enum

    Public Enum ScrollVisibility
        [Auto]
        VisibleAuto
    End Enum

    Public Enum ImageTextRelation
        Horizontal
    End Enum

    Public Structure NPadding
        Public Left, Top, Right, Bottom As Integer

        Public Sub New(ByVal all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
    End Structure

    Public Class NTickInfo
        Public Sub New(ByVal first As Integer, ByVal second As Integer, ByVal style As TickStyle)
        End Sub
    End Class

    Public Class NMouseInputElement
        Public Property TooltipText As String
    End Class

    Public Class NImageAndTextItem
        Inherits NMouseInputElement
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ImageList As ImageList
        Public Property ImageSize As Nevron.GraphicsCore.NSize
        Public Property ImageSourceRect As Rectangle
        Public Property Padding As NPadding
        Public Property ImageTextRelation As ImageTextRelation
        Public Property ImageAlign As ContentAlignment
        Public Property ContentAlign As ContentAlignment

        ''' <summary>The image list's picture when one is set for ImageIndex, else Image.</summary>
        Friend Function ShownImage() As Image
            If ImageList IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < ImageList.Images.Count Then Return ImageList.Images(ImageIndex)
            Return Image
        End Function
    End Class

End Namespace

Namespace Nevron.UI.WinForm.Controls

    Public Enum ColorScheme
        [Default]
        WindowsXP
    End Enum

    Public Enum GalleryPanelLayout
        [Default]
        OneRow
    End Enum

    Public Enum PaletteInheritance
        None
    End Enum

    ''' <summary>
    ''' The forms' dispatchers each test their own name for an item entering the selection
    ''' (ItemAdded, Select, Selected): the three are one change here.
    ''' </summary>
    Public Enum GalleryItemSelectionChange
        Selected
        [Select] = Selected
        ItemAdded = Selected
    End Enum

    Public Class NBorder
        Public Property BaseColor As Color
        Public Property Style As BorderStyle3D
    End Class

    Public Class NPalette
        Public Property Scheme As ColorScheme
        Public Property Border As Color
        Public Property Caption As Color
        Public Property CheckedDark As Color
        Public Property CheckedLight As Color
        Public Property Control As Color
        Public Property ControlBorder As Color
        Public Property ControlDark As Color
        Public Property ControlLight As Color
        Public Property Highlight As Color
        Public Property HighlightDark As Color
        Public Property HighlightLight As Color
        Public Property HighlightText As Color
        Public Property PressedDark As Color
        Public Property PressedLight As Color
        Public Property SelectedBorder As Color
        Public Property UseThemes As Boolean
        Public Property Window As Color
    End Class

    Public Class NButton
        Inherits Button
        Public ReadOnly Property Border As New NBorder()
    End Class

    Public Class NComboBox
        Inherits ComboBox
        Public ReadOnly Property ListProperties As New NListProperties()

        Public Class NListProperties
            Public Property CheckBoxDataMember As String
            Public Property DataSource As Object
            Public Property DisplayMember As String
        End Class
    End Class

    Public Class NNumericUpDown
        Inherits NumericUpDown
    End Class

    Public Class NGroupBox
        Inherits GroupBox
        Public Property ImageIndex As Integer = -1
    End Class

    Public Class NProgressBar
        Inherits ProgressBar
        Public ReadOnly Property Border As New NBorder()
        Public ReadOnly Property Palette As New NPalette()
        Public Property PaletteInheritance As PaletteInheritance
        Public ReadOnly Property Properties As NProgressProperties

        Public Sub New()
            Properties = New NProgressProperties(Me)
        End Sub

        Public Class NProgressProperties
            Private ReadOnly _bar As ProgressBar
            Public Property Segments As Boolean
            Public Property ShowText As Boolean
            Public Property Text As String

            Friend Sub New(ByVal bar As ProgressBar)
                _bar = bar
            End Sub

            Public Property Value As Integer
                Get
                    Return _bar.Value
                End Get
                Set(ByVal value As Integer)
                    _bar.Value = value
                End Set
            End Property
        End Class
    End Class

    Public Class NTrackBar
        Inherits TrackBar
        Public ReadOnly Property TrackBarElement As NTrackBarElement
        Public ReadOnly Property Palette As New NPalette()

        Public Sub New()
            TrackBarElement = New NTrackBarElement(Me)
        End Sub

        Public Class NTrackBarElement
            Private ReadOnly _bar As TrackBar
            Public Property TickInfo As Nevron.UI.NTickInfo

            Friend Sub New(ByVal bar As TrackBar)
                _bar = bar
            End Sub

            Public Property Maximum As Integer
                Get
                    Return _bar.Maximum
                End Get
                Set(ByVal value As Integer)
                    _bar.Maximum = value
                End Set
            End Property

            Public Property Value As Integer
                Get
                    Return _bar.Value
                End Get
                Set(ByVal value As Integer)
                    _bar.Value = value
                End Set
            End Property
        End Class
    End Class

    Public Class NRichTextLabel
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize
        Public ReadOnly Property Item As New Nevron.UI.NImageAndTextItem()
        Public ReadOnly Property FillInfo As New NFillInfo()
        Public ReadOnly Property StrokeInfo As New NStrokeInfo()

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Class NFillInfo
            Public Property Gradient1 As Color
            Public Property Gradient2 As Color
            Public Property GradientAngle As Single
            Public Property SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
        End Class

        Public Class NStrokeInfo
            Public Property Color As Color
            Public Property PenWidth As Single
            Public Property Rounding As Single
        End Class
    End Class

    ''' <summary>A text box with a browse button that puts the chosen file's path in Text.</summary>
    Public Class NFileLookup
        Inherits TextBox
        Public Property FileFilter As String
        Public Property Title As String

        Public Sub New()
            Dim browseButton As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 24, .Cursor = Cursors.Default}
            AddHandler browseButton.Click, AddressOf Browse
            Controls.Add(browseButton)
        End Sub

        Private Sub Browse(ByVal sender As Object, ByVal e As EventArgs)
            Using dialog As New OpenFileDialog With {.Filter = FileFilter, .Title = Title}
                If dialog.ShowDialog(Me) = DialogResult.OK Then Text = dialog.FileName
            End Using
        End Sub
    End Class

    Public Class NTabPage
        Inherits TabPage
    End Class

    ''' <summary>Draws the tabs through its Renderer when one is set.</summary>
    Public Class NTabControl
        Inherits TabControl
        Private _renderer As NTabControlRenderer
        Private _hovered As Integer = -1

        Public Property Renderer As NTabControlRenderer
            Get
                Return _renderer
            End Get
            Set(ByVal value As NTabControlRenderer)
                _renderer = value
                DrawMode = If(value Is Nothing, TabDrawMode.Normal, TabDrawMode.OwnerDrawFixed)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            MyBase.OnDrawItem(e)
            If _renderer Is Nothing Then Return
            _renderer.DrawTab(e.Graphics, e.Bounds, e.Index = SelectedIndex, e.Index = _hovered)
            TextRenderer.DrawText(e.Graphics, TabPages(e.Index).Text, Font, e.Bounds, ForeColor)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hovered As Integer = -1
            For i As Integer = 0 To TabCount - 1
                If GetTabRect(i).Contains(e.Location) Then hovered = i
            Next
            If hovered <> _hovered Then _hovered = hovered : Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hovered = -1 : Invalidate()
        End Sub
    End Class

    ''' <summary>Paints one tab of an NTabControl; project classes override the Draw methods.</summary>
    Public Class NTabControlRenderer
        Protected m_Tab As New TabState()
        Protected m_TabBounds As Rectangle
        Protected Brush As New System.Drawing.SolidBrush(SystemColors.Control)
        Protected Pen As New System.Drawing.Pen(SystemColors.ControlDark)

        Public Class TabState
            Public Property Selected As Boolean
            Public Property Hovered As Boolean
        End Class

        Public Sub New(ByVal tabControl As NTabControl)
        End Sub

        Friend Sub DrawTab(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal selected As Boolean, ByVal hovered As Boolean)
            m_Tab.Selected = selected : m_Tab.Hovered = hovered : m_TabBounds = bounds
            DrawTabBackground(g)
            DrawTabBorder(g)
        End Sub

        Protected Overridable Sub DrawTabBackground(ByVal g As Graphics)
            Brush.Color = If(m_Tab.Selected, SystemColors.Window, SystemColors.Control)
            g.FillRectangle(Brush, m_TabBounds)
        End Sub

        Protected Overridable Sub DrawTabWinDefBackground(ByVal g As Graphics)
            DrawTabBackground(g)
        End Sub

        Protected Overridable Sub DrawTabBorder(ByVal g As Graphics)
            g.DrawRectangle(Pen, m_TabBounds)
        End Sub
    End Class

    ''' <summary>One picture of a gallery panel; its Index is its place in the panel's Items.</summary>
    Public Class NGalleryItem
        Friend Owner As NGalleryPanel
        Private _selected As Boolean

        Public ReadOnly Property Label As New Nevron.UI.NImageAndTextItem()

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.Items.IndexOf(Me))
            End Get
        End Property

        ''' <summary>Setting it marks the item (only one per panel) and raises no event.</summary>
        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                _selected = value
                If Owner Is Nothing Then Return
                If value Then
                    For Each other As NGalleryItem In Owner.Items
                        If other IsNot Me Then other._selected = False
                    Next
                End If
                Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class NGalleryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of NGalleryItem)
        Private ReadOnly _panel As NGalleryPanel

        Friend Sub New(ByVal panel As NGalleryPanel)
            _panel = panel
        End Sub

        Public Sub AddRange(ByVal items As NGalleryItem())
            For Each item As NGalleryItem In items
                Add(item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As NGalleryItem)
            MyBase.InsertItem(index, item)
            item.Owner = _panel
            _panel.UpdateLayout()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim item As NGalleryItem = Me(index)
            item.Selected = False
            item.Owner = Nothing
            MyBase.RemoveItem(index)
            _panel.UpdateLayout()
        End Sub
    End Class

    Public Class NGalleryItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As NGalleryItem

        Public Sub New(ByVal item As NGalleryItem)
            Me.Item = item
        End Sub
    End Class

    Public Class NGalleryItemSelectionChangedEventArgs
        Inherits NGalleryItemEventArgs
        Public ReadOnly Property Change As GalleryItemSelectionChange

        Public Sub New(ByVal item As NGalleryItem, ByVal change As GalleryItemSelectionChange)
            MyBase.New(item)
            Me.Change = change
        End Sub
    End Class

    Public Class NTooltipInfo
        Public Property InitialDelay As Integer = 500
    End Class

    ''' <summary>
    ''' Shows its items' pictures in rows of ItemSize cells, scrolling down. A click on an item
    ''' selects it and raises SelectionChanged, also when it was selected already, so that each
    ''' click runs the item's action.
    ''' </summary>
    Public Class NGalleryPanel
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize
        Private ReadOnly _tip As New ToolTip()
        Private _tipItem As NGalleryItem

        Public Event SelectionChanged As EventHandler(Of NGalleryItemSelectionChangedEventArgs)

        Public ReadOnly Property Items As NGalleryItemCollection
        Public Property ItemLayout As GalleryPanelLayout
        Public Property ItemSize As Nevron.GraphicsCore.NSize
        Public ReadOnly Property Palette As New NPalette()
        Public ReadOnly Property TooltipInfo As New NTooltipInfo()
        Public Property VScrollVisibility As Nevron.UI.ScrollVisibility

        Public Sub New()
            Items = New NGalleryItemCollection(Me)
            AutoScroll = True
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            UpdateLayout()
        End Sub

        Private Function ItemBounds(ByVal index As Integer) As Rectangle
            Dim w As Integer = Math.Max(1, CInt(ItemSize.Width)), h As Integer = Math.Max(1, CInt(ItemSize.Height))
            Dim columns As Integer = Math.Max(1, ClientSize.Width \ w)
            Return New Rectangle((index Mod columns) * w + AutoScrollPosition.X, (index \ columns) * h + AutoScrollPosition.Y, w, h)
        End Function

        Private Function ItemAt(ByVal p As Point) As NGalleryItem
            For i As Integer = 0 To Items.Count - 1
                If ItemBounds(i).Contains(p) Then Return Items(i)
            Next
            Return Nothing
        End Function

        Friend Sub UpdateLayout()
            AutoScrollMinSize = If(Items.Count = 0, Size.Empty, New Size(0, ItemBounds(Items.Count - 1).Bottom - AutoScrollPosition.Y))
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateLayout()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For i As Integer = 0 To Items.Count - 1
                Dim cell As Rectangle = ItemBounds(i)
                Dim label As Nevron.UI.NImageAndTextItem = Items(i).Label
                If Items(i).Selected Then e.Graphics.FillRectangle(SystemBrushes.Highlight, cell)
                Dim picture As Image = label.ShownImage()
                If picture IsNot Nothing Then
                    e.Graphics.DrawImage(picture, Rectangle.FromLTRB(cell.Left + label.Padding.Left, cell.Top + label.Padding.Top, cell.Right - label.Padding.Right, cell.Bottom - label.Padding.Bottom))
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item As NGalleryItem = ItemAt(e.Location)
            If item Is Nothing Then Return
            item.Selected = True
            RaiseEvent SelectionChanged(Me, New NGalleryItemSelectionChangedEventArgs(item, GalleryItemSelectionChange.Selected))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim item As NGalleryItem = ItemAt(e.Location)
            If item Is _tipItem Then Return
            _tipItem = item
            _tip.InitialDelay = TooltipInfo.InitialDelay
            _tip.SetToolTip(Me, If(item Is Nothing, Nothing, item.Label.TooltipText))
        End Sub
    End Class

End Namespace
