''' <summary>
''' Small edit box. Shows mijnInputBoxInvoer in a TextBox; OK writes the edited text back to
''' mijnInputBoxInvoer, Cancel (its DialogResult is set in the designer) leaves it as it was.
''' </summary>
Partial Public Class MijnInputBox

    Private Sub MijnInputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = mijnInputBoxInvoer
        TextBox1.SelectAll()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        mijnInputBoxInvoer = TextBox1.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
