''' <summary>
''' Checks wheel zoom about the cursor and its lower limit, views restored by redraw items and
''' double-click, the contour redraw on wheel, clipboard copies and the version and registration
''' windows. Positions returns the screen coordinates of the sample's 27 nodes, x values first, so
''' entries i and 27+i belong to the same node.
''' </summary>
Public Class ViewTests
    Private Sub Wheel(f As Form1, x As Integer, y As Integer, delta As Integer)
        ' The event goes to the form itself; delta 120 is one notch in and -120 one notch out.
        Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, x, y, delta))
    End Sub

    Private Function Positions(f As Form1) As Single()
        Return Arr(Of Single)(f, "xxgr0").Skip(1).Take(27).Concat(Arr(Of Single)(f, "yygr0").Skip(1).Take(27)).ToArray()
    End Function

    <Fact>
    Public Sub RedrawAndDoubleClickRestoreTheFirstView()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            Dim first = Positions(f)
            Wheel(f, 300, 200, 120)
            Assert.NotEqual(first, Positions(f))
            f.番号なしToolStripMenuItem.PerformClick()
            ' 番号なし must redraw from the first view, discarding the zoom.
            Assert.Equal(first, Positions(f))
            Wheel(f, 300, 200, 120)
            f.番号ありToolStripMenuItem.PerformClick()
            Assert.Equal(first, Positions(f))
            Assert.True(Pixels(f, Color.Blue) > 0)
            Wheel(f, 300, 200, -120)
            ' The double-click must restore the first view after a zoom out too.
            Raise(f.PictureBox1, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal(first, Positions(f))
        End Using
    End Sub

    <Fact>
    Public Sub WheelZoomsAboutTheCursorDownToTheLimit()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            Dim first = Positions(f)
            Wheel(f, 300, 200, 120)
            Dim zoomed = Positions(f)
            For i = 0 To 26
                ' One notch in scales by 1.2 about the cursor: x' = 300 + 1.2(x - 300) = 1.2x -
                ' 60, so a node at x = 100 moves to 60, and y is scaled likewise about 200.
                Assert.Equal(1.2F * first(i) - 0.2F * 300, zoomed(i), 2)
                Assert.Equal(1.2F * first(27 + i) - 0.2F * 200, zoomed(27 + i), 2)
            Next
            ' Zooming out stops short of 40% of the first size.
            Dim width = Function() Positions(f)(8) - Positions(f)(0)
            For i = 1 To 10
                Wheel(f, 300, 200, -120)
            Next
            ' After one notch in and ten out, the span from node 1 to node 9 must be 40–50% of the
            ' first; ten notches that each undid one notch in would give about 0.19.
            Assert.InRange(width() / (first(8) - first(0)), 0.4F, 0.5F)

            ' In contour mode the wheel redraws the map with its scale.
            f.実行ToolStripMenuItem.PerformClick()
            f.SigmaxToolStripMenuItem.PerformClick()
            ' A blank image means any red pixel must come from the wheel's redraw.
            f.PictureBox1.Image = New Bitmap(f.PictureBox1.Width, f.PictureBox1.Height)
            Wheel(f, 300, 200, 120)
            Dim bmp = CType(f.PictureBox1.Image, Bitmap)
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(CInt(0.88 * bmp.Width) + 3, CInt(0.25 * bmp.Height) + 3).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' Mono reads back only whether the clipboard holds an image, not the image itself.
    ''' </summary>
    <Fact>
    Public Sub CopyPutsThePictureOnTheClipboard()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            For Each copy In {f.コピーToolStripMenuItem, f.コピーToolStripMenuItem1}
                ' Each of the two copy items is checked from an emptied clipboard.
                Clipboard.Clear()
                Assert.False(Clipboard.ContainsImage())
                copy.PerformClick()
                Assert.True(Clipboard.ContainsImage())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub VersionItemsOpenTheirWindows()
        Using f = Start()
            f.HelpToolStripMenuItem1.PerformClick()
            ' Single requires exactly one Form6 to be open; its Button1 must close it.
            Dim version = Application.OpenForms.OfType(Of Form6)().Single()
            Assert.Contains("Ver.1.01", version.Label2.Text)
            version.Button1.PerformClick()
            f.送金登録ToolStripMenuItem.PerformClick()
            Dim registration = Application.OpenForms.OfType(Of Form7)().Single()
            Assert.Contains("500", registration.Label1.Text)
            registration.Button1.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of Form6)())
            Assert.Empty(Application.OpenForms.OfType(Of Form7)())
            Assert.Equal(500, nodelimit)
        End Using
    End Sub
End Class
