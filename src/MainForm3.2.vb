' Holds references to the controls and one tooltip component of a Windows Forms window that cannot
' be subclassed and is visible only inside its assembly. Every field is declared WithEvents, so
' any method in the class with a Handles clause for one of these fields is attached to that
' control's events when the field is assigned, and detached when the field is replaced or set to
' Nothing. Until assigned, each field is Nothing, so code that reads these fields must run after
' the controls are created.
Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend and Public make no practical difference here: the class itself is Friend, so its
    ''' Public fields can also be reached only from inside the assembly.
    ''' </summary>
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Public WithEvents PathTextBox As System.Windows.Forms.TextBox
    Public WithEvents PathLabel As System.Windows.Forms.Label
    Public WithEvents CountLabel As System.Windows.Forms.Label
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents HintLabel As System.Windows.Forms.Label
    Public WithEvents DetailLabel As System.Windows.Forms.Label
    Public WithEvents NoteLabel As System.Windows.Forms.Label
    Public WithEvents SourceValueLabel As System.Windows.Forms.Label
    Public WithEvents LimitLabel As System.Windows.Forms.Label
    Public WithEvents UnitLabel As System.Windows.Forms.Label
    Public WithEvents RangeLabel As System.Windows.Forms.Label
    Public WithEvents ScaleLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons exclude each other only among siblings of the same parent container, so the
    ''' group box each one is added to decides which options form a single choice.
    ''' </summary>
    Public WithEvents FirstOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents SecondOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents HeadingLabel As System.Windows.Forms.Label
    Public WithEvents SubtextLabel As System.Windows.Forms.Label
    Public WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Public WithEvents ApplyButton As System.Windows.Forms.Button
    ''' <summary>
    ''' This field has the same name as the inherited Form.CancelButton property and shadows it, so
    ''' inside this class CancelButton means this button field, not the form property that the
    ''' Escape key triggers.
    ''' </summary>
    Public WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents ResetButton As System.Windows.Forms.Button
    Public WithEvents ModeGroup As System.Windows.Forms.GroupBox
    Public WithEvents ThirdOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents FourthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents FifthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents HelpLabel As System.Windows.Forms.Label
    Public WithEvents WarningLabel As System.Windows.Forms.Label
    Public WithEvents ErrorLabel As System.Windows.Forms.Label
    Public WithEvents InfoLabel As System.Windows.Forms.Label
    Public WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Public WithEvents SixthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents SeventhOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents EighthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents PreviewLabel As System.Windows.Forms.Label
    Public WithEvents DetailsCaptionLabel As System.Windows.Forms.Label
    Public WithEvents DetailsInfoLabel As System.Windows.Forms.Label
    Public WithEvents BadgeLabel As System.Windows.Forms.Label
    Public WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents NinthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents TenthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents EleventhOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents NoticeLabel As System.Windows.Forms.Label
    Public WithEvents TimeLabel As System.Windows.Forms.Label
    Public WithEvents DateLabel As System.Windows.Forms.Label
    Public WithEvents RowLabel As System.Windows.Forms.Label
    Public WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Public WithEvents TwelfthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents ThirteenthOptionRadio As System.Windows.Forms.RadioButton
    Public WithEvents ItemLabel As System.Windows.Forms.Label
    Public WithEvents SummaryLabel As System.Windows.Forms.Label
    Public WithEvents TotalLabel As System.Windows.Forms.Label
    Public WithEvents SubtotalLabel As System.Windows.Forms.Label
    Public WithEvents GrandTotalLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolTip is a component, not a control: one instance supplies hover text for many controls
    ''' through SetToolTip, stored separately for each control.
    ''' </summary>
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ExtraGroup As System.Windows.Forms.GroupBox
    Public WithEvents GetTwitterGroup As System.Windows.Forms.GroupBox
End Class
