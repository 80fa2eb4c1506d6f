' Lets the user drag a rectangle over the mesh to attach displacement constraints or nodal loads
' to every node strictly inside it. numbersearch redraws the existing marks through drawloadvec
' and drawfixmark, then appends the newly caught nodes to the shared ib/ifix/uu/vv or ff/tf1
' arrays. The reset handler clears those arrays. The save handler and fileout both write the model
' in the same comma-separated layout. The remaining handlers restore the view, copy the picture,
' remesh or start the analysis.
Imports System.IO
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'Numbering Replication

    Public Sub numbersearch(ByVal x, ByVal y, ByVal w, ByVal h)

        Dim i As Integer
        ' A fresh bitmap is made on every call, so nothing drawn earlier survives; all marks that
        ' should stay visible are redrawn below.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)

        PictureBox1.Image = bmp
        ' The Graphics that the caller made for the picture box is released before g is reused.
        g.Dispose()
        ' g must point at the new image before drawloadvec and drawfixmark are called, because
        ' both draw only through g.
        g = Graphics.FromImage(PictureBox1.Image)

        Dim xi, yj As Single

        For i = 1 To nf
            xi = xxgr0(ff(i))
            yj = yygr0(ff(i))
            ' tf1 keeps two slots per node, the odd one for x and the even one for y; node 3, for
            ' example, uses slots 5 and 6.
            Call drawloadvec(xi, yj, tf1(2 * ff(i) - 1), tf1(2 * ff(i)))
        Next i

        For i = 1 To nb
            xi = xxgr0(ib(i))
            yj = yygr0(ib(i))
            Dim ifx1, ifx2 As Integer

            ' ifix uses the same two-slots-per-node layout as tf1.
            ifx1 = ifix(2 * ib(i) - 1)
            ifx2 = ifix(2 * ib(i))
            Call drawfixmark(xi, yj, ifx1, ifx2)
        Next i


        Dim x1, y1, x2, y2 As Single
        Dim n As Integer
        x1 = x
        y1 = y
        x2 = x + w
        y2 = y + h

        ' The test is strict, so a node lying exactly on the rectangle edge is not caught. With
        ' x=10, y=20, w=100 and h=50, a node at (60, 40) is taken and one at (10, 40) is not.
        For n = 1 To np
            xi = xxgr0(n)
            yj = yygr0(n)
            If xi > x1 And xi < x2 And yj > y1 And yj < y2 Then
                ' dispflag is tested first, so when dispflag and loadflag are both 1, only a
                ' constraint is added.
                If dispflag = 1 Then    'Boundary Condition
                    nb = nb + 1
                    ib(nb) = n

                    ' A direction that is not fixed gets a 0 flag and a 0 value. When uflag and
                    ' vflag are both 0, no branch runs, but nb has already been increased.
                    If uflag = 1 And vflag = 1 Then
                        ifix(2 * ib(nb) - 1) = 1
                        uu(n) = ux
                        ifix(2 * ib(nb)) = 1
                        vv(n) = vy
                        bccode(n) = 1
                    ElseIf uflag = 1 And vflag = 0 Then
                        ifix(2 * ib(nb) - 1) = 1
                        uu(n) = ux
                        ifix(2 * ib(nb)) = 0
                        vv(n) = 0
                        bccode(n) = 1
                    ElseIf uflag = 0 And vflag = 1 Then

                        ifix(2 * ib(nb) - 1) = 0
                        uu(n) = 0
                        ifix(2 * ib(nb)) = 1
                        vv(n) = vy
                        bccode(n) = 1
                    End If

                ElseIf loadflag = 1 Then
                        ' The load values fx and fy are copied at selection time; changing them
                        ' later does not alter nodes that are already listed.
                        nf = nf + 1
                        ff(nf) = n
                        tf1(2 * ff(nf) - 1) = fx
                        tf1(2 * ff(nf)) = fy
                        ldcode(n) = 1
                End If
            End If
        Next

        ' The marks for the nodes added in this call are not drawn in the loops above, which ran
        ' before the selection.
        Call draw1mag()

        ' g is left disposed, so later drawing code has to create its own Graphics first.
        g.Dispose()
    End Sub

    'Drawing Load Vector

    Public Sub drawloadvec(ByVal x1, ByVal y1, ByVal fx, ByVal fy)
        Dim sar, th As Single
        Dim x2, y2, x3, y3, x4, y4 As Single
        Dim alpha As Single
        ' Arrow length scales with the picture width; a 500-pixel-wide box gives a 20-pixel shaft
        ' and a 7-pixel head.
        alpha = 0.04 * PictureBox1.Width
        ' Only the direction of the force is used; the magnitude is divided out, so every arrow
        ' has the same length.
        sar = Math.Sqrt(fx * fx + fy * fy)
        x2 = x1 + (alpha * fx / sar)
        ' Screen y grows downward, so a positive fy is subtracted to make the arrow point up.
        y2 = y1 - (alpha * fy / sar)
        th = -Math.Atan2(fy, fx)
        ' For a purely vertical force the angle is set directly. For fy=1, Atan2 gives -π/2 and
        ' this sets 3π/2, which is the same direction.
        If fx = 0 Then
            If fy > 0 Then
                th = 3 * 3.141593 / 2
            End If
            If fy < 0 Then
                th = 3.141593 / 2
            End If
        End If

        ' Both head strokes run back from the tip at ±15° to the shaft, each 0.35 of the shaft
        ' length long.
        x3 = x2 - (0.35 * alpha * Math.Cos(th + (15 / 180) * 3.14159))
        y3 = y2 - (0.35 * alpha * Math.Sin(th + (15 / 180) * 3.14159))
        x4 = x2 - (0.35 * alpha * Math.Cos(th - (15 / 180) * 3.14159))
        y4 = y2 - (0.35 * alpha * Math.Sin(th - (15 / 180) * 3.14159))
        g.DrawLine(Pens.Red, x1, y1, x2, y2)
        g.DrawLine(Pens.Red, x2, y2, x3, y3)
        g.DrawLine(Pens.Red, x2, y2, x4, y4)
    End Sub

    'Drawing Fix Mark

    Public Sub drawfixmark(ByVal x1, ByVal y1, ByVal ifx1, ByVal ifx2)
        Dim alpha, x2, y2, x3, y3 As Single
        ' A 500-pixel-wide box gives triangles with sides of about 6 pixels.
        alpha = 0.012 * PictureBox1.Width
        ' An x restraint draws a triangle opening to the left, with its apex on the node and a
        ' vertical base.
        If ifx1 = 1 Then
            x2 = x1 - (alpha * Math.Cos(20 / 180 * 3.14159))
            y2 = y1 + (alpha * Math.Sin(20 / 180 * 3.14159))
            x3 = x1 - (alpha * Math.Cos(20 / 180 * 3.14159))
            y3 = y1 - (alpha * Math.Sin(20 / 180 * 3.14159))
            g.DrawLine(Pens.Blue, x1, y1, x2, y2)
            g.DrawLine(Pens.Blue, x2, y2, x3, y3)
            g.DrawLine(Pens.Blue, x3, y3, x1, y1)
        End If

        ' A y restraint draws a triangle below the node (screen y grows downward), with a
        ' horizontal base.
        If ifx2 = 1 Then
            x2 = x1 + (alpha * Math.Sin(20 / 180 * 3.14159))
            y2 = y1 + (alpha * Math.Cos(20 / 180 * 3.14159))
            x3 = x1 - (alpha * Math.Sin(20 / 180 * 3.14159))
            y3 = y1 + (alpha * Math.Cos(20 / 180 * 3.14159))
            g.DrawLine(Pens.Blue, x1, y1, x2, y2)
            g.DrawLine(Pens.Blue, x2, y2, x3, y3)
            g.DrawLine(Pens.Blue, x3, y3, x1, y1)
        End If
    End Sub

    Private Sub リセットToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リセットToolStripMenuItem.Click
        Dim i As Integer

        ' The flags and the loads are cleared. Old uu and vv values remain, but with nb at zero
        ' they are no longer written out.
        For i = 1 To np
            ib(i) = 0
            ldcode(i) = 0
            ff(i) = 0
            bccode(i) = 0
            ifix(2 * i - 1) = 0
            ifix(2 * i) = 0
            tf1(2 * i - 1) = 0 : tf1(2 * i) = 0
        Next i

        ' With both counters at zero, the next selection starts filling ib and ff again from slot
        ' 1.
        nf = 0
        nb = 0


        PictureBox1.Refresh()
        ' Refresh clears the box first, and draw1 then repaints the mesh without marks.
        draw1()

    End Sub

    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click
        Dim result As DialogResult

        ' The pattern accepts any extension of "da" plus one character.
        SaveFileDialog1.Filter = "データファイル(*.da?)|*.da?"
        result = SaveFileDialog1.ShowDialog()

        If result = DialogResult.OK Then
            FNAME = SaveFileDialog1.FileName
            ' File number 2 is also used by fileout; each routine closes it before returning, so
            ' the two never hold it at the same time.
            FileOpen(2, FNAME, OpenMode.Output)

            Dim i As Integer
            'Nodes
            Print(2, Format(np, " #### "))
            ' The header line holds np, nm, ne, nb and nf in that order, and the loops below write
            ' exactly that many rows of each kind.
            Print(2, " , " & nm & " , ")
            Print(2, Format(ne, ", #### ") & " , ")
            Print(2, nb & " , ")
            Print(2, nf & vbNewLine)
            For i = 1 To np
                Print(2, Format(i, "  ####  ") & " , ")
                Print(2, Format(xx(i), "#.####e+00 ") & " , ")
                Print(2, Format(yy(i), " #.####e+00") & vbNewLine)
            Next i

            'Materials
            For i = 1 To nm
                Print(2, CStr(i) & " , ")
                Print(2, CStr(ee(i)) & " , ")
                Print(2, CStr(pp(i)) & " , ")
                Print(2, CStr(hh(i)) & vbNewLine)
            Next i

            'Elements
            For i = 1 To ne
                Print(2, Format(i, " ####  ") & " , ")
                Print(2, Format(ii(i), ",  ####  ") & " , ")
                Print(2, Format(jj(i), ",  ####  ") & " , ")
                Print(2, Format(kk(i), ",  #### "))
                Print(2, " , " & CStr(mm(i)) & vbNewLine)
            Next i

            'BOUNDARY1
            For i = 1 To nb
                ' Each boundary row holds the node, the x flag, the x value, the y flag and the y
                ' value, read through the node number stored in ib.
                Print(2, ib(i) & " , ")
                Print(2, ifix(2 * ib(i) - 1) & " , ")
                Print(2, Format(uu(ib(i)), "General Number") & " , ")
                Print(2, ifix(2 * ib(i)) & " , ")
                Print(2, Format(vv(ib(i)), "General Number") & vbNewLine)
            Next i

            'EXTERNAL FORCE(Nodal)
            For i = 1 To nf
                ' Each force row holds the node and its two tf1 components.
                Print(2, CStr(ff(i)) & " , ")
                Print(2, CStr(tf1(2 * ff(i) - 1)) & " , ")
                Print(2, CStr(tf1(2 * ff(i))) & vbNewLine)
            Next i

            ' NAME1 is written as the final line, after all counted sections.
            Print(2, NAME1 & vbNewLine)
            FileClose(2)          ' ファイルを閉じる。 

        End If

    End Sub


    Private Sub 縦弾性定数ほかToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim myForm As New Form4
        ' Shown modally, so this handler does not return until Form4 is closed.
        myForm.ShowDialog()


    End Sub

    Private Sub 番号なしToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 番号なしToolStripMenuItem.Click
        ' The scale, offsets and screen coordinates are copied back from their saved values,
        ' undoing any zoom or pan before the redraw.
        sx = sx0
        sy = sy0
        xoff = xoff0
        yoff = yoff0

        elmcode = 0
        nodecode = 0

        Dim i As Integer
        For i = 1 To np
            xxgr0(i) = xxgr00(i)
            yygr0(i) = yygr00(i)
            xxgr1(i) = xxgr00(i)
            yygr1(i) = yygr00(i)

        Next i

        draw1()
        contourflag = 0

    End Sub


    Private Sub 番号ありToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 番号ありToolStripMenuItem.Click
        sx = sx0
        sy = sy0
        xoff = xoff0
        yoff = yoff0
        ' This handler differs from the one above only in setting elmcode and nodecode to 1.
        elmcode = 1
        nodecode = 1


        Dim i As Integer
        For i = 1 To np
            xxgr0(i) = xxgr00(i)
            yygr0(i) = yygr00(i)
            xxgr1(i) = xxgr00(i)
            yygr1(i) = yygr00(i)

        Next i

        draw1()
        contourflag = 0

    End Sub


    Private Sub コピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem.Click, ToolStripButton3.Click

        ' Copies whatever image the picture box currently holds, including the selection marks.
        Clipboard.SetData(DataFormats.Bitmap, PictureBox1.Image)
    End Sub

    Private Sub リメッシュToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リメッシュToolStripMenuItem.Click
        Dim myForm As New Form5
        ' loadflag is cleared before the dialog opens. After Form5 closes, the data is read again,
        ' the scale is recomputed, and the view is redrawn, in that order.
        loadflag = 0

        myForm.ShowDialog()
        dataread()
        scaleset()
        draw1()

    End Sub


    Private Sub StatusStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub


    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim myForm As New Form6

        ' Shown modelessly, so each click opens another help window.
        myForm.Show()
    End Sub

    Private Sub 実行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 実行ToolStripMenuItem.Click
        'FEM Analysis
        If np >= nodelimit Then Exit Sub

        ' fileout finishes and closes femtemp before femanal is called.
        Call fileout()
        Call femanal()
        ' After a run, 結果表示 is enabled, and FEM解析 and 番号最適化 are disabled.
        FEM解析ToolStripMenuItem.Enabled = False
        応力表示SToolStripMenuItem.Enabled = True
        番号最適化ToolStripMenuItem.Enabled = False
    End Sub

    Public Sub fileout()
        ' The working directory is reset first, so femtemp is always written to strCurDir, even
        ' after a file dialog has changed the directory.
        System.IO.Directory.SetCurrentDirectory(strCurDir)
        FileOpen(2, "femtemp", OpenMode.Output)
        Dim i As Integer
        'Nodes
        Print(2, Format(np, " #### "))
        Print(2, " , " & nm & " , ")
        Print(2, Format(ne, ", #### ") & " , ")
        Print(2, nb & " , ")
        Print(2, nf & vbNewLine)
        For i = 1 To np
            Print(2, Format(i, "  ####  ") & " , ")
            Print(2, Format(xx(i), "#.####e+00 ") & " , ")
            Print(2, Format(yy(i), "#.####e+00") & vbNewLine)
        Next i


        'Materials
        For i = 1 To nm
            Print(2, CStr(i) & " , ")
            Print(2, CStr(ee(i)) & " , ")
            Print(2, CStr(pp(i)) & " , ")
            Print(2, CStr(hh(i)) & vbNewLine)
        Next i

        'Elements
        For i = 1 To ne
            Print(2, Format(i, " ####  ") & " , ")
            Print(2, Format(ii(i), ",  ####  ") & " , ")
            Print(2, Format(jj(i), ",  ####  ") & " , ")
            Print(2, Format(kk(i), ",  #### ") & " , ")
            Print(2, CStr(mm(i)) & vbNewLine)
        Next i

        'BOUNDARY1
        For i = 1 To nb
            Print(2, ib(i) & " , ")
            Print(2, ifix(2 * ib(i) - 1) & " , ")
            Print(2, Format(uu(ib(i)), "General Number") & " , ")
            Print(2, ifix(2 * ib(i)) & " , ")
            Print(2, Format(vv(ib(i)), "General Number") & vbNewLine)
        Next i

        'EXTERNAL FORCE(Nodal)
        For i = 1 To nf
            Print(2, CStr(ff(i)) & " , ")
            Print(2, CStr(tf1(2 * ff(i) - 1)) & " , ")
            Print(2, CStr(tf1(2 * ff(i))) & vbNewLine)
        Next i

        Print(2, NAME1 & vbNewLine)
        FileClose(2)          ' ファイルを閉じる。 

    End Sub

End Class
