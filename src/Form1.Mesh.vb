' Drives the triangular-mesh window: loading a model enables the menus, scaleset fits the node
' coordinates into the drawing area and stores base screen positions, and draw1 or draw1mag paint
' elements, numbers, loads and restraints. Renumbering first builds node adjacency with setup,
' then optnum searches breadth-first orderings for a smaller node-number gap, rewrites
' connectivity, coordinates, restraints and loads, repaints and rebuilds the adjacency. setup must
' run before optnum, because optnum reads the jmem/memjt lists and idiff that setup fills. While
' loadflag or dispflag is nonzero, two clicks on the picture define a rubber-band rectangle that
' is passed to numbersearch.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stride of the three corner columns packed into jt, and the upper bound of optnum's local
    ''' arrays, so neither ne nor np may exceed it.
    ''' </summary>
    Const mxnd As Integer = 30000

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTextBuf As String
        保存ToolStripMenuItem.Enabled = False
        リメッシュToolStripMenuItem.Enabled = False
        実行ToolStripMenuItem.Enabled = False
        リスタートToolStripMenuItem.Enabled = True
        番号最適化ToolStripMenuItem.Enabled = False
        境界条件ToolStripMenuItem.Enabled = False
        表示VToolStripMenuItem.Enabled = False

        応力表示SToolStripMenuItem.Enabled = False
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\plane2dsmshanal")
        ' Reads "pass" from the key created just above, falling back to "no" when the value is
        ' missing.
        strTextBuf = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\plane2dsmshanal", "pass", "no")

        ' Only the two recognised values set nodelimit: "sankaku" raises it to mxnd and "no" sets
        ' 500; any other string leaves it unchanged.
        If strTextBuf = "sankaku" Then nodelimit = mxnd
        If strTextBuf = "no" Then nodelimit = 500
        If strTextBuf = "sankaku" Then Me.送金登録ToolStripMenuItem.Enabled = False
        strCurDir = System.IO.Directory.GetCurrentDirectory()
    End Sub
    Private Sub 読み込みToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 読み込みToolStripMenuItem.Click, ToolStripButton1.Click

        ' iremeshcode is reset to 0 before dataread runs, and the menus that need a model are
        ' enabled only after it returns.
        iremeshcode = 0
        dataread()
        保存ToolStripMenuItem.Enabled = True
        リメッシュToolStripMenuItem.Enabled = True
        FEM解析ToolStripMenuItem.Enabled = True

        実行ToolStripMenuItem.Enabled = True
        番号最適化ToolStripMenuItem.Enabled = True
        境界条件ToolStripMenuItem.Enabled = True
        表示VToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, without the normal form closing sequence.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        End
    End Sub

    Private Sub RENUMBERToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RENUMBERToolStripMenuItem.Click


        ' Only repaints with the current scale; the numbering itself changes in the 番号 handlers
        ' through setup and optnum.
        draw1()

    End Sub
    Private Sub scaleset()
        Dim n As Integer
        Dim xmax, ymax, xmin, ymin, awidths As Single


        ' Min and max start from node 1, so np must be at least 1; the loop then widens them over
        ' nodes 2 to np.
        xmin = xx(1)
        ymin = yy(1)
        xmax = xx(1)
        ymax = yy(1)
        '     以下では図形座標le(-3999)の最大最小値を求める。
        For n = 2 To np
            If xx(n) > xmax Then xmax = xx(n)
            If yy(n) > ymax Then ymax = yy(n)
            If xx(n) < xmin Then xmin = xx(n)
            If yy(n) < ymin Then ymin = yy(n)
        Next
        awidths = Math.Abs(xmax - ymax)
        If Math.Abs(ymax - ymin) > awidths Then
            awidths = Math.Abs(ymax - ymin)
        End If
        ' A flat model would divide by zero below, so a zero extent is widened to 0.0001.
        If ymax - ymin = 0 Then ymax = ymin + 0.0001
        If xmax - xmin = 0 Then xmax = xmin + 0.0001

        ' Linear maps: x = xmin lands on xg1 and xmax on xg2, while y = ymin lands on yg2 and ymax
        ' on yg1, so y runs the opposite way to x. E.g. xg1=0, xg2=400 and x from 0 to 10 give
        ' sx=40 and xoff=0.
        sx = (xg2 - xg1) / (xmax - xmin)
        xoff = (xg1 * xmax - xg2 * xmin) / (xmax - xmin)
        sy = (yg1 - yg2) / (ymax - ymin)
        yoff = (yg2 * ymax - yg1 * ymin) / (ymax - ymin)

        ' Both axes then share the smaller scale magnitude so the mesh keeps its shape; the shrunk
        ' axis keeps its sign and is recentred on the middle of its graphic range. E.g. sx=40 with
        ' |sy|=30, x from 0 to 10 and xg from 0 to 400: sx becomes 30 and xoff = 200 - 30*5 = 50.
        ' Equal magnitudes change nothing.
        If Math.Abs(sx) < Math.Abs(sy) Then
            If sy < 0 Then sy = -Math.Abs(sx)
            If sy > 0 Then sy = Math.Abs(sx)
            yoff = (yg1 + yg2) / 2 - sy * (ymax + ymin) / 2
        End If
        If Math.Abs(sy) < Math.Abs(sx) Then
            If sx < 0 Then sx = -Math.Abs(sy)
            If sx > 0 Then sx = Math.Abs(sy)
            xoff = (xg1 + xg2) / 2 - sx * (xmax + xmin) / 2
        End If
        ' The base scale is saved so a double click on the picture can restore it.
        sx0 = sx
        sy0 = sy
        xoff0 = xoff
        yoff0 = yoff
        ' xxgr00/yygr00 keep each node's base screen position; xxgr0/yygr0 start equal to them and
        ' are the copies draw1mag paints from.
        For n = 1 To np
            xxgr00(n) = sx * xx(n) + xoff
            yygr00(n) = sy * yy(n) + yoff
            xxgr0(n) = xxgr00(n)
            yygr0(n) = yygr00(n)
        Next
    End Sub
    ''' <summary>
    ''' Repaints everything on a new bitmap: edges come from xx, yy through the current sx/xoff and
    ''' sy/yoff, while node and element numbers, loads and restraints are placed at the stored
    ''' xxgr00/yygr00 positions.
    ''' </summary>
    Private Sub draw1()
        Dim i, ip, ie, inr, inl, inm, ifx1, ifx2 As Integer
        Dim jx1, jx2, jx3, jy1, jy2, jy3 As Single
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = bmp
        ' Only the previous Graphics is released; the new one stays in the form field g after this
        ' method returns.
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)
        Dim mypen1 As New Pen(Color.Black, 1.5F)
        g.Clear(Color.White)
        Dim x1, x2, x3, y1, y2, y3, xcenter, ycenter As Single
        For ie = 1 To ne
            inr = ii(ie)
            inm = jj(ie)
            inl = kk(ie)
            x1 = xx(inr)
            y1 = yy(inr)
            x2 = xx(inm)
            y2 = yy(inm)
            x3 = xx(inl)
            y3 = yy(inl)
            jx1 = sx * x1 + xoff
            jy1 = sy * y1 + yoff
            jx2 = sx * x2 + xoff
            jy2 = sy * y2 + yoff
            jx3 = sx * x3 + xoff
            jy3 = sy * y3 + yoff
            g.DrawLine(mypen1, jx1, jy1, jx2, jy2)
            g.DrawLine(mypen1, jx2, jy2, jx3, jy3)
            g.DrawLine(mypen1, jx3, jy3, jx1, jy1)
        Next
        ' nodecode = 1 and elmcode = 1 switch on the number labels; the 番号表示 and 番号非表示 handlers
        ' set both together.
        If nodecode = 1 Then
            For ip = 1 To np
                jx1 = xxgr00(ip)
                jy1 = yygr00(ip)
                g.DrawString(Str(ip), myfont2, Brushes.Black, jx1, jy1)
            Next
        End If
        If elmcode = 1 Then
            For ie = 1 To ne
                inr = ii(ie)
                inm = jj(ie)
                inl = kk(ie)
                x1 = xxgr00(inr)
                y1 = yygr00(inr)
                x2 = xxgr00(inm)
                y2 = yygr00(inm)
                x3 = xxgr00(inl)
                y3 = yygr00(inl)
                ' Element numbers sit at the centroid of the three corners.
                xcenter = (x1 + x2 + x3) / 3.0
                ycenter = (y1 + y2 + y3) / 3.0

                g.DrawString(Str(ie), myfont2, Brushes.Blue, xcenter, ycenter)
            Next
        End If
        '  荷重の表示

        For i = 1 To nf
            ' ff lists loaded nodes; tf1 holds two entries per node, 2n-1 for x and 2n for y, so
            ' node 5 reads tf1(9) and tf1(10).
            jx1 = xxgr00(ff(i))
            jy1 = yygr00(ff(i))
            drawloadvec(jx1, jy1, tf1(2 * ff(i) - 1), tf1(2 * ff(i)))
        Next
        '   境界条件表示
        For i = 1 To nb
            jx1 = xxgr00(ib(i))
            jy1 = yygr00(ib(i))
            ' ifix uses the same two-per-node layout as tf1 for the x and y restraint codes of
            ' node ib(i).
            ifx1 = ifix(2 * ib(i) - 1)
            ifx2 = ifix(2 * ib(i))
            drawfixmark(jx1, jy1, ifx1, ifx2)
        Next
        ' The band width is recomputed on every repaint so the status bar matches the current
        ' numbering.
        bandwidth()
        ToolStripStatusLabel1.Text = "( 総節点数 = " & np & " , " &
                                                    "総要素数 = " & ne & " , " &
                                                        "バンド幅 = " & ibandwidth & " )"
        mypen1.Dispose()

    End Sub
    ''' <summary>
    ''' Same picture as draw1, but every position comes from the working coordinates xxgr0/yygr0,
    ''' and element numbers are drawn in red slightly left of the centroid; it does not call
    ''' bandwidth, so the status bar shows the last computed ibandwidth.
    ''' </summary>
    Private Sub draw1mag()
        Dim i, ip, ie, inr, inl, inm, ifx1, ifx2 As Integer
        Dim jx1, jx2, jx3, jy1, jy2, jy3 As Single
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = bmp
        If g IsNot Nothing Then g.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)
        Dim mypen1 As New Pen(Color.Black, 1.5F)
        g.Clear(Color.White)
        Dim x1, x2, x3, y1, y2, y3, xcenter, ycenter As Single
        For ie = 1 To ne
            jx1 = xxgr0(ii(ie))
            jy1 = yygr0(ii(ie))
            jx2 = xxgr0(jj(ie))
            jy2 = yygr0(jj(ie))
            jx3 = xxgr0(kk(ie))
            jy3 = yygr0(kk(ie))
            g.DrawLine(mypen1, jx1, jy1, jx2, jy2)
            g.DrawLine(mypen1, jx2, jy2, jx3, jy3)
            g.DrawLine(mypen1, jx3, jy3, jx1, jy1)
        Next
        If nodecode = 1 Then
            For ip = 1 To np
                jx1 = xxgr0(ip)
                jy1 = yygr0(ip)
                g.DrawString(Str(ip), myfont2, Brushes.Black, jx1, jy1)
            Next
        End If
        If elmcode = 1 Then
            For ie = 1 To ne
                inr = ii(ie)
                inm = jj(ie)
                inl = kk(ie)
                x1 = xxgr0(inr)
                y1 = yygr0(inr)
                x2 = xxgr0(inm)
                y2 = yygr0(inm)
                x3 = xxgr0(inl)
                y3 = yygr0(inl)
                xcenter = (x1 + x2 + x3) / 3
                ycenter = (y1 + y2 + y3) / 3
                g.DrawString(Str(ie), myfont2, Brushes.Red, 0.99 * xcenter, ycenter)
            Next
        End If
        '  荷重の表示

        For i = 1 To nf
            jx1 = xxgr0(ff(i))
            jy1 = yygr0(ff(i))
            drawloadvec(jx1, jy1, tf1(2 * ff(i) - 1), tf1(2 * ff(i)))
        Next
        '   境界条件表示
        For i = 1 To nb
            jx1 = xxgr0(ib(i))
            jy1 = yygr0(ib(i))
            ifx1 = ifix(2 * ib(i) - 1)
            ifx2 = ifix(2 * ib(i))
            drawfixmark(jx1, jy1, ifx1, ifx2)
        Next
        ToolStripStatusLabel1.Text = "( 総節点数 = " & np & " , " &
                                                    "総要素数 = " & ne & " , " &
                                                        "バンド幅 = " & ibandwidth & " )"
        mypen1.Dispose()
    End Sub
    Private Sub 番号非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 要素番号節点番号非表示ToolStripMenuItem.Click
        elmcode = 0
        nodecode = 0
        Me.Cursor = Cursors.WaitCursor
        ' setup builds the adjacency and idiff that optnum needs; optnum repaints on its own, so
        ' draw1 runs twice in this handler.
        setup()
        optnum()

        ' After the first renumbering, the RENUMBER item stays disabled.
        renumflag = renumflag + 1
        draw1()

        Me.Cursor = Cursors.Default
        If renumflag >= 1 Then
            RENUMBERToolStripMenuItem.Enabled = False
            Return
        End If

    End Sub
    Private Sub 番号表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 要素番号節点番号表示ToolStripMenuItem.Click
        elmcode = 1
        nodecode = 1
        Me.Cursor = Cursors.WaitCursor
        setup()
        optnum()
        renumflag = renumflag + 1
        draw1()

        Me.Cursor = Cursors.Default
        If renumflag >= 1 Then
            RENUMBERToolStripMenuItem.Enabled = False
            Return
        End If
    End Sub


    ''' <summary>
    ''' Refits the scale to the current coordinates before painting, unlike the renumber handlers,
    ''' which keep the scale and only move nodes.
    ''' </summary>
    Private Sub メッシュ生成番号非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メッシュ生成番号非表示ToolStripMenuItem.Click
        elmcode = 0
        nodecode = 0
        scaleset()
        draw1()

    End Sub

    Private Sub メッシュ生成番号表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メッシュ生成番号表示ToolStripMenuItem.Click
        elmcode = 1
        nodecode = 1
        scaleset()
        draw1()
    End Sub
    ''' <summary>
    ''' Builds each node's neighbour list from the elements: corners are copied into jt as three
    ''' columns of stride mxnd, and node nd's list occupies memjt((nd-1)*8+1 onward) with its length
    ''' in jmem(nd), giving eight slots per node. idiff ends as the largest number gap between two
    ''' nodes sharing an element, never below 1. E.g. element (3,7,5) gives node 3 the neighbours 7
    ''' and 5 and makes idiff at least 4.
    ''' </summary>
    Private Sub setup()
        Dim k, n, nnode1, ifound, nd, inode, m As Integer
        For k = 1 To ne
            jt(k) = ii(k)
            jt(k + mxnd) = jj(k)
            jt(k + 2 * mxnd) = kk(k)
        Next
        idiff = 1
        For n = 1 To np
            jmem(n) = 0
        Next
        For n = 1 To ne
            For nnode1 = 1 To 3
                nd = jt(mxnd * (nnode1 - 1) + n)
                ' A zero corner ends that element's corner list.
                If nd = 0 Then Exit For
                ifound = (nd - 1) * 8
                For k = 1 To 3
                    If k <> nnode1 Then
                        inode = jt(mxnd * (k - 1) + n)
                        If inode = 0 Then Exit For
                        For m = 1 To jmem(nd)
                            ' A neighbour already listed is skipped, so an edge shared by two
                            ' elements is stored once at each end.
                            If memjt(ifound + m) = inode Then GoTo 287
                        Next m
                        jmem(nd) = jmem(nd) + 1
                        memjt(ifound + jmem(nd)) = inode
                        If Math.Abs(nd - inode) > idiff Then idiff = Math.Abs(nd - inode)
                    End If
287:            Next k
            Next nnode1
        Next n
    End Sub
    ''' <summary>
    ''' Tries every node as a breadth-first start and numbers nodes in visiting order. It keeps the
    ''' start whose largest gap between a node and its newly numbered neighbours is smallest. Local
    ''' arrays of size mxnd bound np.
    ''' </summary>
    Private Sub optnum()
        Dim i, n, m1, ns, jump, index, node, ml, k1, idelt, ndel As Integer
        Dim k, m, nnode1, nd, ifound, inode As Integer
        Dim jnn() As Object
        ' queue, xxx and yyy are declared without a type, so they hold Object values; with indices
        ' 0 to mxnd they cap np at mxnd.
        Dim queue(mxnd)
        ReDim jnn(mxnd)
        Dim xxx(mxnd)
        Dim yyy(mxnd)
        ' The best gap starts at idiff from the current numbering. A start is kept only if it
        ' stays below this; if none is, jnt keeps the current numbering.
        idelt = idiff
        ' jnt(old) is the new number; the identity start means nothing changes unless a better
        ' start is found.
        For m = 1 To np
            jnt(m) = m
        Next m
        ' Each start n is tried in turn; jnn(node) receives the node's position in the
        ' breadth-first queue, which becomes its new number, and 0 means not yet reached.
        For n = 1 To np
            For ns = 1 To np
                jnn(ns) = 0
                queue(ns) = 0
            Next

            jump = 0
            i = 1
            queue(1) = n
            jnn(n) = 1
            index = 1
            Do
                ml = jmem(queue(i))
                If ml <> 0 Then
                    k1 = (queue(i) - 1) * 8
                    For m1 = 1 To ml
                        node = memjt(k1 + m1)
                        If jnn(node) > 0 Then Continue For
                        index = index + 1
                        queue(index) = node
                        jnn(node) = index
                        ' The gap is between the new number of the node being expanded (its queue
                        ' position i) and that of the neighbour just added. Reaching the best gap
                        ' so far abandons this start at once, so on a tie the earlier start wins.
                        ndel = Math.Abs(i - index)
                        If ndel >= idelt Then GoTo 321
                        If ndel <= jump Then Continue For
                        jump = ndel
                    Next

                    ' Stops once all np nodes are queued; this check runs only after a node with
                    ' neighbours has been expanded.
                    If index = np Then Exit Do
                End If
                i = i + 1
                ' The queue ran out first: the elements do not join every node to this start, so
                ' it cannot number them all and is passed over.
                If i > index Then GoTo 321
            Loop
            ' Reaching here means every node was numbered with all gaps below idelt, so this start
            ' becomes the new best. E.g. node 1 neighbouring only 3, and 3 neighbouring 1 and 2
            ' (idiff 2): start 1 numbers nodes 1, 3, 2 as 1, 2, 3 with gap 1; starts 2 and 3 then
            ' reach gap 1 and are dropped, leaving jnt = (1, 3, 2).
            idelt = jump

            For m = 1 To np
                jnt(m) = jnn(m)
            Next
321:    Next n

        ' Element corners are rewritten through jnt, so an element that referred to old node m now
        ' refers to jnt(m).
        For m = 1 To ne
            ii(m) = jnt(ii(m))
            jj(m) = jnt(jj(m))
            kk(m) = jnt(kk(m))
        Next m

        ' Coordinates are scattered through the temporaries, so node jnt(m) gets the old node m's
        ' position. Restraints and loads move with their nodes.
        Dim ifix0 = ifix.Clone(), tf10 = tf1.Clone(), uu0 = uu.Clone(), vv0 = vv.Clone()
        For m = 1 To np
            xxx(jnt(m)) = xx(m)
            yyy(jnt(m)) = yy(m)
            ifix(2 * jnt(m) - 1) = ifix0(2 * m - 1) : ifix(2 * jnt(m)) = ifix0(2 * m)
            tf1(2 * jnt(m) - 1) = tf10(2 * m - 1) : tf1(2 * jnt(m)) = tf10(2 * m)
            uu(jnt(m)) = uu0(m) : vv(jnt(m)) = vv0(m)
        Next m
        For m = 1 To nb
            ib(m) = jnt(ib(m))
        Next m
        For m = 1 To nf
            ff(m) = jnt(ff(m))
        Next m

        ' Screen positions are recomputed with the current scale rather than refitted, so the
        ' picture keeps its frame.
        For m = 1 To np
            xx(m) = xxx(m)
            yy(m) = yyy(m)
            xxgr00(m) = sx * xx(m) + xoff
            yygr00(m) = sy * yy(m) + yoff
            xxgr0(m) = xxgr00(m)
            yygr0(m) = yygr00(m)
        Next m
        ' Repaints before the adjacency is rebuilt; the bandwidth call inside draw1 reads only ii,
        ' jj and kk, which are already renumbered.
        draw1()
        ' Rebuilds the same adjacency as setup under the new numbering, so jmem, memjt and idiff
        ' describe the renumbered mesh for the next run.
        For k = 1 To ne
            jt(k) = ii(k)
            jt(k + mxnd) = jj(k)
            jt(k + 2 * mxnd) = kk(k)
        Next
        idiff = 1
        For n = 1 To np
            jmem(n) = 0
        Next
        For n = 1 To ne
            For nnode1 = 1 To 3
                nd = jt(mxnd * (nnode1 - 1) + n)
                If nd = 0 Then Exit For
                ifound = (nd - 1) * 8
                For k = 1 To 3
                    If k <> nnode1 Then
                        inode = jt(mxnd * (k - 1) + n)
                        If inode = 0 Then Exit For
                        For m = 1 To jmem(nd)
                            If memjt(ifound + m) = inode Then GoTo 261
                        Next m
                        jmem(nd) = jmem(nd) + 1
                        memjt(ifound + jmem(nd)) = inode
                        If Math.Abs(nd - inode) > idiff Then idiff = Math.Abs(nd - inode)
                    End If
261:            Next k
            Next nnode1
        Next n
    End Sub
    ''' <summary>
    ''' Takes the largest spread between corner numbers over all elements and doubles spread+1 for
    ''' two unknowns per node. nmax ends holding the smallest corner and nmin the largest; only
    ''' their absolute difference is used. E.g. corners (4,9,6) give spread 5 and ibandwidth 12;
    ''' with no elements ibandwidth is 2.
    ''' </summary>
    Public Sub bandwidth()
        Dim i, ndel, inode1, inode2, inode3, nmax, nmin As Integer
        ndel = 0
        For i = 1 To ne
            inode1 = ii(i)
            inode2 = jj(i)
            inode3 = kk(i)
            nmax = inode1
            nmin = inode1
            If inode2 <= nmax Then nmax = inode2
            If inode2 >= nmin Then nmin = inode2
            If inode3 <= nmax Then nmax = inode3
            If inode3 >= nmin Then nmin = inode3
            If Math.Abs(nmin - nmax) >= ndel Then ndel = Math.Abs(nmin - nmax)
        Next
        ibandwidth = 2 * (ndel + 1)
    End Sub

    ''' <summary>
    ''' loadflag is cleared before the modal dialog opens; mouse selection on the picture works only
    ''' while loadflag or dispflag is nonzero.
    ''' </summary>
    Private Sub 荷重条件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 荷重条件ToolStripMenuItem.Click
        Dim f2 As Form2 = New Form2
        loadflag = 0
        f2.ShowDialog()
        FEM解析ToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' dispflag is cleared before the restraint dialog opens, with the same effect on mouse
    ''' selection as loadflag.
    ''' </summary>
    Private Sub 変位拘束設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変位拘束設定ToolStripMenuItem.Click
        Dim f3 As Form3 = New Form3
        dispflag = 0
        f3.ShowDialog()
        FEM解析ToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns to the base view saved by scaleset: scale and offsets are restored, and both working
    ''' position sets, xxgr0/yygr0 and xxgr1/yygr1, are reset to xxgr00/yygr00 before repainting;
    ''' contourflag is cleared.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Dim i As Integer
        sx = sx0
        sy = sy0
        xoff = xoff0
        yoff = yoff0
        For i = 1 To np
            xxgr0(i) = xxgr00(i)
            yygr0(i) = yygr00(i)
            xxgr1(i) = xxgr00(i)
            yygr1(i) = yygr00(i)
        Next
        draw1()
        contourflag = 0
    End Sub

    ''' <summary>
    ''' Two clicks define the selection: the first anchors ptstart and starts rubber-band tracking;
    ''' the second fixes ptend, passes the rectangle to numbersearch and clears the selection flags,
    ''' so each dialog allows one selection.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim g As Graphics
        Dim x1, x2, rheight, rwidth As Integer
        'クリックで四角の左上の座標指定】
        '【ドラッグで(複数要素の抽出)】
        If loadflag = 0 And dispflag = 0 Then Exit Sub

        If drawflag = False Then
            '【スタート座標指定】
            ptstart.X = e.X
            ptstart.Y = e.Y
            drawflag = True
            ' -1 marks that no band has been drawn yet, so the first move has nothing to erase.
            ptend.X = -1 : ptend.Y = -1
        Else
            '【エンド座標指定】
            If ptend.X <> -1 Then
                'エンド座標のゴムバンドを削除する
                DrawRubberRectangle(ptstart, ptend)
            End If
            ' The last band is erased first because a reversible frame is undone by drawing it
            ' again.
            ptend.X = e.X
            ptend.Y = e.Y

            ' x1 and x2 become the left and top edges whatever the drag direction; e.g. start
            ' (120,80) and end (40,150) give x1=40, x2=80, width 80 and height 70.
            If ptstart.X < ptend.X Then
                x1 = ptstart.X
            Else
                x1 = ptend.X
            End If
            If ptstart.Y < ptend.Y Then
                x2 = ptstart.Y
            Else
                x2 = ptend.Y
            End If
            rwidth = Math.Abs(ptstart.X - ptend.X)
            rheight = Math.Abs(ptstart.Y - ptend.Y)
            g = Me.PictureBox1.CreateGraphics()

            ' The selection is passed as left, top, width and height in picture-box pixels.
            numbersearch(x1, x2, rwidth, rheight)
            dispflag = 0
            loadflag = 0
            uflag = 0
            vflag = 0

            g.Dispose()
            drawflag = False
        End If
    End Sub

    ''' <summary>
    ''' While tracking, each move erases the previous band and draws a new one to the cursor, so
    ''' only one band is visible.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If drawflag = False Then Exit Sub

        If ptend.X <> -1 Then
            'ゴムバンドを消去
            DrawRubberRectangle(ptstart, ptend)
        End If
        ptend.X = e.X
        ptend.Y = e.Y
        'ゴムバンドを表示
        DrawRubberRectangle(ptstart, ptend)
    End Sub
    ''' <summary>
    ''' DrawReversibleFrame works in screen coordinates, hence the PointToScreen conversions, and it
    ''' draws reversibly, so a second call with the same points leaves the screen as it was. The
    ''' rectangle is normalised to a top-left corner and a positive size.
    ''' </summary>
    Private Sub DrawRubberRectangle(ByVal p1 As Point, ByVal p2 As Point)

        'p1とp2を結ぶ四角のゴムバンドを描く
        'ピクチャボックス上の座標をスクリーン上の座標に変換する
        p1 = PictureBox1.PointToScreen(p1)
        p2 = PictureBox1.PointToScreen(p2)

        '四角のより小さいX、Yを取得
        Dim r As Rectangle
        If p1.X < p2.X Then
            r.X = p1.X
        Else
            r.X = p2.X
        End If
        If p1.Y < p2.Y Then
            r.Y = p1.Y
        Else
            r.Y = p2.Y
        End If
        '四角の横幅、高さを取得
        r.Width = Math.Abs(p2.X - p1.X)
        r.Height = Math.Abs(p2.Y - p1.Y)

        '四角のゴムバンドを描く
        ControlPaint.DrawReversibleFrame(r, Color.White, FrameStyle.Dashed)
    End Sub

End Class
