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
End Class
