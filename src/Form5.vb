Public Class Form5
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK sets iremeshcode to 1, so dataread reads the current data file again without asking.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        iremeshcode = 1
        Me.Close()
    End Sub
End Class
