' Runs a linear finite element analysis of a plane-stress or plane-strain model meshed with
' three-node triangles, with two displacement unknowns per node. fileinput reads nodes, materials,
' elements, supports and loads into form-wide arrays. femanal then calls alloc, fmtk, fix1 and
' skyline1 in that order. These share the profile arrays io, lo and tk, the load vector tf and the
' displacement vector tu: alloc sizes the profile, fmtk adds each element's stiffness into tk,
' fix1 imposes prescribed displacements, and skyline1 factors and solves in place. deformed then
' draws the displaced mesh scaled from tu.
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These hold the bounding box of the node coordinates, set in fileinput. They are Object, so
    ''' their comparisons with Single values are late-bound.
    ''' </summary>
    Public xmax, ymax As Object
    Public xmin, ymin As Object

    ''' <summary>
    ''' Expects fileinput to have run, since it relies on np2, nf, ff, nb, ib, uu, vv and tf1 from
    ''' it. It can be run again on the same data because it restores tf and tu first.
    ''' </summary>
    Public Sub femanal()
        ' skyline1 overwrites tf. tf is cleared and the loads kept in tf1 are copied back for
        ' loaded nodes.
        For i = 1 To np2
            tf(i) = 0
        Next
        If nf <> 0 Then
            For i = 1 To nf
                tf(2 * ff(i) - 1) = tf1(2 * ff(i) - 1)
                tf(2 * ff(i)) = tf1(2 * ff(i))
            Next
        End If
        ' skyline1 replaced tu with the last solution, so each supported node's prescribed values
        ' are put back from uu and vv before fix1 reads them.
        For i = 1 To nb
            tu(2 * ib(i) - 1) = uu(ib(i))
            tu(2 * ib(i)) = vv(ib(i))
            tu0(2 * ib(i) - 1) = uu(ib(i))
            tu0(2 * ib(i)) = vv(ib(i))
        Next
        ' Order matters: alloc builds the profile, fmtk fills tk up to lo(np2), fix1 applies
        ' supports, and skyline1 solves into tu. output1 comes last, so its largest Mises stress
        ' stays in the status bar.
        Me.Cursor = Cursors.WaitCursor
        alloc()
        fmtk()
        fix1()
        skyline1()
        nodeflag = 0 : elmflag = 0
        draw1()
        deformed()
        output1()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads a data file into the model. With iremeshcode 0 the file is chosen with OpenFileDialog1
    ''' and its name kept in FNAME (a cancel changes nothing); otherwise FNAME is read again. The
    ''' drawing box is set from PictureBox1 and the mesh scaled to it; nothing is drawn.
    ''' </summary>
    Public Sub dataread()
        If iremeshcode = 0 Then
            OpenFileDialog1.Filter = "データファイル(*.da?)|*.da?"
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            FNAME = OpenFileDialog1.FileName
        End If
        fileinput()
        ' With a box 500 pixels wide and 400 high, this gives x from 30 to 430 and y from 32 to
        ' 352.
        xg1 = 0.06 * PictureBox1.Width
        yg1 = 0.08 * PictureBox1.Height
        xg2 = 0.86 * PictureBox1.Width
        yg2 = 0.88 * PictureBox1.Height
        scaleset()
    End Sub

    '    ↓    ↓    ↓    ↓    ↓    ↓    ↓    ファイル入力処理
    Public Sub fileinput()

        Dim ipp As Integer
        Dim xxx, yyy As Single
        Dim i As Integer
        Dim i1 As Integer, i2 As Integer, i3 As Integer, ibb As Integer
        Dim nn As Integer
        Dim uu As Single, vv As Single
        Dim fx As Single, fy As Single

        ' Reads FNAME: the counts np, nm, ne, nb, nf, then nodes (number, x, y), materials
        ' (number, E, Poisson ratio, thickness), elements (number, three nodes, material),
        ' supports (node, x flag, x value, y flag, y value), loads (node, fx, fy) and a title.
        FileOpen(1, FNAME, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
        Input(1, np)
        Input(1, nm)
        Input(1, ne)
        Input(1, nb)
        Input(1, nf)
        ' Node n has its x unknown at 2n - 1 and its y unknown at 2n.
        np2 = 2 * np

        For i = 1 To np2
            tf(i) = 0
            ifix(i) = 0
            tu(i) = 0
            tf1(i) = 0
        Next i

        For i = 1 To np
            xx(i) = 0
            yy(i) = 0
            ee(i) = 0
            mm(i) = 0
            pp(i) = 0
            hh(i) = 0
        Next i

        For i = 1 To np
            Input(1, ipp)
            Input(1, xxx)
            Input(1, yyy)
            xx(i) = xxx
            yy(i) = yyy
            ' The first node seeds the bounds and later nodes widen them.
            If i = 1 Then xmin = xxx : xmax = xxx : ymin = yyy : ymax = yyy
            If xx(ipp) > xmax Then xmax = xx(ipp)
            If yy(ipp) > ymax Then ymax = yy(ipp)
            If xx(ipp) < xmin Then xmin = xx(ipp)
            If yy(ipp) < ymin Then ymin = yy(ipp)
            ' Nodes must appear in order 1 to np; a mismatch shows the node number and reaches
            ' Stop.
            If i <> ipp Then
                MessageBox.Show("節点データエラー  節点No= " & ipp)
                Stop
            End If
        Next i
        ' dxy is the larger side of the bounding box: x from 0 to 10 and y from 0 to 4 give dxy =
        ' 10. deformed scales displacements by it.
        dxy = Math.Abs(xmax - xmin)
        If Math.Abs(ymax - ymin) > dxy Then dxy = Math.Abs(ymax - ymin)

        For i = 1 To nm
            Input(1, mm(i))
            Input(1, ee(i))
            Input(1, pp(i))
            Input(1, hh(i))
            ibb = mm(i)
            If ibb <> i Then
                MessageBox.Show(" 材 料データエラー !! --順序がおかしい ??-- ")
                Stop
            End If
        Next i

        For i = 1 To ne
            Input(1, nn)
            Input(1, i1)
            Input(1, i2)
            Input(1, i3)
            ' mm(i) now takes the element's material number, replacing the values read in the
            ' material loop; fmtk reads it as mm(iel).
            Input(1, mm(i))
            ' Nodes are stored at the element number read, nn, which must equal i.
            ii(nn) = i1
            jj(nn) = i2
            kk(nn) = i3
            If i <> nn Then
                MessageBox.Show(" 要素データエラー !! 順序がおかしい ?? ")
                Stop
            End If
        Next i

        ' The unknown arrays are cleared again, this time including tu0, before supports and loads
        ' fill them.
        For i = 1 To np2
            ifix(i) = 0
            tu(i) = 0
            tu0(i) = 0
            tf(i) = 0
            tf1(i) = 0
        Next i

        For i = 1 To nb
            Input(1, ipp)
            Input(1, i1)
            Input(1, uu)
            Input(1, i2)
            Input(1, vv)
            ib(i) = ipp
            ' The locals uu and vv hide the form's uu and vv, so Me. is needed to keep the
            ' per-node values that femanal restores.
            Me.uu(ipp) = uu : Me.vv(ipp) = vv
            ' Any nonzero flag fixes that direction in fix1. For a free direction the value still
            ' goes into tu, but skyline1 overwrites it.
            ifix(2 * ipp - 1) = i1
            ifix(2 * ipp) = i2
            tu(2 * ipp - 1) = uu
            tu(2 * ipp) = vv
            tu0(2 * ipp - 1) = uu
            tu0(2 * ipp) = vv
        Next i

        If nf <> 0 Then
            For i = 1 To nf
                Input(1, ipp)
                Input(1, fx)
                Input(1, fy)
                ' If a node is listed twice, the later line's loads replace the earlier ones.
                ff(i) = ipp
                tf(2 * ipp - 1) = fx
                tf(2 * ipp) = fy
                tf1(2 * ipp - 1) = fx
                tf1(2 * ipp) = fy
            Next i
        End If
        ' The title is read last, after all counts and tables.
        Input(1, NAME1)
        FileClose(1)
    End Sub
    '    ↑    ↑    ↑    ↑    ↑    ↑    ↑    ファイル入力

    Public Sub deformed()
        ' xxdef and yydef hold each node's deformed x and y, indexed by node number up to mxnd.
        Dim a As Single, xxdef(mxnd) As Single, yydef(mxnd) As Single
        Dim xx1, xx2, xx3, yy1, yy2, yy3, xxx1, xxx2, xxx3, yyy1, yyy2, yyy3 As Single
        Dim c As Single, a2 As Single, ax As Single
        Dim i, n As Integer, n2 As Integer
        Dim xy As String
        Dim pen1 As Pen

        ' Finds the unknown with the largest absolute displacement; because the test is >=, a tie
        ' goes to the later unknown.
        a = 0
        For i = 1 To np * 2
            a2 = Math.Abs(tu(i))
            If a2 >= a Then
                a = a2 : ax = tu(i) : n = i
            End If
        Next i

        ' Turns the unknown index into a node and a direction: n = 7 is odd, so it is x at node 4,
        ' while n = 8 is y at node 4.
        n2 = n Mod 2
        If n2 = 1 Then
            xy = "x" : n = (n + 1) / 2
        Else
            xy = "y" : n = n / 2
        End If

        ' c scales displacements so the largest is drawn as 8% of dxy; for example, dxy = 10 and a
        ' = 0.002 give c = 400 and a 0.8 shift. With no displacement, c = 1 draws the undeformed
        ' mesh.
        If a = 0 Then
            c = 1
        Else
            c = 0.08 * Math.Abs(dxy) / a
        End If

        For i = 1 To np
            xxdef(i) = 0 : yydef(i) = 0
        Next i
        For i = 1 To np
            xxdef(i) = xx(i) + c * tu(2 * i - 1) : yydef(i) = yy(i) + c * tu(2 * i)
        Next i
        pen1 = New Pen(Color.Brown, 1.6)
        pen1.DashStyle = Drawing2D.DashStyle.Dot
        For i = 1 To ne
            xx1 = xxdef(ii(i)) : yy1 = yydef(ii(i))
            xx2 = xxdef(jj(i)) : yy2 = yydef(jj(i))
            xx3 = xxdef(kk(i)) : yy3 = yydef(kk(i))
            ' Model coordinates become pixels through the scale factors sx and sy and the offsets
            ' xoff and yoff.
            xxx1 = sx * xx1 + xoff : yyy1 = sy * yy1 + yoff
            xxx2 = sx * xx2 + xoff : yyy2 = sy * yy2 + yoff
            xxx3 = sx * xx3 + xoff : yyy3 = sy * yy3 + yoff
            g.DrawLine(pen1, xxx1, yyy1, xxx2, yyy2)
            g.DrawLine(pen1, xxx2, yyy2, xxx3, yyy3)
            g.DrawLine(pen1, xxx3, yyy3, xxx1, yyy1)
        Next i
        pen1.Dispose()
        ' ax keeps its sign, so the message shows which way the largest move goes.
        ToolStripStatusLabel1.Text = " ■最大変位 = " & ax & " (節点番号 " & n & " , " & xy & " 方向)"

    End Sub

    Private Sub ヤング率ほかToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヤング率ほかToolStripMenuItem.Click
        Dim Form4 As New Form4
        Form4.ShowDialog()
    End Sub


    '#####################  配 列 確 保 (  Skyline  ) ####################
    Private Sub alloc()
        ' io(r) becomes the lowest column that row r of the stiffness matrix can touch, and lo(r)
        ' the position of row r's diagonal in tk. Row r stores columns io(r) to r in order, so
        ' entry (r, c) sits at lo(r) - r + c.
        Dim i, j, jmin, iel, irow, idiag As Integer
        '/*++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '    AA. 節点番号配列 lo(),  io() に初期値を設定する.
        ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++*/
        For i = 1 To np2
            ' Starting with io(i) = i means a row touched by no element holds only its diagonal.
            io(i) = i
        Next i

        '/*++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '    AB.  配列 io(), lo()に np,neを代入する.
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++*/
        For iel = 1 To ne
            Dim t(3) As Integer
            t(1) = ii(iel)
            t(2) = jj(iel)
            t(3) = kk(iel)

            ' The lowest node of the triangle gives the lowest column any of its six unknowns
            ' couples to. For example, nodes 3, 5 and 4 give jmin 3 and idiag 5, so rows 5 to 10
            ' get io no larger than 5.
            jmin = t(1)
            For i = 2 To 3
                If t(i) < jmin Then jmin = t(i)
            Next i

            idiag = (2 * jmin) - 1
            For j = 1 To 3
                irow = (2 * t(j)) - 1
                If (idiag < io(irow)) Then io(irow) = idiag
                If (idiag < io(irow + 1)) Then io(irow + 1) = idiag
            Next j
        Next iel

        '/*++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '    AC.  io[*] -> lo[*]
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++*/
        lo(1) = 1
        For iel = 2 To np2
            ' Each row adds its width, i - io(i) + 1. For example, io(2) = 1 gives lo(2) = 1 + 1 +
            ' 1 = 3, so row 2 holds columns 1 and 2 at positions 2 and 3.
            lo(iel) = lo(iel - 1) + (iel - io(iel)) + 1
        Next iel

        ' lo(np2) is the total number of tk entries that fmtk and skyline1 use; above 30000000 the
        ' run halts with a message.
        If lo(np2) > 30000000 Then
            MessageBox.Show("Memory over  Table lo = " & lo(np2))
            Stop
        End If
    End Sub
    'END of Alloc

    Public Sub fmtk()
        Dim Dmat(3, 3) As Single, DBmat(3, 6) As Single, Esel(,) As Single
        Dim emd As Single, enu As Single, it, jt As Integer
        Dim Bmat(3, 6) As Single, area, th, ath As Single
        Dim em, ss() As Single
        Dim i, j, k, nc, iel As Integer
        Dim x1, y1, x2, y2, x3, y3 As Single
        ReDim ss(6), Esel(6, 6)
        ' Only positions 1 to lo(np2) are cleared and used, matching the profile from alloc.
        For i = 1 To lo(np2)
            tk(i) = 0
        Next i
        For iel = 1 To ne
            i = ii(iel)
            j = jj(iel)
            nc = kk(iel)
            x1 = xx(i) : y1 = yy(i)
            x2 = xx(j) : y2 = yy(j)
            x3 = xx(nc) : y3 = yy(nc)
            em = mm(iel)
            emd = ee(em) : enu = pp(em) : th = hh(em)
            ' area is twice the signed triangle area, so Bmat holds the B matrix with its 1/(2A)
            ' factor. Esel is quadratic in Bmat and ath uses the absolute value, so either node
            ' order gives the same stiffness.
            area = (x2 - x1) * (y3 - y1) - (y2 - y1) * (x3 - x1)
            ath = Math.Abs(area) / 2.0
            ' A nonzero thickness multiplies the area. Zero thickness leaves the area as it is and
            ' selects the plane-strain D matrix below, so the thickness is then taken as one.
            If th <> 0 Then ath = ath * th
            Bmat(1, 1) = (y2 - y3) / area
            Bmat(1, 3) = (y3 - y1) / area
            Bmat(1, 5) = (y1 - y2) / area
            Bmat(2, 2) = (x3 - x2) / area
            Bmat(2, 4) = (x1 - x3) / area
            Bmat(2, 6) = (x2 - x1) / area
            ' Row 3 holds the shear strain terms: each node's x column takes the row 2 value and
            ' its y column the row 1 value.
            For k = 1 To 5 Step 2
                Bmat(3, k) = Bmat(2, k + 1)
                Bmat(3, k + 1) = Bmat(1, k)
            Next k
            ' This is plane stress with thickness th; both branches put the shear modulus E / (2(1
            ' + nu)) in Dmat(3,3). For example, E = 200000 and nu = 0.3 give Dmat(1,1) of about
            ' 219780 and Dmat(3,3) of about 76923.
            If th <> 0 Then    'th  鋼板の厚さ
                Dmat(1, 1) = emd / (1.0 - enu * enu)
                Dmat(1, 2) = Dmat(1, 1) * enu
                Dmat(2, 1) = Dmat(1, 2)
                Dmat(2, 2) = Dmat(1, 1)
                Dmat(3, 3) = 0.5 * emd / (1.0 + enu)
            Else
                ' Plane strain; nu = 0.5 makes the denominator zero.
                Dmat(1, 1) = emd * (1.0 - enu) / ((1.0 + enu) * (1.0 - 2.0 * enu))
                Dmat(1, 2) = emd * enu / ((1.0 + enu) * (1.0 - 2.0 * enu))
                Dmat(2, 1) = Dmat(1, 2)
                Dmat(2, 2) = Dmat(1, 1)
                Dmat(3, 3) = 0.5 * emd / (1.0 + enu)
            End If

            ' DBmat = D B, then Esel = B transposed D B, times area times thickness. Entries of
            ' Dmat and Bmat never set stay zero.
            Call mult(Dmat, Bmat, DBmat, 3, 3, 6)
            Call wult(Bmat, DBmat, Esel, 6, 3, 6)
            Call sult(ath, Esel, 6)
            ' ss maps the six element unknowns to global unknowns, x at 2n - 1 and y at 2n for
            ' node n.
            ss(1) = 2 * i - 1 : ss(2) = 2 * i
            ss(3) = 2 * j - 1 : ss(4) = 2 * j
            ss(5) = 2 * nc - 1 : ss(6) = 2 * nc
            For it = 1 To 6
                For jt = 1 To 6
                    ' Only pairs whose row ss(jt) is not below the column ss(it) are added, so the
                    ' lower triangle is stored by rows and the symmetry of Esel covers the rest.
                    ' nc is reused here as the tk position, since the third node's unknowns are
                    ' already in ss. For example, ss(jt) = 10 and ss(it) = 7 go to lo(10) - 3.
                    If (ss(it) <= ss(jt)) Then
                        nc = lo((ss(jt))) - (ss(jt) - ss(it))
                        tk(nc) = tk(nc) + Esel(it, jt)
                    End If
                Next jt
            Next it
        Next iel
    End Sub

    '      *********************************************************************
    '      *********************************************************************
    '      ***                                                               ***
    '      ***      行列の積     C = A * B                                   ***
    '      ***                       A:LXM , B:MXN , C:LXN                   ***
    '      ***                                                               ***
    '      ***                     < ULTMTX15 >                              ***
    '      ***                                                               ***
    '      *********************************************************************
    '      *********************************************************************
    Public Sub mult(ByRef a(,) As Single, ByRef b(,) As Single, ByRef c(,) As Single, l As Integer, m As Integer, n As Integer)
        ' Indices start at 1, and row and column 0 are never touched. c must not be the same array
        ' as a or b, since each c(i, j) is zeroed before its sum.
        Dim i, j, k As Integer
        For i = 1 To l
            For j = 1 To n
                c(i, j) = 0
                For k = 1 To m
                    c(i, j) = c(i, j) + a(i, k) * b(k, j)
                Next k
            Next j
        Next i
    End Sub
    '      *********************************************************************
    '      *********************************************************************
    '      ***                                                               ***
    '      ***      行列の積の転置  C = A'* B                                 ***
    '      ***                       A:MXL , B:MXN , C:LXN                   ***
    '      ***                                                               ***
    '      ***                     < ULTMTX15 >                              ***
    '      ***                                                               ***
    '      *********************************************************************
    '      *********************************************************************
    Public Sub wult(ByRef a(,) As Single, ByRef b(,) As Single, ByRef c(,) As Single, l As Integer, m As Integer, n As Integer)
        ' Works like mult but reads a(k, i), so a is used transposed without building a copy.
        Dim i, j, k As Integer
        For i = 1 To l
            For j = 1 To n
                c(i, j) = 0
                For k = 1 To m
                    c(i, j) = c(i, j) + a(k, i) * b(k, j)
                Next k
            Next j
        Next i
    End Sub
    '      *********************************************************************
    '      *********************************************************************
    '      ***                                                               ***
    '      ***      行列とベクトルの積  c = A* b                              ***
    '      ***                        A:MXN, b:N ,  c:M                      ***
    '      ***                                                               ***
    '      ***                     < ULTMTX15 >                              ***
    '      ***                                                               ***
    '      *********************************************************************
    '      *********************************************************************
    Public Sub vult(ByRef a(,) As Single, ByRef b() As Single, ByRef c() As Single, m As Integer, n As Integer)
        Dim i, j As Integer
        For i = 1 To m
            c(i) = 0
            For j = 1 To n
                c(i) = c(i) + a(i, j) * b(j)
            Next j
        Next i
    End Sub
    '      *********************************************************************
    '      *********************************************************************
    '      ***                                                               ***
    '      ***      行列のスカラー倍  B = a * B                               ***
    '      ***                        B:NXN                                  ***
    '      ***                                                               ***
    '      ***                     < ULTMTX15 >                              ***
    '      ***                                                               ***
    '      *********************************************************************
    '      *********************************************************************
    Public Sub sult(ByRef a As Single, ByRef b(,) As Single, n As Integer)
        ' Scales b in place; a is only read, even though it is passed ByRef.
        Dim i, j As Integer
        For i = 1 To n
            For j = 1 To n
                b(i, j) = a * b(i, j)
            Next j
        Next i
    End Sub
    '   *********************
    '   ***   c o n d e n ***
    '   *********************
    '
    '    <<< 拘束条件の処理 >>>
    Private Sub fix1()
        ' For each unknown with a nonzero ifix flag, the known value tu(j) times column j is moved
        ' to the right-hand side. Row and column j are then zeroed in the profile, the diagonal is
        ' set to 1 and tf(j) to tu(j), so the solve returns tu(j) there.
        Dim i, j As Integer
        Dim n1, nt, n97, n96 As Integer
        For j = 1 To np2
            If ifix(j) <> 0 Then
                ' Row j's own entries are columns io(j) to j - 1; by symmetry they are also column
                ' j of those rows.
                If j <> 1 And io(j) <> j Then
                    n1 = io(j)
                    nt = j - 1
                    For i = n1 To nt
                        tf(i) = tf(i) - tu(j) * tk(lo(j) - j + i)
                        tk(lo(j) - j + i) = 0
                    Next i
                End If
                If j <> np2 Then
                    n97 = j + 1
                    n96 = np2
                    For i = n97 To n96
                        ' Later rows reach column j only if their profile starts at or before j.
                        ' Zeroing them here also means a later fixed row k finds its column j
                        ' entry already zero, so tf(j) keeps tu(j).
                        If io(i) <= j Then
                            tf(i) = tf(i) - tu(j) * tk(lo(i) - i + j)
                            tk(lo(i) - i + j) = 0
                        End If
                    Next i
                End If
                tk(lo(j)) = 1
                tf(j) = tu(j)
                ' io(j) = j marks row j as diagonal only, so skyline1 skips its off-diagonal work.
                io(j) = j
            End If
        Next j
    End Sub

    Private Sub skyline1()
        ' Factors the profile matrix in place as L D L transposed, keeping the unit lower L off
        ' the diagonal and D on it. It then solves with tf by forward substitution, division by D
        ' and back substitution.
        Dim n, nr, nu, lieg As Integer
        Dim sum As Single
        Dim e0 As Single
        ' Row 1 has only its diagonal, so factoring starts at row 2.
        For n = 2 To np2
            If io(n) <> n Then
                ' Each profile entry of row n is first reduced by the dot product with row nr over
                ' the columns both rows hold, from the larger of their io values to nr - 1.
                For nr = io(n) To n - 1
                    If io(nr) <> nr Then
                        lieg = io(n)
                        If io(nr) > lieg Then lieg = io(nr)
                        sum = 0
                        For nu = lieg To nr - 1
                            sum = sum + tk(lo(n) - n + nu) * tk(lo(nr) - nr + nu)
                        Next nu
                        tk(lo(n) - n + nr) = tk(lo(n) - n + nr) - sum
                    End If
                Next nr
                sum = 0
                ' Each reduced entry is divided by the pivot of its column to give L, while sum
                ' collects entry times L to reduce the diagonal. A zero pivot gives Infinity or
                ' NaN in Single arithmetic rather than an exception.
                For nu = io(n) To n - 1
                    e0 = tk(lo(n) - n + nu) / tk(lo(nu))

                    '#######　arrowhead(Entleg)
                    sum = sum + tk(lo(n) - n + nu) * e0
                    tk(lo(n) - n + nu) = e0
                Next nu
                tk(lo(n)) = tk(lo(n)) - sum
            End If
        Next n
        ' Forward substitution with the unit lower L.
        For n = 2 To np2
            sum = 0
            If io(n) <> n Then
                For nr = io(n) To n - 1
                    sum = sum + tk(lo(n) - n + nr) * tf(nr)

                    '#######　arrowhead(Entle)
                Next nr
                tf(n) = tf(n) - sum
            End If
        Next n
        ' Division by the diagonal D.
        For n = 1 To np2
            tf(n) = tf(n) / tk(lo(n))
        Next n
        ' Back substitution by columns: once tf(n) is final, it is subtracted from the earlier
        ' rows in row n's profile.
        For n = np2 To 2 Step -1
            If io(n) <> n Then
                For nr = io(n) To n - 1
                    tf(nr) = tf(nr) - tk(lo(n) - n + nr) * tf(n)

                    '#######　arrowhead(Entleg)
                Next nr
            End If
        Next n
        ' This copies the solution for every unknown, including fixed ones, which equal their
        ' prescribed values.
        For n = 1 To np2
            tu(n) = tf(n)
        Next n
    End Sub

End Class
