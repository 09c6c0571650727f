' Declares the form's labels, buttons and path text box as WithEvents fields of the partial
' ConfigForm class, so methods with Handles clauses receive their events and follow whichever
' control a field is later set to. No control is created here, so each field holds Nothing until
' assigned.
Partial Class ConfigForm
    Inherits System.Windows.Forms.Form

#Region "Form designer"

    ''' <summary>
    ''' Controls declared Public, unlike the Friend ones, can be reached from outside this assembly.
    ''' </summary>
    Public WithEvents _lblVariable As Label
    Public WithEvents _lblItemCount As Label
    Public WithEvents _lblContextCount As Label
    Public WithEvents _btnHtml As Button
    Public WithEvents _btnHelp As Button
    Public WithEvents _btnSaveTb As Button
    Public WithEvents _btnOkMin As Button
    Public WithEvents _lblMaxOcc As Label
    Public WithEvents _lblMinOcc As Label
    Public WithEvents _txtCorpusPath As TextBox
    Public WithEvents _lblWait As Label
    Public WithEvents _btnCorpus As Button
    Public WithEvents _btnSaveCorpus As Button
    Public WithEvents _btnHelpDisplay As Button
    Public WithEvents _btnCorpusDisplay As Button
    Public WithEvents _btnAutoUse As Button
    Public WithEvents _btnSaveDisplay As Button
#End Region

End Class
