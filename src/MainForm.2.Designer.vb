Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private WithEvents ActionButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents GalleryImages As System.Windows.Forms.ImageList
    Friend WithEvents GalleryItem01 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem02 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem03 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem04 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem05 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem06 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem07 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem08 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem09 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem15 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem16 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem17 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem18 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem19 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem20 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem21 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem22 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem23 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem24 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem25 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem27 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem28 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem29 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem31 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem32 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem33 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem34 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem35 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem36 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem37 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem38 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem39 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem40 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem41 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem42 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem43 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItem44 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents HostPanel As System.Windows.Forms.Panel
    Public WithEvents GalleryPanel As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents GalleryItem45 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

End Class
