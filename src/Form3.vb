Public Class Form3
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK sets dispflag to 1, uflag and vflag to 1 for each checked direction (else 0), and the
    ''' prescribed displacements ux and vy. Text that is not numeric gives 0.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        uflag = If(CheckBox1.Checked, 1, 0)
        vflag = If(CheckBox2.Checked, 1, 0)
        ux = Val(TextBox1.Text)
        vy = Val(TextBox2.Text)
        dispflag = 1
        Me.Close()
    End Sub
End Class
