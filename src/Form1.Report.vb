' Writes a text report for a plane elasticity finite element run on constant-strain triangles,
' then derives nodal stresses. The report repeats the model arrays (nodes, materials, elements,
' constraints and loads) and the displacement vector tu. It then recomputes each element's stress
' from tu and stores it in sigma. After the file is closed and opened in an external editor, sigma
' is averaged onto the nodes into stress. The largest magnitude of each component goes to
' stressmax and stressmaxnode, so tu and the model arrays must already hold solved values.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub output1()

        ' Arrays are used from index 1, and a Dim inside the Sub resets them to zero on each call,
        ' so the d entries never set (the normal–shear couplings) stay zero.
        Dim bmat(3, 6), d(3, 3), db(3, 6), bdb(6, 6) As Single
        Dim eldisp(6), elstress(3) As Single
        Dim bb, e1, se1, s2, rxy, phi, cp, sp As Single
        Dim xj, yj, xk, yk, xq, yq As Single
        Dim ss, sig1, sig2, mises As Single
        Dim sigx, sigy, sigxy, ey, pos, thick As Single
        Dim i, j, k, m, nt, mem, comp As Integer
        Dim s1, spr As Object
        Dim pi As Single

        Dim p(), r() As Object
        Dim fnameto As String = "kekka"
        ' OpenMode.Output creates or overwrites the file kekka in the current directory, and every
        ' later Print(1, ...) writes to it until FileClose.
        FileOpen(1, fnameto, OpenMode.Output)
        Print(1, "********************************************************" + vbCrLf)
        Print(1, "*          有限要素法による平面弾性問題解析            *" + vbCrLf)
        Print(1, "*            ==  三角形一定ひずみ要素  ==              *" + vbCrLf)
        Print(1, "*               (  Skyline Method, VB2005 )            *" + vbCrLf)
        Print(1, "*                         Ver.1.01 (2007)              *" + vbCrLf)
        Print(1, "*                                                      *" + vbCrLf)
        Print(1, "*      ==  DATE & TIME " & Now & " == " & Space(9) & "*" + vbCrLf)
        Print(1, "* Copyright(C) 2007- All Rights Reserved by T. DORDELOR  *" + vbCrLf)
        Print(1, "*                  author@mail.example                 *" + vbCrLf)
        Print(1, "********************************************************" + vbCrLf)
        Print(1, vbCrLf)
        Print(1, "File name ==> " & FNAME & Space(4) & vbCrLf)
        Print(1, vbCrLf)
        Print(1, " 総 節 点 数    = " & np & vbCrLf)
        Print(1, " 総 材 料 数    = " & nm & vbCrLf)
        Print(1, " 総 要 素 数    = " & ne & vbCrLf)
        Print(1, " 拘 束 節 点 数 = " & nb & vbCrLf)
        Print(1, " 荷 重 節 点 数 = " & nf & vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ===========   節    点   デ　ー　タ   ============", vbCrLf)
        Print(1, " 節点番号    X-座 標        Y-座 標     節点番号       X-座 標       Y-座 標", vbCrLf)
        Dim n As Integer
        ' Nodes are printed two per line; with np = 5 the loop prints pairs 1–2 and 3–4, then node
        ' 5 alone through the Else branch.
        For n = 1 To np Step 2
            If n < np Then
                Print(1, n, xx(n), yy(n), n + 1, xx(n + 1), yy(n + 1), vbCrLf)
            Else
                Print(1, n, xx(n), yy(n), vbCrLf)
            End If
        Next n
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ====== 材  料  デ  ー  タ ======" & vbCrLf)
        Print(1, "材料番号    ヤング率    ポアソン比    板  厚" & vbCrLf)
        For n = 1 To nm
            Print(1, n, Space(3) & ee(n), pp(n), hh(n), vbCrLf)
        Next n
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ========= 要  素  デ  ー  タ ===========", vbCrLf)
        Print(1, " 要素番号    I             J             K         材料番号", vbCrLf)
        For n = 1 To ne Step 1
            If n < ne Then
                Print(1, n, ii(n), jj(n), kk(n), mm(n), vbCrLf)
            Else
                Print(1, n, ii(n), jj(n), kk(n), mm(n), vbCrLf)
            End If
        Next n
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "        ========= 拘   束   条   件 =========", vbCrLf)
        Print(1, " 拘束節点番号  IX      X-変位拘束値      IY       Y-変位拘束値", vbCrLf)
        For n = 1 To np
            ' Degrees of freedom are numbered 2n-1 for x and 2n for y, so a node is listed when
            ' either of its two fixity flags is non-zero.
            If ifix(2 * n - 1) <> 0 Or ifix(2 * n) <> 0 Then
                Print(1, Space(3) & n, Space(3) & ifix(2 * n - 1), tu0(2 * n - 1), ifix(2 * n), tu0(2 * n), vbCrLf)
            End If
        Next n
        If nf <> 0 Then
            Print(1, vbCrLf)
            Print(1, vbCrLf)
            Print(1, "   ======== 荷   重   条   件 ========", vbCrLf)
            Print(1, " 節点番号   X方向荷重    Y方向荷重", vbCrLf)
            For n = 1 To np
                ' Only nodes with a non-zero load in either direction are listed, and the whole
                ' section is skipped when nf is zero.
                If tf1(2 * n - 1) <> 0 Or tf1(2 * n) <> 0 Then
                    Print(1, Space(2) & n, tf1(2 * n - 1), tf1(2 * n), vbCrLf)
                End If
            Next n
        End If
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, SPC(7), "   =========  変       位  ==========" & vbCrLf)
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, " 節点            u              v" & Space(1) & "      節点            u               v", vbCrLf)
        ' Uses the same two-per-line layout as the node table, with displacements in scientific
        ' format.
        For n = 1 To np Step 2
            If n <= np - 1 Then
                Print(1, n, Format(tu(2 * n - 1), "0.0000e+00"), Format(tu(2 * n), "0.0000e+00"), n + 1, Format(tu(2 * n + 1), "0.0000e+00"), Format(tu(2 * n + 2), "0.0000e+00"), vbCrLf)
            Else
                Print(1, n, Format(tu(2 * n - 1), "0.0000e+00"), Format(tu(2 * n), "0.0000e+00"), vbCrLf)
            End If
        Next n
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "     ========   要  素 応 力   =========" & vbCrLf)
        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "             x方向          ｙ方向        せん断         等価 " & vbCrLf)
        Print(1, " 要素番号        σx           σy           τxy          σe", vbCrLf)
        pi = 3.141593
        For nt = 1 To ne
            i = ii(nt)
            j = jj(nt)
            k = kk(nt)
            ' Gathers the six corner displacements in I, J, K order, matching the column order of
            ' bmat.
            eldisp(1) = tu(2 * i - 1) : eldisp(2) = tu(2 * i)
            eldisp(3) = tu(2 * j - 1) : eldisp(4) = tu(2 * j)
            eldisp(5) = tu(2 * k - 1) : eldisp(6) = tu(2 * k)

            xj = xx(i) : yj = yy(i) : xk = xx(j) : yk = yy(j) : xq = xx(k) : yq = yy(k)
            mem = mm(nt) : ey = ee(mem) : pos = pp(mem) : thick = hh(mem)
            ' bb is twice the signed triangle area; for corners (0,0), (1,0), (0,1) it is 1, and
            ' clockwise numbering makes it negative, which the divisions carry into bmat while ss
            ' takes the absolute value.
            bb = (xk - xj) * (yq - yj) - (yk - yj) * (xq - xj)
            ss = Math.Abs(bb) / 2.0
            ' A non-zero thickness scales the area by the thickness, while zero leaves the bare
            ' area.
            If thick <> 0.0 Then
                ss = ss * thick
            End If
            ' These are the strain–displacement terms of the triangle; for the example corners,
            ' row 1 becomes -1, 1, 0 at columns 1, 3, 5.
            bmat(1, 1) = (yk - yq) / bb : bmat(1, 3) = (yq - yj) / bb
            bmat(1, 5) = (yj - yk) / bb : bmat(2, 2) = (xq - xk) / bb
            bmat(2, 4) = (xj - xq) / bb : bmat(2, 6) = (xk - xj) / bb
            ' Row 3 is shear strain, so for m = 1, 3, 5 it puts the row 2 term in the x column and
            ' the row 1 term in the y column.
            For m = 1 To 5 Step 2
                bmat(3, m) = bmat(2, m + 1)
                bmat(3, m + 1) = bmat(1, m)
            Next m
            ' Non-zero thickness selects plane stress and zero selects plane strain; with E = 200
            ' and ν = 0.25, plane stress gives e1 ≈ 213.3, se1 ≈ 53.3, s2 = 80, and plane strain
            ' gives e1 = 240, se1 = 80, s2 = 80.
            If thick <> 0 Then
                e1 = ey / (1 - pos * pos) : se1 = e1 * pos : s2 = 0.5 * ey / (1 + pos)
            Else
                e1 = ey * (1 - pos) / ((1 + pos) * (1 - 2 * pos)) : se1 = ey * pos / ((1 + pos) * (1 - 2 * pos))
                s2 = 0.5 * ey / (1 + pos)
            End If
            d(1, 1) = e1 : d(1, 2) = se1 : d(2, 1) = se1
            d(2, 2) = e1 : d(3, 3) = s2
            mult(d, bmat, db, 3, 3, 6)
            wult(bmat, db, bdb, 6, 3, 6)
            sult(ss, bdb, 6)
            vult(db, eldisp, elstress, 3, 6)
            ' Entries 1 to 3 of elstress are taken as σx, σy and τxy of this element.
            sigx = elstress(1) : sigy = elstress(2) : sigxy = elstress(3)
            ' When σx and σy are practically equal, the angle formula would divide by about zero,
            ' so the principal direction is set to 45°.
            If Math.Abs(sigx - sigy) < 1.0E-30 Then
                phi = pi / 4
            Else
                ' phi = ½·atan(2τxy/(σx−σy)) turns onto the principal axes; for σx = 100, σy = 0,
                ' τxy = 0 it is 0, which gives sig1 = 100 and sig2 = 0.
                rxy = 2.0 * sigxy / (sigx - sigy)
                phi = 0.5 * Math.Atan(rxy)
            End If
            sp = Math.Sin(phi) : cp = Math.Cos(phi)

            sig1 = cp * cp * sigx + 2.0 * cp * sp * sigxy + sp * sp * sigy
            sig2 = sp * sp * sigx - 2.0 * cp * sp * sigxy + cp * cp * sigy

            ' This is the two-dimensional von Mises stress from the principal values; the example
            ' above gives √(100²) = 100.
            mises = Math.Sqrt(sig1 ^ 2 + sig2 ^ 2 - sig1 * sig2)
            ' Each element's values are kept so the smoothing pass after the report can average
            ' each component onto the nodes.
            sigma(nt, 1) = mises : sigma(nt, 2) = sigx : sigma(nt, 3) = sigy : sigma(nt, 4) = sigxy

            Print(1, SPC(2), nt, Format(sigx, "0.0000e+0"), Format(sigy, "0.0000e+0"), Format(sigxy, "0.0000e+0"), Format(mises, "0.0000e+0"), vbCrLf)

        Next nt


        Print(1, vbCrLf)
        Print(1, vbCrLf)
        Print(1, "*************************************************", vbCrLf)
        Print(1, SPC(2), NAME1, SPC(3), Now & vbCrLf)
        Print(1, "*************************************************", vbCrLf)
        ' The file is closed before the editor is launched, so its contents are complete when
        ' shown.
        FileClose(1)

        Dim Rc As Integer
        Dim HMDRUN As Boolean
        Dim AppPath, AppPath2 As String
        ' The report opens in an editor at a fixed install path when that file exists; otherwise a
        ' text editor whose folder depends on the OS environment variable is used, and Shell
        ' returns without waiting.
        HMDRUN = My.Computer.FileSystem.FileExists("c:\Program files\hidemaru\hidemaru.exe")
        AppPath = "c:\Program files\hidemaru\hidemaru "
        If Environ("OS") = "Windows_NT" Then
            AppPath2 = "c:\Program files\Windows NT\Accessories\wordpad "
        Else
            AppPath2 = "c:\program files\accessories\wordpad "
        End If
        If HMDRUN = True Then
            Rc = Shell(AppPath + fnameto, AppWinStyle.NormalFocus)
        Else
            Rc = Shell(AppPath2 + fnameto, AppWinStyle.NormalFocus)
        End If

        ' Arrays are indexed 1..np, so np may not exceed mxnd.
        ReDim r(mxnd + 1)
        ReDim p(mxnd + 1)

        'sigma(nt, 1) = equivalent (Mises) stress
        'sigma(nt, 2) = x-
        'sigma(nt, 3) = y-
        'sigma(nt, 4) = xy-
        For comp = 1 To 4
            ' The accumulators are cleared for each of the four components.
            For i = 1 To np
                r(i) = 0.0
                p(i) = 0.0
            Next i
            For nt = 1 To ne
                xj = xx(ii(nt)) : yj = yy(ii(nt)) : xk = xx(jj(nt)) : yk = yy(jj(nt))
                xq = xx(kk(nt)) : yq = yy(kk(nt))
                ' Unlike ss in the report loop, this weight is the plain triangle area without
                ' thickness.
                s1 = (xk - xj) * (yq - yj) - (yk - yj) * (xq - xj)
                ss = Math.Abs(s1) / 2.0
                spr = ss * sigma(nt, comp)
                For j = 1 To 3
                    If j = 1 Then k = ii(nt)
                    If j = 2 Then k = jj(nt)
                    If j = 3 Then k = kk(nt)
                    ' Each corner adds the element area to r and area times the component to p, so
                    ' each node ends with an area-weighted average of the elements that touch it.
                    r(k) = r(k) + ss
                    p(k) = p(k) + spr
                Next j
            Next nt
            For i = 1 To np
                ' For example, a node in elements of area 2 and 1 with values 10 and 40 gets (20 +
                ' 40) / 3 = 20; every node must belong to some element, because r(i) is the
                ' divisor.
                p(i) = p(i) / r(i)
                stress(i, comp) = p(i)
            Next i
        Next comp

        ' The peak is chosen by absolute value but stored with its sign, and among equal
        ' magnitudes the lower node number stays because the test is strict.
        For comp = 1 To 4
            stressmax(comp) = stress(1, comp)
            stressmaxnode(comp) = 1
            For i = 2 To np
                If Math.Abs(stress(i, comp)) > Math.Abs(stressmax(comp)) Then
                    stressmax(comp) = stress(i, comp)
                    stressmaxnode(comp) = i
                End If
            Next i
        Next comp
        ' Shows the peak nodal Mises value and the node where it occurs in the status bar.
        Me.ToolStripStatusLabel1.Text = " ■最大Mises応力= " & Format(stressmax(1), "0.0000e+00") & " ( 節点番号 " & stressmaxnode(1) & " )"

    End Sub

End Class
