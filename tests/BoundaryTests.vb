''' <summary>
''' Sets loads, restraints and material through Form1's menu and dialogs on the sample model. Then
''' it checks the arrays they fill and the marks they draw.
''' </summary>
Public Class BoundaryTests
    <Fact>
    Public Sub LoadGoesOnTheNodesStrictlyInsideTheBox()
        Using f = Start()
            ' At this width every node of the sample falls on a whole pixel column.
            f.ClientSize = New Size(850, 688)
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            ' リセット clears the sample's own supports and loads first, so only what the test adds
            ' remains.
            f.リセットToolStripMenuItem.PerformClick()
            Dim edge = Node(f, 23)
            Assert.Equal(CSng(Math.Round(edge.X)), edge.X)
            ' Answers the load dialog with fx 0 and fy -100 before the menu opens it.
            Answer(Of Form2)(Sub(d)
                                 d.TextBox1.Text = "0"
                                 d.TextBox2.Text = "-100"
                                 d.Button1.PerformClick()
                             End Sub)
            f.荷重条件ToolStripMenuItem.PerformClick()
            ' The box's left edge runs through node 23, which is left out.
            Box(f, edge.X, edge.Y - 5, Node(f, 27).X + 5, edge.Y + 5)
            ' Nodes 24 to 27 are picked in order, and each gets the whole -100.
            Assert.Equal(4, Value(f, "nf"))
            Assert.Equal({24, 25, 26, 27}, Arr(Of Integer)(f, "ff").Skip(1).Take(4))
            Dim tf1 = Arr(Of Single)(f, "tf1")
            ' Starting at index 45 = 2 * 23 - 1, node 23 keeps 0, 0, while nodes 24 and 25 get x 0
            ' and y -100.
            Assert.Equal({0.0F, 0.0F, 0.0F, -100.0F, 0.0F, -100.0F}, tf1.Skip(2 * 23 - 1).Take(6))
            Assert.True(Pixels(f, Color.Red) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub RestraintsTakeTheCheckedDirectionsAndValues()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            f.リセットToolStripMenuItem.PerformClick()
            ' The arguments are x checked, x value, y checked, y value and node. The value of an
            ' unchecked direction is dropped.
            SetRestraint(f, True, "0.5", False, "9", 5)
            SetRestraint(f, False, "9", True, "-0.25", 6)
            SetRestraint(f, True, "0.1", True, "0.2", 7)
            Assert.Equal(3, Value(f, "nb"))
            Assert.Equal({5, 6, 7}, Arr(Of Object)(f, "ib").Skip(1).Take(3).Select(Function(n) CInt(n)))
            ' Indices 9 to 14 hold x and y of nodes 5, 6 and 7, with codes 1 0, 0 1 and 1 1.
            Assert.Equal({1, 0, 0, 1, 1, 1}, Arr(Of Object)(f, "ifix").Skip(9).Take(6).Select(Function(n) CInt(n)))
            Assert.Equal({0.5F, 0.0F, 0.1F}, Arr(Of Object)(f, "uu").Skip(5).Take(3).Select(Function(n) CSng(n)))
            Assert.Equal({0.0F, -0.25F, 0.2F}, Arr(Of Object)(f, "vv").Skip(5).Take(3).Select(Function(n) CSng(n)))
        End Using
    End Sub

    <Fact>
    Public Sub MaterialReachesTheAnalysis()
        Using f = Start()
            Read(f, Sample)
            ' The dialog first shows material 1 as read: 210000, 0.3 and 1.
            Assert.Equal("210000 0.3 1", SetMaterial(f, "100000", "0.25", "2"))
            f.実行ToolStripMenuItem.PerformClick()
            ' The report's material line lists the new values for material 1.
            Assert.Matches("\n 1 +100000 +0.25 +2 ", Report())
            ' Twice the thickness halves the stress.
            Assert.Equal(5.0F, Sigma(f, 1, 2), 3)
        End Using
    End Sub

    <Fact>
    Public Sub ResetRemovesLoadsAndRestraints()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号非表示ToolStripMenuItem.PerformClick()
            Assert.True(Pixels(f, Color.Red) > 0)
            f.リセットToolStripMenuItem.PerformClick()
            Assert.Equal({0, 0}, {CInt(Value(f, "nb")), CInt(Value(f, "nf"))})
            ' Indices 1 to 54 cover both directions of all 27 nodes.
            Assert.All(Arr(Of Object)(f, "ifix").Skip(1).Take(54), Sub(v) Assert.Equal(0, CInt(v)))
            Assert.All(Arr(Of Single)(f, "tf1").Skip(1).Take(54), Sub(v) Assert.Equal(0.0F, v))
            Assert.Equal(0, Pixels(f, Color.Red))
            Assert.Equal(0, Pixels(f, Color.Blue))
        End Using
    End Sub
End Class
