Partial Public Class Dialog1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these fields. Assigning a new control to a field
    ''' moves its handlers to the new instance. Renaming a field breaks any Handles clause that
    ''' names it.
    ''' </summary>
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents OvaalBox As PictureBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents AccBox As ComboBox
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Button4 As Button
    ''' <summary>
    ''' Value is a Decimal kept within Minimum to Maximum; setting it outside that range throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label25 As Label
    Friend WithEvents CheckBox17 As CheckBox
    Friend WithEvents CheckBox16 As CheckBox
    Friend WithEvents CheckBox19 As CheckBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents RadioButton10 As RadioButton
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents CheckBox14 As CheckBox
    Friend WithEvents CheckBox15 As CheckBox
    Friend WithEvents CheckBox20 As CheckBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents HelpWB As WebBrowser
    Friend WithEvents AboutWB As WebBrowser
End Class
