''' <summary>
''' Runs the analysis through Form1's menu on loaded models and checks the results against hand
''' calculation. Each test starts a form, reads a model, clicks 実行 and then reads solver arrays,
''' element stresses, the status text, the report and the picture's pixels. In these tests Sigma's
''' third argument picks 1 for Mises, 2 for sigma x, 3 for sigma y and 4 for tau xy, as the expected
''' values show. Displacement arrays use the two-per-node layout, with x at index 2n-1 and y at
''' index 2n.
''' </summary>
Public Class AnalysisTests
    ''' <summary>
    ''' The sample plate, 80 x 20 and 1 thick, held against x on its left edge and pulled by 200
    ''' on its right edge: sigma x = 200 / 20 = 10 everywhere, sigma y = 0, Mises = 10, and the
    ''' right edge moves 10 * 80 / E.
    ''' </summary>
    <Fact>
    Public Sub RunSolvesThePlateAsByHand()
        Using f = Start()
            Read(f, Sample)
            f.実行ToolStripMenuItem.PerformClick()
            Dim tu = Arr(Of Single)(f, "tu")
            ' Nodes 9, 18 and 27 lie on the right edge, and 10 * 80 / 210000 is about 0.00381,
            ' which is checked to six decimals.
            For Each n In {9, 18, 27}
                Assert.Equal(10 * 80 / 210000.0F, tu(2 * n - 1), 6)
            Next
            For e = 1 To 32
                Assert.Equal(10.0F, Sigma(f, e, 2), 3)
                Assert.Equal(0.0F, Sigma(f, e, 3), 3)
                Assert.Equal(10.0F, Sigma(f, e, 1), 3)
            Next
            ' The peak Mises value of 10 is shown in exponent form with four decimals.
            Assert.StartsWith(" ■最大Mises応力= 1.0000e+01", f.ToolStripStatusLabel1.Text)
            Assert.True(f.応力表示SToolStripMenuItem.Enabled)
            Assert.Contains("sample plate 80 x 20 pulled along its right edge", Report())
            ' Brown pixels show that the run itself leaves the deformed shape drawn.
            Assert.True(Pixels(f, Color.Brown) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub SecondRunTakesTheChangedLoadAlone()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            SetMaterial(f, "1000", "0.3", "1")
            f.実行ToolStripMenuItem.PerformClick()
            ' With E = 1000 the sample load gives 10 * 80 / 1000 = 0.8 at index 17, which is the x
            ' displacement of node 9.
            Assert.Equal(0.8F, Arr(Of Single)(f, "tu")(17), 4)
            SetLoad(f, "100", "0", 9)
            SetLoad(f, "200", "0", 18)
            SetLoad(f, "100", "0", 27)
            ' Loads of 100, 200 and 100 total 400 over the 20-high edge, so sigma x is 20 and the
            ' displacement doubles to 1.6. Nothing from the first run is added on.
            f.実行ToolStripMenuItem.PerformClick()
            Assert.Equal(1.6F, Arr(Of Single)(f, "tu")(17), 4)
            For e = 1 To 32
                Assert.Equal(20.0F, Sigma(f, e, 2), 3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RunIsRefusedAtTheUnregisteredNodeLimit()
        Using f = Start()
            ' The header gives 500 nodes, one material, 882 elements, one support and one load.
            ' The nodes form a 50 by 10 grid with unit spacing.
            Dim lines As New List(Of String) From {"500 , 1 , 882 , 1 , 1"}
            For j = 0 To 9
                For i = 0 To 49
                    lines.Add((j * 50 + i + 1) & " , " & i & " , " & j)
                Next
            Next
            lines.Add("1 , 210000 , 0.3 , 1")
            For j = 0 To 8
                For i = 0 To 48
                    Dim a = j * 50 + i + 1
                    ' Each grid square gives two triangles, so there are 49 * 9 * 2 = 882. The
                    ' element number is lines.Count - 501, which is 1 for the first element,
                    ' because the header, 500 nodes and the material line make 502 lines.
                    lines.Add(lines.Count - 501 & " , " & a & " , " & a + 1 & " , " & a + 51 & " , 1")
                    lines.Add(lines.Count - 501 & " , " & a & " , " & a + 51 & " , " & a + 50 & " , 1")
                Next
            Next
            ' Node 1 is fixed in both directions, node 50 is pulled by 1 in x, and the title
            ' closes the file.
            lines.AddRange({"1 , 1 , 0 , 1 , 0", "50 , 1 , 0", "500 nodes"})
            Read(f, Model(lines.ToArray()))
            Assert.Equal(882, Value(f, "ne"))
            ' The run stops before writing anything, so no femtemp or kekka file appears and the
            ' stress menu stays disabled.
            f.実行ToolStripMenuItem.PerformClick()
            Assert.False(File.Exists("femtemp"))
            Assert.False(File.Exists("kekka"))
            Assert.False(f.応力表示SToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RestartAfterANewStartGivesTheSameResults()
        Dim dir As String, tu As Single(), first As String
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            SetLoad(f, "0", "-10", 27)
            f.実行ToolStripMenuItem.PerformClick()
            dir = Directory.GetCurrentDirectory()
            ' Take(55) keeps index 0 and all 54 degrees of freedom of the 27 nodes.
            tu = Arr(Of Single)(f, "tu").Take(55).ToArray()
            first = Report()
        End Using
        ' A fresh form started in the first run's directory is restarted and must give the same
        ' displacements and report.
        Using f = Start(dir)
            f.リスタートToolStripMenuItem.PerformClick()
            Assert.Equal(tu, Arr(Of Single)(f, "tu").Take(55))
            ' The plate's extent, which scales the deformed shape, is its length.
            Assert.Equal(80.0F, Value(f, "dxy"))
            Assert.True(f.応力表示SToolStripMenuItem.Enabled)
            ' The report from its counts to its title line, where its white space may differ.
            Dim body = Function(r As String) Text.RegularExpressions.Regex.Replace(r.Substring(r.IndexOf("総 節 点 数"), r.IndexOf("sample plate 80 x 20 pulled along its right edge") - r.IndexOf("総 節 点 数")), "\s+", " ")
            Assert.Equal(body(first), body(Report()))
        End Using
    End Sub

    ''' <summary>
    ''' Two elements with every node held to u = 0.1 y, v = 0: simple shear of 0.1, so with G = 1
    ''' the shear stress is 0.1 and Mises is sqrt(3) times it.
    ''' </summary>
    <Fact>
    Public Sub ShearStressIsReportedWhole()
        Using f = Start()
            ' The model is a unit square of four nodes with E = 2.6 and nu = 0.3, so G = 2.6 / (2
            ' * 1.3) = 1. Each support record is node, x code, x value, y code, y value. The
            ' bottom nodes are held at 0 and the top nodes at u = 0.1.
            Read(f, Model("4 , 1 , 2 , 4 , 0", "1 , 0 , 0", "2 , 1 , 0", "3 , 1 , 1", "4 , 0 , 1", "1 , 2.6 , 0.3 , 1",
                          "1 , 1 , 2 , 3 , 1", "2 , 1 , 3 , 4 , 1", "1 , 1 , 0 , 1 , 0", "2 , 1 , 0 , 1 , 0",
                          "3 , 1 , 0.1 , 1 , 0", "4 , 1 , 0.1 , 1 , 0", "simple shear"))
            f.実行ToolStripMenuItem.PerformClick()
            For e = 1 To 2
                Assert.Equal(0.1F, Sigma(f, e, 4), 5)
                ' 0.1 * sqrt(3) is about 0.1732.
                Assert.Equal(0.1F * Math.Sqrt(3), Sigma(f, e, 1), 5)
            Next

            ' All-zero sigma x is one colour: the map says so instead of drawing.
            Dim said As String = Nothing
            ' Catches the dialog the map shows, records its text and type, and then closes it.
            Answer(Of Form)(Sub(d)
                                said = d.Text & d.GetType().Name
                                d.Close()
                            End Sub)
            f.SigmaxToolStripMenuItem.PerformClick()
            Assert.NotNull(said)
            ' No peak is reported in the status bar when the map is refused.
            Assert.DoesNotContain("最大応力", f.ToolStripStatusLabel1.Text)
            ' So is the map that the wheel redraws.
            said = Nothing
            Answer(Of Form)(Sub(d)
                                said = d.Text
                                d.Close()
                            End Sub)
            ' This is one notch (Delta 120) at (300, 200). With contourflag set, the wheel handler
            ' calls contourmap1 again, which must show the same dialog.
            Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 300, 200, 120))
            Assert.NotNull(said)
        End Using
    End Sub

    <Fact>
    Public Sub EachStressMapDrawsItsBandsScaleAndPeak()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            SetLoad(f, "0", "-10", 27)
            f.実行ToolStripMenuItem.PerformClick()
            Dim items = {f.MisesToolStripMenuItem, f.SigmaxToolStripMenuItem, f.SigmayToolStripMenuItem, f.TauxyToolStripMenuItem}
            Dim names = {"Mises", "Sigma_x", "Sigma_y", "Tau_xy"}
            For i = 0 To 3
                items(i).PerformClick()
                Assert.StartsWith(" ■最大応力 ( " & names(i) & " ) = ", f.ToolStripStatusLabel1.Text)
                Dim bmp = CType(f.PictureBox1.Image, Bitmap)
                ' The scale: red on top, blue at the bottom.
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(CInt(0.88 * bmp.Width) + 3, CInt(0.25 * bmp.Height) + 3).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(CInt(0.88 * bmp.Width) + 3, CInt(0.75 * bmp.Height) - 3).ToArgb())
                ' The elements are filled.
                Dim inside = Node(f, 14)
                ' A pixel just right of and below node 14 lies inside the mesh and must not be
                ' white.
                Assert.NotEqual(Color.White.ToArgb(), bmp.GetPixel(CInt(inside.X) + 3, CInt(inside.Y) + 3).ToArgb())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DeformedShapeIsDrawnOverTheMesh()
        Using f = Start()
            Read(f, Sample)
            f.実行ToolStripMenuItem.PerformClick()
            f.MisesToolStripMenuItem.PerformClick()
            ' The stress map replaces the picture, so no brown remains until 変形図 draws the
            ' deformed shape.
            Assert.Equal(0, Pixels(f, Color.Brown))
            f.変形図ToolStripMenuItem.PerformClick()
            Assert.True(Pixels(f, Color.Brown) > 0)
            ' 0.0038 matches 10 * 80 / 210000 at the right edge, taken in x.
            Assert.StartsWith(" ■最大変位 = 0.0038", f.ToolStripStatusLabel1.Text)
            Assert.EndsWith(" , x 方向)", f.ToolStripStatusLabel1.Text)
        End Using
    End Sub
End Class
