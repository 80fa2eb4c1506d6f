Public Class Form4
    ''' <summary>
    ''' Shows the current values of material 1 when the dialog opens.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = CStr(ee(1))
        TextBox2.Text = CStr(pp(1))
        TextBox3.Text = CStr(hh(1))
    End Sub

    ''' <summary>
    ''' OK stores Young's modulus, Poisson's ratio and thickness as material 1. Text that is not
    ''' numeric gives 0.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ee(1) = Val(TextBox1.Text)
        pp(1) = Val(TextBox2.Text)
        hh(1) = Val(TextBox3.Text)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
