''' <summary>
''' Checks a freshly started Form1 before any model is read: its title, that ファイル, リスタート and 送金登録
''' are enabled while the six other checked items are disabled, and that nodelimit is 500.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheMenusAndTheUnregisteredNodeLimit()
        Using f = Start()
            Assert.Equal("mesh生成&FEM解析(三角形要素)", f.Text)
            Assert.True(f.ファイルToolStripMenuItem.Enabled)
            Assert.False(f.保存ToolStripMenuItem.Enabled)
            Assert.False(f.番号最適化ToolStripMenuItem.Enabled)
            Assert.False(f.境界条件ToolStripMenuItem.Enabled)
            Assert.False(f.表示VToolStripMenuItem.Enabled)
            Assert.False(f.応力表示SToolStripMenuItem.Enabled)
            Assert.False(f.実行ToolStripMenuItem.Enabled)
            Assert.True(f.リスタートToolStripMenuItem.Enabled)
            Assert.True(f.送金登録ToolStripMenuItem.Enabled)
            Assert.Equal(500, nodelimit)
        End Using
    End Sub
End Class
