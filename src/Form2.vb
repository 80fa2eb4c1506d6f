''' <summary>
''' Dialog that stores entered x and y load components in fx and fy on OK, or closes unchanged on
''' cancel.
''' </summary>
Public Class Form2
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '本体の部分
        '-------캔세루------------------------------
        Me.Close()
        Exit Sub
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fx = Val(TextBox1.Text)
        fy = Val(TextBox2.Text)
        ' loadflag=1 marks fx and fy as newly entered.
        loadflag = 1
        Me.Close()

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
