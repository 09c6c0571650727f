' Declares, as one part of the partial form class, the WithEvents fields that hold its buttons,
' labels, text boxes, group boxes and combo box, so that methods marked Handles on these fields
' receive their events; each field stays Nothing until a control is assigned to it.
Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public on a member of a Friend class still limits access to this assembly, so Public and
    ''' Friend fields here are reachable from the same code.
    ''' </summary>
    Public WithEvents ImportDictionarySecondButton As System.Windows.Forms.Button
    Public WithEvents LemmaListLabel As System.Windows.Forms.Label
    Public WithEvents SubsetsButton As System.Windows.Forms.Button
    Public WithEvents ThirdGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents FirstTextBox As System.Windows.Forms.TextBox
    Public WithEvents VocabularyCombo As System.Windows.Forms.ComboBox
    Public WithEvents EighthGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents HapaxBox As System.Windows.Forms.TextBox
    Public WithEvents FifthGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents TotalLemmataTextBox As System.Windows.Forms.TextBox
    Public WithEvents SixthGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents TotalOccurrencesBox As System.Windows.Forms.TextBox
    Public WithEvents NinthGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents CttrBox As System.Windows.Forms.TextBox
    Public WithEvents RttrBox As System.Windows.Forms.TextBox
    Public WithEvents TtrBox As System.Windows.Forms.TextBox
    Public WithEvents LogTtrBox As System.Windows.Forms.TextBox
    Public WithEvents HapaxPercentBox As System.Windows.Forms.TextBox
    Public WithEvents SeventhLabel As System.Windows.Forms.Label
    Public WithEvents SixthLabel As System.Windows.Forms.Label
    Public WithEvents FifthLabel As System.Windows.Forms.Label
    Public WithEvents FirstLabel As System.Windows.Forms.Label
    Public WithEvents EighthLabel As System.Windows.Forms.Label
    Public WithEvents NinthLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A Handles clause on one of these buttons' Click events only runs after a Button instance has
    ''' been assigned to that field.
    ''' </summary>
    Public WithEvents SixthButton As System.Windows.Forms.Button
    Public WithEvents FifthButton As System.Windows.Forms.Button
    Public WithEvents AutoUseButton As System.Windows.Forms.Button
    Public WithEvents CommandButton As System.Windows.Forms.Button
    Public WithEvents AutoButton As System.Windows.Forms.Button
End Class
