''' <summary>
''' Reads, saves and rereads model files through Form1's menu. It checks the counts, arrays, drawing
''' fit and status text that follow. The file dialog is answered by Choose, so both a cancel and a
''' save path can be scripted. The last test starts the program as its own process and drives it
''' with xdotool.
''' </summary>
Public Class FileTests
    <Fact>
    Public Sub ReadThenShowFitsTheMeshAndCountsIt()
        Using f = Start()
            Read(f, Sample)
            Assert.Equal(27, Value(f, "np"))
            Assert.Equal(32, Value(f, "ne"))
            Assert.Equal(80.0F, Arr(Of Single)(f, "xx")(9))
            Assert.Equal(20.0F, Arr(Of Single)(f, "yy")(27))
            f.メッシュ生成番号表示ToolStripMenuItem.PerformClick()
            Assert.Equal("( 総節点数 = 27 , 総要素数 = 32 , バンド幅 = 22 )", f.ToolStripStatusLabel1.Text)
            ' The long side spans the drawing box, 6% to 86% of the picture's width.
            Assert.Equal(0.06F * f.PictureBox1.Width, Node(f, 1).X, 2)
            Assert.Equal(0.86F * f.PictureBox1.Width, Node(f, 9).X, 2)

            ' A cancelled second read keeps the model and its file name.
            Answer(Of Form)(Sub(d) Choose(d, "", "Cancel"))
            f.読み込みToolStripMenuItem.PerformClick()
            Assert.Equal(27, Value(f, "np"))
            Assert.Equal(Sample, Value(f, "FNAME"))

            ' A second model, away from the origin, has an extent of its own.
            Read(f, Model("3 , 1 , 1 , 0 , 0", "1 , 100 , 50", "2 , 110 , 50", "3 , 100 , 55", "1 , 210000 , 0.3 , 1", "1 , 1 , 2 , 3 , 1", "small"))
            ' The larger of 110 - 100 and 55 - 50 is 10. Measured from the origin, it would be
            ' 110.
            Assert.Equal(10.0F, Value(f, "dxy"))
        End Using
    End Sub

    <Fact>
    Public Sub SaveThenReadGivesTheSameModel()
        Using f = Start()
            Read(f, Sample)
            f.メッシュ生成番号表示ToolStripMenuItem.PerformClick()
            SetRestraint(f, False, "0", True, "-0.25", 5)
            SetLoad(f, "30", "-40", 14)
            Dim names = {"xx", "yy", "ii", "jj", "kk", "mm", "ib", "ff", "ifix", "uu", "vv", "tf1"}
            ' Twelve arrays are captured as their first 61 entries, with Nothing read as 0, so
            ' they can be compared after the reload.
            Dim before = names.Select(Function(n) CType(Value(f, n), Array).Cast(Of Object)().Take(61).Select(Function(v) CSng(If(v, 0))).ToArray()).ToList()
            Dim saved = Path.Combine(Directory.GetCurrentDirectory(), "saved.dat")
            Answer(Of Form)(Sub(d) Choose(d, saved))
            f.保存ToolStripMenuItem.PerformClick()

            Read(f, saved)
            Assert.Equal({27, 1, 32, 4, 4}, {"np", "nm", "ne", "nb", "nf"}.Select(Function(n) CInt(Value(f, n))))
            For i = 0 To names.Length - 1
                Assert.Equal(before(i), CType(Value(f, names(i)), Array).Cast(Of Object)().Take(61).Select(Function(v) CSng(If(v, 0))).ToArray())
            Next
            ' vv(5) shows that the prescribed -0.25 survives the file, not only its fix code.
            Assert.Equal(-0.25F, CSng(Arr(Of Object)(f, "vv")(5)))
            ' The material table in Module1 is read back from the file too.
            Assert.Equal({210000.0F, 0.3F, 1.0F}, {ee(1), pp(1), hh(1)})
            Assert.Equal("sample plate 80 x 20 pulled along its right edge", Value(f, "NAME1"))
        End Using
    End Sub

    <Fact>
    Public Sub RemeshAfterRenumberReadsTheFileNumberingAgain()
        Using f = Start()
            Read(f, Sample)
            f.要素番号節点番号非表示ToolStripMenuItem.PerformClick()
            ' Renumbering moves element 1's nodes away from the 1, 2 and 11 that were read.
            Assert.NotEqual({1, 2, 11}, {Arr(Of Integer)(f, "ii")(1), Arr(Of Integer)(f, "jj")(1), Arr(Of Integer)(f, "kk")(1)})
            ' Form5's OK sets iremeshcode to 1, so リメッシュ reads the file again without asking and
            ' the file's numbering returns.
            Answer(Of Form5)(Sub(d) d.Button1.PerformClick())
            f.リメッシュToolStripMenuItem.PerformClick()
            Assert.Equal({1, 2, 11}, {Arr(Of Integer)(f, "ii")(1), Arr(Of Integer)(f, "jj")(1), Arr(Of Integer)(f, "kk")(1)})
            Assert.Equal("( 総節点数 = 27 , 総要素数 = 32 , バンド幅 = 22 )", f.ToolStripStatusLabel1.Text)
        End Using
    End Sub

    ''' <summary>
    ''' 終了 ends the whole process, so the program runs in a process of its own here, clicked
    ''' through with xdotool.
    ''' </summary>
    <Fact>
    Public Sub ExitEndsTheProgram()
        ' Sends the X server the closing of the windows that earlier tests left behind, which
        ' would otherwise still be found by their name below.
        Application.DoEvents()
        Dim exe = GetType(Form1).Assembly.Location
        Using p = Diagnostics.Process.Start("mono", """" & exe & """")
            Dim xdotool = Sub(args As String) Diagnostics.Process.Start("xdotool", args).WaitForExit(20000)
            Dim menu = ""
            For i = 1 To 100
                ' Polls up to 100 times, 200 ms apart, for a visible window named MenuStrip1.
                Dim search = New Diagnostics.ProcessStartInfo("xdotool", "search --onlyvisible --name MenuStrip1") With {.UseShellExecute = False, .RedirectStandardOutput = True}
                menu = Diagnostics.Process.Start(search).StandardOutput.ReadToEnd().Trim()
                If menu <> "" Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Threading.Thread.Sleep(1000)
            ' Clicks at 30, 10 inside the first matching window to open its menu.
            xdotool("mousemove --window " & menu.Split(ChrW(10))(0) & " 30 10 click 1")
            Threading.Thread.Sleep(500)
            ' Up then Return choose an entry from the opened menu. The test passes only if that
            ' ends the process within 20 seconds.
            xdotool("key Up Return")
            Dim ended = p.WaitForExit(20000)
            ' A process still running after the wait is killed, so it does not outlive the test.
            If Not ended Then p.Kill()
            Assert.True(ended)
        End Using
    End Sub
End Class
