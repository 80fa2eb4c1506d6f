' Reads a triangular finite-element model from the text file femtemp into shared node, material,
' element, constraint and load arrays, then fits the mesh into PictureBox1 and draws it. The mouse
' wheel then zooms that drawing about the cursor. femdatainput must run before wheel zooming,
' because the wheel handler scales the screen coordinates in xxgr0 that it fills and compares them
' with the initial view it keeps in xxgr00. Each zoom step overwrites xxgr0, so successive wheel
' turns compound. Drawing goes to a fresh bitmap in bmp through the shared Graphics g.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    '入力する変数

    'ストレス最大値の生じる節点番号
    'マウスホィール回転数
    '1:コンターマップ描画あり  0:なし
    'コンターマップ描画のとき:stresscode=1:圧力  stresscode=2:x方向応力
    '           stresscode=3:y方向応力 stresscode=4:相当応力
    '           stresscode=5:XY方向せん断応力
    'ビットマップ変数
    'グラフィック変数
    '節点数等の字の形

    Public Sub femdatainput()
        'データ処理のディレクトリに戻る
        Directory.SetCurrentDirectory(strCurDir)
        ' femtemp is opened by relative name, so it is looked up in strCurDir; when it is absent
        ' nothing is read or drawn.
        If My.Computer.FileSystem.FileExists("femtemp") Then
            ' The header gives, in this order, the node, material and element counts, then the
            ' number of constrained nodes and the number of loaded nodes.
            FileOpen(1, "femtemp", OpenMode.Input)
            Input(1, np) : Input(1, nm)
            Input(1, ne) : Input(1, nb) : Input(1, nf)
            ' Each node has two degrees of freedom, x at 2n-1 and y at 2n, which is the indexing
            ' used by ifix, tu, tf and tf1.
            np2 = 2 * np

            Dim in1 As Integer, in2 As Integer, in3 As Integer
            Dim i As Integer
            Dim t1 As Single, t2 As Single
            Dim x2 As Single, y1 As Single, y2 As Single
            Dim xmax As Single, xmin As Single, ymax As Single, ymin As Single
            Dim in5 As Integer, in6 As Integer, in4 As Integer, itn As Integer
            '強制変位を与えない   tf,ifix,tu,tf1,ib,ff は0にしておく.
            For i = 1 To np2
                tf(i) = 0.0
                ifix(i) = 0
                tu(i) = 0.0  '  tu()は強制変位である.
                tf1(i) = 0.0
            Next
            For i = 1 To np
                xx(i) = 0.0
                yy(i) = 0.0
                ee(i) = 0.0
                mm(i) = 0
                pp(i) = 0.0
                hh(i) = 0.0
            Next

            ' Each node record is number, x, y; a number out of sequence shows a message and
            ' halts.
            For i = 1 To np
                Input(1, in4)
                Input(1, x2)
                Input(1, y2)
                xx(i) = x2
                yy(i) = y2
                ' xmin..xmax start at zero here, so this box always includes the origin.
                If xx(in4) > xmax Then xmax = xx(in4)
                If yy(in4) > ymax Then ymax = yy(in4)
                If xx(in4) < xmin Then xmin = xx(in4)
                If yy(in4) < ymin Then ymin = yy(in4)
                If i <> in4 Then
                    MessageBox.Show("節点データエラー  節点No= " & in4)
                    Stop
                End If
            Next
            dxy = Math.Abs(xmax - xmin)
            If Math.Abs(ymax - ymin) > dxy Then
                dxy = Math.Abs(ymax - ymin)
            End If
            ' Material records are number, ee, pp, hh, and the numbers must run 1..nm in order.
            For i = 1 To nm
                Input(1, mm(i))
                Input(1, ee(i))
                Input(1, pp(i))
                Input(1, hh(i))
                in3 = mm(i)
                If in3 <> i Then
                    MessageBox.Show(" 材 料データエラー !! --順序がおかしい ??-- ")
                    Stop
                End If
            Next
            ' Element records give the element number, three corner nodes stored in ii, jj, kk,
            ' and a value read into mm(i); numbers must run 1..ne in order.
            For i = 1 To ne
                Input(1, itn)
                Input(1, in1)
                Input(1, in2)
                Input(1, in3)
                Input(1, mm(i))
                ii(itn) = in1
                jj(itn) = in2
                kk(itn) = in3
                If i <> itn Then
                    MessageBox.Show(" 要素データエラー !! 順序がおかしい ?? ")
                    Stop
                End If

            Next
            For i = 1 To nb
                Input(1, in5)
                Input(1, in1)
                Input(1, t1)
                Input(1, in2)
                Input(1, t2)

                ' Fix codes go to the node's x and y slots, e.g. node 5 uses ifix(9) and ifix(10);
                ' t1 and t2 are kept per node in uu and vv, and ib lists the constrained nodes in
                ' file order for the marks drawn on zoom.
                ifix(2 * in5 - 1) = in1
                ifix(2 * in5) = in2


                uu(in5) = t1
                vv(in5) = t2
                ib(i) = in5
            Next
            If nf <> 0 Then
                For i = 1 To nf
                    Input(1, in6)
                    Input(1, y1)
                    Input(1, y2)
                    ' ff lists loaded nodes, and the two load components go to that node's pair in
                    ' tf1, so node 3 gets tf1(5) and tf1(6).
                    ff(i) = in6
                    tf1(2 * in6 - 1) = y1 : tf1(2 * in6) = y2
                Next
            End If
            Input(1, NAME1)

            FileClose(1)
            '
            'ビットマップを作成する  グラフィックの設定
            '
            xg1 = 0.06 * PictureBox1.Width
            ' The drawing area spans 6% to 86% of the width and 8% to 88% of the height.
            yg1 = 0.08 * PictureBox1.Height
            xg2 = 0.86 * PictureBox1.Width
            yg2 = 0.88 * PictureBox1.Height
            bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
            PictureBox1.Image = bmp
            g = Graphics.FromImage(PictureBox1.Image)
            g.Clear(Color.White)
            ' Bounds restart from node 1 so they give the true mesh extent.
            xmin = xx(1) : ymin = yy(1) : xmax = xx(1) : ymax = yy(1)
            For i = 2 To np
                If xx(i) > xmax Then xmax = xx(i)
                If yy(i) > ymax Then ymax = yy(i)
                If xx(i) < xmin Then xmin = xx(i)
                If yy(i) < ymin Then ymin = yy(i)
            Next i
            ' These linear maps send xmin to xg1, xmax to xg2, ymin to yg2 and ymax to yg1; sy is
            ' negative because screen y grows downward.
            sx = (xg2 - xg1) / (xmax - xmin)
            xoff = (xg1 * xmax - xg2 * xmin) / (xmax - xmin)
            sy = (yg1 - yg2) / (ymax - ymin)
            yoff = (yg2 * ymax - yg1 * ymin) / (ymax - ymin)
            dxy = Math.Abs(xmax - xmin)
            If Math.Abs(ymax - ymin) > dxy Then
                dxy = Math.Abs(ymax - ymin)
            End If
            If ymax - ymin = 0.0 Then ymax = ymin + 0.0001
            If xmax - xmin = 0.0 Then xmax = xmin + 0.0001

            sx0 = sx : sy0 = sy : xoff0 = xoff : yoff0 = yoff
            '拡大率を正規化する
            If Math.Abs(sx) < Math.Abs(sy) Then
                If sy < 0 Then
                    sy = -Math.Abs(sx)
                End If
                If sy > 0 Then
                    sy = Math.Abs(sx)
                End If
                yoff = (yg1 + yg2) / 2 - sy * (ymax + ymin) / 2
            End If
            If Math.Abs(sy) < Math.Abs(sx) Then
                If sx < 0 Then
                    sx = -Math.Abs(sy)
                End If
                If sx > 0 Then
                    sx = Math.Abs(sy)
                End If
                xoff = (xg1 + xg2) / 2 - sx * (xmax + xmin) / 2
            End If
            ' The fitted view is saved in sx0, sy0, xoff0, yoff0.
            sx0 = sx : sy0 = sy : xoff0 = xoff : yoff0 = yoff
            ' xxgr0/yygr0 hold the current screen positions that zooming changes, while
            ' xxgr00/yygr00 keep this initial view for the zoom-out limit.
            For i = 1 To np
                xxgr0(i) = sx * xx(i) + xoff
                yygr0(i) = sy * yy(i) + yoff
                xxgr00(i) = xxgr0(i)
                yygr00(i) = yygr0(i)
            Next
            draw1()     '変形前の線図
        End If
    End Sub

    Private Sub 送金登録ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 送金登録ToolStripMenuItem.Click
        ' Form7 is shown modelessly.
        Form7.Show()
    End Sub


    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

        ' Each wheel event redraws on a new bitmap, and the previous Graphics is disposed before a
        ' new one is bound to it.
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        'あたらしくﾋﾞｯﾄﾏｯﾌﾟを作る
        PictureBox1.Image = bmp   'あたらしくﾋﾞｯﾄﾏｯﾌﾟを作る
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)  'pictureboxから画像を作る.
        Dim myPen1 As New Pen(Color.Black, 1.5)
        'ペンの幅を太くする
        'PictureBox1に図形を描きます
        g.Clear(Color.White)
        Dim i As Integer
        Dim cont As Integer, et As Integer
        Dim in1 As Integer, in2 As Integer
        Dim ie As Integer
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single, x3 As Single, y3 As Single
        Dim xc As Single, yc As Single
        Dim x0 As Single, y0 As Single
        'マウスの位置
        Dim r As Single, ry As Single, rmax As Single
        '拡大率 r, ry  rmax:2節点の変形前の長さ
        '        rmaxm:                        移動後の長さ
        rotno = e.Delta / 120
        'ホイールの回転数
        r = 1 + rotno / 5 : ry = r : x0 = e.X : y0 = e.Y
        'マウス位置がズーム中心
        For i = 1 To 2
            ' One wheel notch is a Delta of 120, so r is 1.2 per notch forward and 0.8 per notch
            ' back. The map x0+r(x-x0) keeps the point under the cursor fixed. Nodes 1 and 2 are
            ' trial-scaled first to test the limit.
            xxgr1(i) = r * xxgr0(i) + x0 * (1 - r)
            yygr1(i) = ry * yygr0(i) + y0 * (1 - ry)
        Next
        rmax = Math.Sqrt((xxgr00(1) - xxgr00(2)) ^ 2 + (yygr00(1) - yygr00(2)) ^ 2)
        Dim rmaxm As Single
        '移動後:xxgr1,yygr1
        rmaxm = Math.Sqrt((xxgr1(1) - xxgr1(2)) ^ 2 + (yygr1(1) - yygr1(2)) ^ 2)
        ' A zoom that would bring the distance between nodes 1 and 2 below 40% of its initial
        ' on-screen length is cancelled. Zooming out by 0.8 from the start passes four times
        ' (0.41), and the fifth step (0.33) is refused.
        If rmaxm / rmax < 0.4 Then
            '縮小率ががんの4割以下なら縮小拡大比を1にする.
            r = 1 : ry = r : rotno = 0
        End If
        ' All nodes are scaled and written back to xxgr0, so the next wheel event builds on this
        ' one.
        For i = 1 To np
            xxgr1(i) = r * xxgr0(i) + x0 * (1 - r)
            yygr1(i) = ry * yygr0(i) + y0 * (1 - ry)
            xxgr0(i) = xxgr1(i)
            yygr0(i) = yygr1(i)
        Next
        ' With a contour map on, contourmap1 draws instead of the mesh, labels, supports and loads
        ' below.
        If contourflag = 1 Then
            contourmap1(stresscode)
        Else
            ' Each triangle is outlined by its three edges.
            For et = 1 To ne
                x1 = xxgr1(ii(et)) : y1 = yygr1(ii(et))
                x2 = xxgr1(jj(et)) : y2 = yygr1(jj(et))
                x3 = xxgr1(kk(et)) : y3 = yygr1(kk(et))
                g.DrawLine(myPen1, x1, y1, x2, y2)
                g.DrawLine(myPen1, x2, y2, x3, y3)
                g.DrawLine(myPen1, x3, y3, x1, y1)

            Next et
            If nodecode = 1 Then
                For cont = 1 To np
                    x1 = xxgr1(cont) : y1 = yygr1(cont)
                    ' The node held in stressmaxnode(1) is labelled in red.
                    If cont = stressmaxnode(1) Then
                        g.DrawString(Str(cont), myfont2, Brushes.Red, x1, y1)
                    Else
                        g.DrawString(Str(cont), myfont2, Brushes.Black, x1, y1)
                    End If
                Next cont
            End If
            If elmcode = 1 Then
                For cont = 1 To ne
                    x1 = xxgr1(ii(cont)) : y1 = yygr1(ii(cont))
                    x2 = xxgr1(jj(cont)) : y2 = yygr1(jj(cont))
                    x3 = xxgr1(kk(cont)) : y3 = yygr1(kk(cont))
                    ' Element numbers go at the triangle centroid, the mean of its three corners.
                    xc = (x1 + x2 + x3) / 3 : yc = (y1 + y2 + y3) / 3
                    g.DrawString(Str(cont), myfont2, Brushes.Blue, xc, yc)
                Next cont
            End If
            For cont = 1 To nb
                ie = ib(cont) : x1 = xxgr1(ie) : y1 = yygr1(ie)
                ' The node's x and y fix codes are passed to drawfixmark along with its zoomed
                ' screen position.
                in1 = ifix(2 * ie - 1) : in2 = ifix(2 * ie)
                drawfixmark(x1, y1, in1, in2)
            Next cont
            For cont = 1 To nf
                ' xxgr0 equals xxgr1 after the scaling loop, so load arrows use the zoomed
                ' positions.
                x1 = xxgr0(ff(cont)) : y1 = yygr0(ff(cont))
                drawloadvec(x1, y1, tf1(2 * ff(cont) - 1), tf1(2 * ff(cont)))
            Next cont
        End If
        myPen1.Dispose()

    End Sub

End Class
