''' <summary>
''' Checks that renumbering changes only the numbers of the model. It compares element corners,
''' restrained nodes and loaded nodes as coordinates before and after the renumbering click, because
''' coordinates are unchanged by renumbering. Form fields are read by reflection, and arrays are
''' used from index 1.
''' </summary>
Public Class RenumberTests
    ''' <summary>Each element's corners as coordinates, which renumbering must keep.</summary>
    Private Function Corners(f As Form1) As String()
        Dim xx = Arr(Of Single)(f, "xx"), yy = Arr(Of Single)(f, "yy")
        ' Corners keep their ii, jj, kk order, so an element whose corners come back rotated also
        ' fails.
        Return Enumerable.Range(1, CInt(Value(f, "ne"))).Select(Function(e) String.Join(" ", {"ii", "jj", "kk"}.Select(Function(c) xx(Arr(Of Integer)(f, c)(e)) & "," & yy(Arr(Of Integer)(f, c)(e))))).ToArray()
    End Function

    Private Function Nodes(f As Form1, list As String, count As String) As String()
        Dim xx = Arr(Of Single)(f, "xx"), yy = Arr(Of Single)(f, "yy")
        ' Slot 0 is skipped and only the first count entries are taken; sorting removes any
        ' dependence on the order the list holds its nodes in.
        Return CType(Value(f, list), Array).Cast(Of Object)().Skip(1).Take(CInt(Value(f, count))).Select(Function(n) xx(CInt(n)) & "," & yy(CInt(n))).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub RenumberLowersTheBandwidthAndKeepsTheModel()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            Dim shape = Corners(f), restrained = Nodes(f, "ib", "nb"), loaded = Nodes(f, "ff", "nf")
            f.要素番号節点番号表示ToolStripMenuItem.PerformClick()
            ' The sample has 27 nodes and 32 elements; after renumbering, the status line must
            ' show bandwidth 8.
            Assert.Equal("( 総節点数 = 27 , 総要素数 = 32 , バンド幅 = 8 )", f.ToolStripStatusLabel1.Text)
            Assert.Equal(shape, Corners(f))
            Assert.Equal(restrained, Nodes(f, "ib", "nb"))
            Assert.Equal(loaded, Nodes(f, "ff", "nf"))
            ' The analysis after it gives the file's stresses.
            f.実行ToolStripMenuItem.PerformClick()
            For e = 1 To 32
                ' Component 2 is the x stress; every element must give 10 to three decimal places.
                Assert.Equal(10.0F, Sigma(f, e, 2), 3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RenumberKeepsANumberingThatNoStartImproves()
        Using f = Start()
            Read(f, Model("3 , 1 , 1 , 0 , 0", "1 , 0 , 0", "2 , 10 , 0", "3 , 0 , 10", "1 , 210000 , 0.3 , 1", "1 , 1 , 2 , 3 , 1", "one element"))
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            ' A single triangle on nodes 1, 2, 3 is not improved, so its connectivity, coordinates
            ' and status stay as read.
            f.要素番号節点番号非表示ToolStripMenuItem.PerformClick()
            Assert.Equal({1, 2, 3}, {Arr(Of Integer)(f, "ii")(1), Arr(Of Integer)(f, "jj")(1), Arr(Of Integer)(f, "kk")(1)})
            Assert.Equal({0.0F, 10.0F, 0.0F}, Arr(Of Single)(f, "xx").Skip(1).Take(3))
            Assert.Equal("( 総節点数 = 3 , 総要素数 = 1 , バンド幅 = 6 )", f.ToolStripStatusLabel1.Text)
        End Using
        ' Two triangles that share no node: no start reaches every node.
        Using f = Start()
            Read(f, Model("6 , 1 , 2 , 0 , 0", "1 , 0 , 0", "2 , 20 , 0", "3 , 30 , 0", "4 , 10 , 0", "5 , 20 , 10", "6 , 0 , 10",
                          "1 , 210000 , 0.3 , 1", "1 , 1 , 4 , 6 , 1", "2 , 2 , 3 , 5 , 1", "two parts"))
            f.要素番号節点番号非表示ToolStripMenuItem.PerformClick()
            ' The unchanged connectivity 1,4,6 and 2,3,5 shows that the numbering read from the
            ' file is kept.
            Assert.Equal({1, 4, 6, 2, 3, 5}, {1, 2}.SelectMany(Function(e) {"ii", "jj", "kk"}.Select(Function(c) Arr(Of Integer)(f, c)(e))))
            Assert.Equal("( 総節点数 = 6 , 総要素数 = 2 , バンド幅 = 12 )", f.ToolStripStatusLabel1.Text)
        End Using
    End Sub
End Class
