' Draws filled stress contour maps of a three-node element mesh and wires up the menu commands
' that trigger them. Both contour routines first scan one stress column for its minimum and
' maximum and split that range into ten equal bands. Each element is then filled with the band
' colour of its lowest node, and successively higher band regions are painted over it, so later
' fills cover earlier ones. contourmap maps node coordinates to pixels with a scale and offset,
' while contourmap1 uses the pixel coordinates in xxgr1 and yygr1 directly and skips elements far
' off screen. Both finish with a colour legend sized from PictureBox1, a Max marker and a
' status-bar readout, and the stress menu handlers set shared flags, call draw1 and then
' contourmap with the stress column.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Module level declarations "

    ' element connectivity

    ' node number flag 0-off, 1-selected by user to show on screen


#End Region

    ''' <summary>
    ''' Takes the stress column index, declared without a type and converted with CInt, and draws
    ''' every element. Ten SolidBrush objects in slots 1 to 10 run from blue through green and
    ''' yellow to red. Slot 0 and the slots above 10 stay Nothing, so every band index used must be
    ''' clamped to 1..10. All ten brushes are disposed on both exit paths.
    ''' </summary>
    Private Sub contourmap(ByVal stresslabel)
        Dim nlevel, p(256), i, j, k, n1, n2, n3, level1, level2 As Integer
        Dim scalevalue, dstress, stresstmp As Single
        Dim x2(3, 5), t2 As Single
        Dim mybrush1(256) As System.Drawing.Brush
        Dim dxm2, dym2, xfirst2, yfirst2, xp2, yp2, xp1, yp1, xp21, yp21 As Single
        Dim nnp2, ncode2 As Integer
        Dim stressname(10) As Char


        nlevel = 10
        mybrush1(1) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 0, 255))
        mybrush1(2) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 200, 200))
        mybrush1(3) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 255, 150))
        mybrush1(4) = New System.Drawing.SolidBrush(Color.FromArgb(255, 80, 255, 0))
        mybrush1(5) = New System.Drawing.SolidBrush(Color.FromArgb(255, 150, 255, 0))
        mybrush1(6) = New System.Drawing.SolidBrush(Color.FromArgb(255, 200, 255, 0))
        mybrush1(7) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 255, 0))
        mybrush1(8) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 200, 0))
        mybrush1(9) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 127, 0))
        mybrush1(10) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 0, 0))

        level1 = CInt(stresslabel)
        g.Clear(Color.White)


        ' Both extremes start from node 1, and a linear scan over nodes 2 to np updates them.
        ' These local values set the band width and the legend labels.
        Dim stressmaxe As Single = stress(1, level1)
        Dim stressmine As Single = stress(1, level1)
        For n1 = 2 To np
            If stress(n1, level1) >= stressmaxe Then
                stressmaxe = stress(n1, level1)
            End If
            If stress(n1, level1) <= stressmine Then
                stressmine = stress(n1, level1)
            End If
        Next n1
        ' dstress
        dstress = (stressmaxe - stressmine) / nlevel

        ' The spread is judged relative to the maximum: a band under 1e-7 of stressmaxe, or an
        ' all-zero field, counts as uniform. In that case the picture stays cleared and no scale
        ' or status text is drawn.
        If Math.Abs(dstress) <= 1.0E-07 * Math.Abs(stressmaxe) Then
            ' The early exit skips the element loop, because every later division by dstress would
            ' blow up or give meaningless bands. The brushes are still released before returning.
            MessageBox.Show("Uniform color ( We have no need to plot contourmap !! )")
            For k = 1 To nlevel : mybrush1(k).Dispose() : Next k

            Return
        End If
        ' Each element is handled on its own. Its three nodes are ordered by stress, the whole
        ' triangle is filled with the lowest node's band, and then one polygon is painted on top
        ' for each higher level that crosses the triangle.
        For n1 = 1 To ne


            i = ii(n1)
            j = jj(n1)
            k = kk(n1)
            ' arrange of connectivity i<j<k
            If (stress(i, level1) > stress(j, level1)) Then
                nnp2 = j
                j = i
                i = nnp2
            End If
            ' Three compare-and-swap steps form a small sort network that leaves stress(i) <=
            ' stress(j) <= stress(k). Example: stresses 30, 10, 20 become 10, 30, 20 after the
            ' first swap and 10, 20, 30 after the second, and the third finds nothing to swap.
            If (stress(j, level1) > stress(k, level1)) Then
                nnp2 = k
                k = j
                j = nnp2
            End If
            If (stress(i, level1) > stress(j, level1)) Then
                nnp2 = j
                j = i
                i = nnp2
            End If
            ' n2 and level2 are the zero-based band numbers of the lowest and highest node, found
            ' by flooring the offset from the minimum in units of dstress. With min 0, max 100
            ' (dstress 10) and node stresses 15, 42, 78, n2 is 1 and level2 is 7.
            n2 = CInt(Int((stress(i, level1) - stressmine) / dstress))
            level2 = CInt(Int((stress(k, level1) - stressmine) / dstress))
            ncode2 = n2 + 1
            ' ncode2 is the one-based brush index of the lowest band, 2 in the example. A node
            ' exactly at the global maximum has band number 10, which would give index 11, so it
            ' is capped to 10.
            If ncode2 > nlevel Then
                ncode2 = nlevel
            End If
            xp1 = sx * xx(i) + xoff
            yp1 = sy * yy(i) + yoff
            xp2 = sx * xx(j) + xoff
            yp2 = sy * yy(j) + yoff
            xp21 = sx * xx(k) + xoff
            yp21 = sy * yy(k) + yoff

            Dim point2(2) As Point
            point2(0) = New Point(CInt(xp1), CInt(yp1))
            point2(1) = New Point(CInt(xp2), CInt(yp2))
            point2(2) = New Point(CInt(xp21), CInt(yp21))
            ' This base fill paints the entire triangle in its lowest node's colour. The loop
            ' below overwrites the parts that lie above each higher level, so the drawing order
            ' matters.
            g.FillPolygon(mybrush1(ncode2), point2)


            ' A triangle whose lowest and highest nodes are equal stays a single colour. Skipping
            ' it also keeps the i-to-k interpolation from dividing by zero.
            If stress(i, level1) <> stress(k, level1) Then
                ' Determine color based on stress value
                For p1 = n2 + 1 To level2
                    ' Each pass moves up one band, so in the example ncode2 goes from 3 to 8 while
                    ' p1 runs from 2 to 7. The cap applies when the top node sits at the maximum,
                    ' where level2 is 10.
                    ncode2 = ncode2 + 1
                    If ncode2 = nlevel + 1 Then
                        ncode2 = nlevel
                    End If
                    ' Interpolate between two nodes to calculate intersection
                    ' of line with contour level.
                    stresstmp = p1 * dstress + stressmine
                    ' t2 is the fraction along edge i-k at which the stress equals the level
                    ' stresstmp. Because p1 starts above n2, stresstmp lies above stress(i) and at
                    ' most at stress(k). In the example, level 20 gives t2 = (20-15)/(78-15),
                    ' about 0.079.
                    t2 = (stresstmp - stress(i, level1)) / (stress(k, level1) - stress(i, level1))
                    dxm2 = t2 * xx(k) + (1 - t2) * xx(i)
                    dym2 = t2 * yy(k) + (1 - t2) * yy(i)
                    ' When node j is at or above the level, the second cut lies on edge i-j and
                    ' the region above the level has four vertices: the cut on i-k, the cut on
                    ' i-j, node j and node k. Otherwise the cut lies on edge j-k, only node k is
                    ' above, and the region is a triangle. In the example, levels 20 to 40 take
                    ' the four-vertex branch and levels 50 to 70 the triangle branch.
                    If stress(j, level1) >= stresstmp Then
                        t2 = (stresstmp - stress(i, level1)) / (stress(j, level1) - stress(i, level1))
                        xfirst2 = t2 * xx(j) + (1 - t2) * xx(i)
                        yfirst2 = t2 * yy(j) + (1 - t2) * yy(i)
                        ' Here nnp2 serves as the vertex count for the fill below, after being
                        ' used as a swap temporary above.
                        nnp2 = 4
                        x2(1, 1) = dxm2
                        x2(2, 1) = dym2
                        x2(1, 2) = xfirst2
                        x2(2, 2) = yfirst2
                        x2(1, 3) = xx(j)
                        x2(2, 3) = yy(j)
                        x2(1, 4) = xx(k)
                        x2(2, 4) = yy(k)
                    Else
                        t2 = (stresstmp - stress(j, level1)) / (stress(k, level1) - stress(j, level1))
                        xfirst2 = t2 * xx(k) + (1 - t2) * xx(j)
                        yfirst2 = t2 * yy(k) + (1 - t2) * yy(j)
                        nnp2 = 3
                        x2(1, 1) = dxm2
                        x2(2, 1) = dym2
                        x2(1, 2) = xfirst2
                        x2(2, 2) = yfirst2
                        x2(1, 3) = xx(k)
                        x2(2, 3) = yy(k)
                    End If

                    ' Copy end points of isocurve segment to (xp1,yp1) and (xp2,yp2) and plot.
                    xp1 = sx * x2(1, 1) + xoff
                    yp1 = sy * x2(2, 1) + yoff
                    xp2 = sx * x2(1, 2) + xoff
                    yp2 = sy * x2(2, 2) + yoff
                    xp21 = sx * x2(1, 3) + xoff
                    yp21 = sy * x2(2, 3) + yoff
                    ' Only the four-vertex case needs its fourth point mapped to pixels. In the
                    ' triangle case xfirst2 and yfirst2 keep raw values that are not drawn.
                    If nnp2 = 4 Then
                        xfirst2 = sx * x2(1, 4) + xoff
                        yfirst2 = sy * x2(2, 4) + yoff
                    End If
                    If nnp2 = 3 Then
                        Dim point1(2) As Point
                        point1(0) = New Point(CInt(xp1), CInt(yp1))
                        point1(1) = New Point(CInt(xp2), CInt(yp2))
                        point1(2) = New Point(CInt(xp21), CInt(yp21))
                        g.FillPolygon(mybrush1(ncode2), point1)
                    End If
                    If nnp2 = 4 Then

                        Dim point1(3) As Point
                        point1(0) = New Point(CInt(xp1), CInt(yp1))
                        point1(1) = New Point(CInt(xp2), CInt(yp2))
                        point1(2) = New Point(CInt(xp21), CInt(yp21))
                        point1(3) = New Point(CInt(xfirst2), CInt(yfirst2))
                        ' Each overlay covers exactly the part of the triangle at or above the
                        ' current level. What stays visible from the previous fill is therefore
                        ' the band between consecutive levels.
                        g.FillPolygon(mybrush1(ncode2), point1)

                    End If

                Next p1
            End If
        Next n1

        ' stressmaxnodeの場所にMax
        For n3 = 1 To np
            xp1 = sx * xx(n3) + xoff
            yp1 = sy * yy(n3) + yoff
            ' The marker uses the node stored in stressmaxnode for this column, not a node found
            ' by the local scan. The text's top-left corner is placed at the node's position.
            If n3 = stressmaxnode(level1) Then
                g.DrawString("Max", myfont2, Brushes.Black, xp1, yp1)

            End If

        Next n3
        ' スケール
        Dim wrec2, hrec2 As Single
        Dim xp22, yp22 As Single
        Dim xp23, yp23 As Single
        Dim xp24, yp24 As Single
        ' The legend is a column of ten boxes, each a fiftieth of the picture width wide and a
        ' twentieth of its height tall, starting at 88% across and 25% down. With a 600-pixel-high
        ' picture each box is 30 pixels and the column spans y 150 to 450.
        wrec2 = PictureBox1.Width / 50
        hrec2 = PictureBox1.Height / 2 / nlevel

        xp1 = 0.88 * PictureBox1.Width
        yp1 = 0.25 * PictureBox1.Height
        scalevalue = stressmaxe
        ' Boxes run from the top band (red, brush 10) down to brush 1, and each is labelled at its
        ' upper edge. nlevel / 10 equals 1, so each label drops by one dstress: with min 0 and max
        ' 100 the labels read 100, 90, ... 10.
        For k = nlevel To 1 Step -1
            xp22 = xp1 + wrec2
            yp22 = yp1
            xp23 = xp1 + wrec2
            yp23 = yp1 + hrec2
            xp24 = xp1
            yp24 = yp1 + hrec2

            Dim rp(3) As Point
            rp(0) = New Point(CInt(xp1), CInt(yp1))
            rp(1) = New Point(CInt(xp22), CInt(yp22))
            rp(2) = New Point(CInt(xp23), CInt(yp23))
            rp(3) = New Point(CInt(xp24), CInt(yp24))
            g.FillPolygon(mybrush1(k), rp)
            g.DrawString(Format(scalevalue, "0.000e+00"), myfont2, Brushes.Black, xp22, 0.98 * yp1)
            yp1 = yp1 + hrec2
            scalevalue = scalevalue - nlevel / 10 * dstress
        Next k
        ' After ten steps scalevalue has reached the minimum, so this last label marks the bottom
        ' edge of the lowest box.
        g.DrawString(Format(scalevalue, "0.000e+00"), myfont2, Brushes.Black, xp22, 0.98 * yp1)
        ' The stress name goes two band heights below the legend and is then raised by 0.6 of a
        ' band when drawn.
        yp1 = yp1 + 2.0 * hrec2
        If stresslabel = 1 Then
            stressname = "Mises".ToCharArray()
        End If
        If stresslabel = 2 Then
            stressname = "Sigma_x".ToCharArray()
        End If
        If stresslabel = 3 Then
            stressname = "Sigma_y".ToCharArray()
        End If
        If stresslabel = 4 Then
            stressname = "Tau_xy".ToCharArray()
        End If
        g.DrawString(stressname, myfont1, Brushes.Black, xp1, yp1 - 0.6 * hrec2)
        ' The status bar shows stressmax and stressmaxnode for this column, which are held outside
        ' this routine, rather than the local stressmaxe. The Char array is joined into the text
        ' by concatenation.
        ToolStripStatusLabel1.Text = " ■最大応力 ( " & stressname & " ) = " & Format(stressmax(level1), "0.0000e+00") & " ( 節点番号 " & stressmaxnode(level1) & " )"
        For k = 1 To nlevel : mybrush1(k).Dispose() : Next k


    End Sub

    Private Sub 再描画ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 再描画ToolStripMenuItem.Click
        ' Only clears contourflag and draws nothing itself.
        contourflag = 0

    End Sub

    'cotourmap1

    Private Sub contourmap1(ByVal stresslabel)
        ' Uses the same banding, sorting and overlay fills as contourmap. Here node positions come
        ' from xxgr1 and yygr1 and are used as pixels with no scale or offset, and elements whose
        ' centroid lies well outside the picture are skipped.
        Dim nlevel, p(256), i, j, k, n1, n2, n3, level1, level2 As Integer
        Dim scalevalue, dstress, stresstmp As Single
        Dim x2(3, 5), t2 As Single
        Dim mybrush1(256) As System.Drawing.Brush
        Dim dxm2, dym2, xfirst2, yfirst2, xp2, yp2, xp1, yp1, xp21, yp21 As Single
        Dim nnp2, ncode2 As Integer
        Dim stressname(10) As Char


        nlevel = 10
        mybrush1(1) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 0, 255))
        mybrush1(2) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 200, 200))
        mybrush1(3) = New System.Drawing.SolidBrush(Color.FromArgb(255, 0, 255, 150))
        mybrush1(4) = New System.Drawing.SolidBrush(Color.FromArgb(255, 80, 255, 0))
        mybrush1(5) = New System.Drawing.SolidBrush(Color.FromArgb(255, 150, 255, 0))
        mybrush1(6) = New System.Drawing.SolidBrush(Color.FromArgb(255, 200, 255, 0))
        mybrush1(7) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 255, 0))
        mybrush1(8) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 200, 0))
        mybrush1(9) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 127, 0))
        mybrush1(10) = New System.Drawing.SolidBrush(Color.FromArgb(255, 255, 0, 0))

        level1 = CInt(stresslabel)
        g.Clear(Color.White)


        Dim stressmaxe As Single = stress(1, level1)
        Dim stressmine As Single = stress(1, level1)
        For n1 = 2 To np
            If stress(n1, level1) >= stressmaxe Then
                stressmaxe = stress(n1, level1)
            End If
            If stress(n1, level1) <= stressmine Then
                stressmine = stress(n1, level1)
            End If
        Next n1
        ' dstress
        dstress = (stressmaxe - stressmine) / nlevel

        If Math.Abs(dstress) <= 1.0E-07 * Math.Abs(stressmaxe) Then
            MessageBox.Show("Uniform color ( We have no need to plot contourmap !! )")
            For k = 1 To nlevel : mybrush1(k).Dispose() : Next k

            Return
        End If
        For n1 = 1 To ne


            i = ii(n1)
            j = jj(n1)
            k = kk(n1)
            ' arrange of connectivity i<j<k
            If (stress(i, level1) > stress(j, level1)) Then
                nnp2 = j
                j = i
                i = nnp2
            End If
            If (stress(j, level1) > stress(k, level1)) Then
                nnp2 = k
                k = j
                j = nnp2
            End If
            If (stress(i, level1) > stress(j, level1)) Then
                nnp2 = j
                j = i
                i = nnp2
            End If
            n2 = CInt(Int((stress(i, level1) - stressmine) / dstress))
            level2 = CInt(Int((stress(k, level1) - stressmine) / dstress))
            ncode2 = n2 + 1
            If ncode2 > nlevel Then
                ncode2 = nlevel
            End If
            xp1 = xxgr1(i)
            yp1 = yygr1(i)
            xp2 = xxgr1(j)
            yp2 = yygr1(j)
            xp21 = xxgr1(k)
            yp21 = yygr1(k)

            ' スクリーン外の座標をとる場合は追加
            If (xp1 + xp2 + xp21) / 3 >= 1.2 * PictureBox1.Width Then
                ' An element is culled by the average of its three corner coordinates: at or
                ' beyond 1.2 times the width or height, or below -50 on either axis. With an
                ' 800-pixel-wide picture, a centroid at x 960 or more is skipped; only the
                ' centroid is tested, so partly visible elements near the border still draw.
                Continue For

            End If
            If (yp1 + yp2 + yp21) / 3 >= 1.2 * PictureBox1.Height Then
                Continue For

            End If
            If (xp1 + xp2 + xp21) / 3 < -50 Then
                Continue For

            End If
            If (yp1 + yp2 + yp21) / 3 < -50 Then
                Continue For

            End If

            Dim point2(2) As Point
            point2(0) = New Point(CInt(xp1), CInt(yp1))
            point2(1) = New Point(CInt(xp2), CInt(yp2))
            point2(2) = New Point(CInt(xp21), CInt(yp21))
            g.FillPolygon(mybrush1(ncode2), point2)


            If stress(i, level1) <> stress(k, level1) Then
                ' Determine color based on stress value
                For p1 = n2 + 1 To level2
                    ncode2 = ncode2 + 1
                    If ncode2 = nlevel + 1 Then
                        ncode2 = nlevel
                    End If
                    ' Interpolate between two nodes to calculate intersection
                    ' of line with contour level.
                    stresstmp = p1 * dstress + stressmine
                    t2 = (stresstmp - stress(i, level1)) / (stress(k, level1) - stress(i, level1))
                    ' Interpolation runs directly in pixel space, so the copies into xp1 through
                    ' yfirst2 below need no transform.
                    dxm2 = t2 * xxgr1(k) + (1 - t2) * xxgr1(i)
                    dym2 = t2 * yygr1(k) + (1 - t2) * yygr1(i)
                    If stress(j, level1) >= stresstmp Then
                        t2 = (stresstmp - stress(i, level1)) / (stress(j, level1) - stress(i, level1))
                        xfirst2 = t2 * xxgr1(j) + (1 - t2) * xxgr1(i)
                        yfirst2 = t2 * yygr1(j) + (1 - t2) * yygr1(i)
                        nnp2 = 4
                        x2(1, 1) = dxm2
                        x2(2, 1) = dym2
                        x2(1, 2) = xfirst2
                        x2(2, 2) = yfirst2
                        x2(1, 3) = xxgr1(j)
                        x2(2, 3) = yygr1(j)
                        x2(1, 4) = xxgr1(k)
                        x2(2, 4) = yygr1(k)
                    Else
                        t2 = (stresstmp - stress(j, level1)) / (stress(k, level1) - stress(j, level1))
                        xfirst2 = t2 * xxgr1(k) + (1 - t2) * xxgr1(j)
                        yfirst2 = t2 * yygr1(k) + (1 - t2) * yygr1(j)
                        nnp2 = 3
                        x2(1, 1) = dxm2
                        x2(2, 1) = dym2
                        x2(1, 2) = xfirst2
                        x2(2, 2) = yfirst2
                        x2(1, 3) = xxgr1(k)
                        x2(2, 3) = yygr1(k)
                    End If

                    ' Copy end points of isocurve segment to (xp1,yp1) and (xp2,yp2) and plot.
                    xp1 = x2(1, 1)
                    yp1 = x2(2, 1)
                    xp2 = x2(1, 2)
                    yp2 = x2(2, 2)
                    xp21 = x2(1, 3)
                    yp21 = x2(2, 3)
                    If nnp2 = 4 Then
                        xfirst2 = x2(1, 4)
                        yfirst2 = x2(2, 4)
                    End If
                    If nnp2 = 3 Then
                        Dim point1(2) As Point
                        point1(0) = New Point(CInt(xp1), CInt(yp1))
                        point1(1) = New Point(CInt(xp2), CInt(yp2))
                        point1(2) = New Point(CInt(xp21), CInt(yp21))
                        g.FillPolygon(mybrush1(ncode2), point1)
                    End If
                    If nnp2 = 4 Then

                        Dim point1(3) As Point
                        point1(0) = New Point(CInt(xp1), CInt(yp1))
                        point1(1) = New Point(CInt(xp2), CInt(yp2))
                        point1(2) = New Point(CInt(xp21), CInt(yp21))
                        point1(3) = New Point(CInt(xfirst2), CInt(yfirst2))
                        g.FillPolygon(mybrush1(ncode2), point1)

                    End If

                Next p1
            End If
        Next n1


        For n3 = 1 To np
            ' The positions are read unchanged and culling is not checked here, so the Max label
            ' is drawn even when its element was skipped.
            xp1 = xxgr1(n3)
            yp1 = yygr1(n3)
            If n3 = stressmaxnode(level1) Then
                g.DrawString("Max", myfont2, Brushes.Black, xp1, yp1)

            End If

        Next n3
        ' スケール
        Dim wrec2, hrec2 As Single
        Dim xp22, yp22 As Single
        Dim xp23, yp23 As Single
        Dim xp24, yp24 As Single
        wrec2 = PictureBox1.Width / 50
        hrec2 = PictureBox1.Height / 2 / nlevel

        xp1 = 0.88 * PictureBox1.Width
        yp1 = 0.25 * PictureBox1.Height
        scalevalue = stressmaxe
        For k = nlevel To 1 Step -1
            xp22 = xp1 + wrec2
            yp22 = yp1
            xp23 = xp1 + wrec2
            yp23 = yp1 + hrec2
            xp24 = xp1
            yp24 = yp1 + hrec2

            Dim rp(3) As Point
            rp(0) = New Point(CInt(xp1), CInt(yp1))
            rp(1) = New Point(CInt(xp22), CInt(yp22))
            rp(2) = New Point(CInt(xp23), CInt(yp23))
            rp(3) = New Point(CInt(xp24), CInt(yp24))
            g.FillPolygon(mybrush1(k), rp)
            g.DrawString(Format(scalevalue, "0.000e+00"), myfont2, Brushes.Black, xp22, 0.98 * yp1)
            yp1 = yp1 + hrec2
            scalevalue = scalevalue - nlevel / 10 * dstress
        Next k
        g.DrawString(Format(scalevalue, "0.000e+00"), myfont2, Brushes.Black, xp22, 0.98 * yp1)
        yp1 = yp1 + 2.0 * hrec2
        If stresslabel = 1 Then
            stressname = "Mises".ToCharArray()
        End If
        If stresslabel = 2 Then
            stressname = "Sigma_x".ToCharArray()
        End If
        If stresslabel = 3 Then
            stressname = "Sigma_y".ToCharArray()
        End If
        If stresslabel = 4 Then
            stressname = "Tau_xy".ToCharArray()
        End If
        g.DrawString(stressname, myfont1, Brushes.Black, xp1, yp1 - 0.6 * hrec2)
        ToolStripStatusLabel1.Text = " ■最大応力 ( " & stressname & " ) = " & Format(stressmax(level1), "0.0000e+00") & " ( 節点番号 " & stressmaxnode(level1) & " )"
        For k = 1 To nlevel : mybrush1(k).Dispose() : Next k


    End Sub

    'MISES
    Private Sub MisesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MisesToolStripMenuItem.Click
        ' Each stress handler clears elmflag and nodeflag, sets contourflag and stresscode, and
        ' calls draw1 before contourmap with the matching column. contourmap then starts by
        ' clearing to white.
        elmflag = 0
        nodeflag = 0
        contourflag = 1
        stresscode = 1
        Cursor = Cursors.WaitCursor
        draw1()
        contourmap(1)
        Cursor = Cursors.Default
    End Sub
    'sigmax
    Private Sub SigmaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigmaxToolStripMenuItem.Click
        ' Same steps as the Mises handler, with stress column 2.
        contourflag = 1
        stresscode = 2
        elmflag = 0
        nodeflag = 0
        Cursor = Cursors.WaitCursor
        draw1()
        contourmap(2)
        Cursor = Cursors.Default
    End Sub
    'sigmay
    Private Sub SigmayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SigmayToolStripMenuItem.Click
        contourflag = 1
        stresscode = 3
        elmflag = 0
        nodeflag = 0
        Cursor = Cursors.WaitCursor
        draw1()
        contourmap(3)
        Cursor = Cursors.Default
    End Sub
    'tauxy
    Private Sub TauxyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TauxyToolStripMenuItem.Click
        contourflag = 1
        stresscode = 4
        elmflag = 0
        nodeflag = 0
        Cursor = Cursors.WaitCursor
        draw1()
        contourmap(4)
        Cursor = Cursors.Default
    End Sub

    Private Sub 番号最適化ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 番号最適化ToolStripMenuItem.Click

    End Sub

    Private Sub 変形図ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 変形図ToolStripMenuItem.Click
        ' Calls draw1 and then deformed under a wait cursor; neither contour routine is used.
        Cursor = Cursors.WaitCursor
        draw1()
        deformed()
        Cursor = Cursors.Default
    End Sub

    Private Sub コピーToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem1.Click

        ' Puts PictureBox1.Image on the clipboard in bitmap format.
        System.Windows.Forms.Clipboard.SetData(System.Windows.Forms.DataFormats.Bitmap, PictureBox1.Image)

    End Sub

    Private Sub リスタートToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リスタートToolStripMenuItem.Click
        ' Reads the input and runs the analysis again before the stress display and view menus are
        ' enabled. 番号最適化 and FEM解析 are disabled afterwards.
        femdatainput()
        ' femdatainput runs first and femanal second, on the UI thread without a wait cursor. The
        ' menu states change only after both calls return.
        femanal()
        FEM解析ToolStripMenuItem.Enabled = False
        応力表示SToolStripMenuItem.Enabled = True
        番号最適化ToolStripMenuItem.Enabled = False
        表示VToolStripMenuItem.Enabled = True


    End Sub
End Class
