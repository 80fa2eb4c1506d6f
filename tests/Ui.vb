Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 in the test process as a user does: shows it, clicks its menu items and its
''' picture, and answers the modal dialogs that a click opens.
''' </summary>
Module Ui
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly Sample As String = Path.Combine(Root, "data", "sample.dat")
    Const Flags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Sub New()
        ' An exception in a dialog's loop then fails the test instead of opening Mono's error dialog.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        ' Mono's file dialog opens the folder it remembers or, where that is gone, the desktop
        ' folder; where that is missing too, it stops on a message box that no test answers.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Root)
    End Sub

    ''' <summary>
    ''' Shows a new Form1 from dir (a fresh folder if none is given), where the report editor's
    ''' stand-in is laid as run.sh lays it, so that Form1_Load runs as at the program's start.
    ''' </summary>
    Function Start(Optional dir As String = Nothing) As Form1
        If dir Is Nothing Then
            dir = Path.Combine(Path.GetTempPath(), "p2d-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(dir, "c:", "program files", "accessories"))
            For Each link In {"c:\program files\accessories\wordpad", "c:/program files/accessories/wordpad"}
                Diagnostics.Process.Start("ln", "-s """ & Path.Combine(Root, "stubs", "wordpad") & """ """ & Path.Combine(dir, link) & """").WaitForExit()
            Next
        End If
        Directory.SetCurrentDirectory(dir)
        GC.Collect()
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    Function Value(f As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, Flags).GetValue(f)
    End Function

    Function Arr(Of T)(f As Form1, name As String) As T()
        Return CType(Value(f, name), T())
    End Function

    ''' <summary>Element e's value of one stress component (1 Mises, 2 x, 3 y, 4 shear).</summary>
    Function Sigma(f As Form1, e As Integer, component As Integer) As Single
        Return CType(Value(f, "sigma"), Single(,))(e, component)
    End Function

    Function Report() As String
        Return File.ReadAllText("kekka")
    End Function

    ''' <summary>A model file written from its lines, in the layout that 保存 writes.</summary>
    Function Model(ParamArray lines As String()) As String
        Dim p = Path.Combine(Directory.GetCurrentDirectory(), Guid.NewGuid().ToString("N") & ".dat")
        File.WriteAllLines(p, lines)
        Return p
    End Function

    ''' <summary>Raises a protected event method such as OnMouseDown on a control.</summary>
    Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, Flags).Invoke(c, {e})
    End Sub

    Function Node(f As Form1, n As Integer) As PointF
        Return New PointF(Arr(Of Single)(f, "xxgr0")(n), Arr(Of Single)(f, "yygr0")(n))
    End Function

    ''' <summary>Two clicks on the picture, at the corners of a box.</summary>
    Sub Box(f As Form1, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
        Raise(f.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(x1), CInt(y1), 0))
        Raise(f.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, CInt(x2), CInt(y2), 0))
    End Sub

    Sub BoxAround(f As Form1, n As Integer)
        Dim p = Node(f, n)
        Box(f, p.X - 5, p.Y - 5, p.X + 5, p.Y + 5)
    End Sub

    ''' <summary>
    ''' Answers the next dialog of type T once the modal loop of the coming click shows it.
    ''' </summary>
    Sub Answer(Of T As Form)(answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim d = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not TypeOf x Is Form1)
                                   If d Is Nothing Then Return
                                   timer.Stop()
                                   answer(d)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>ファイル &gt; 読み込み, choosing path in the file dialog.</summary>
    Sub Read(f As Form1, path As String)
        Answer(Of Form)(Sub(d) Choose(d, path))
        f.読み込みToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>Types a name into Mono's file dialog and presses one of its buttons.</summary>
    Sub Choose(d As Form, path As String, Optional button As String = Nothing)
        Dim all = Controls(d)
        all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        all.OfType(Of Button)().First(Function(b) If(button, "Open Save").Split(" "c).Contains(b.Text)).PerformClick()
    End Sub

    Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>境界条件 &gt; 荷重設定 with the two load components, then a box round node n.</summary>
    Sub SetLoad(f As Form1, fx As String, fy As String, n As Integer)
        Answer(Of Form2)(Sub(d)
                             d.TextBox1.Text = fx
                             d.TextBox2.Text = fy
                             d.Button1.PerformClick()
                         End Sub)
        f.荷重条件ToolStripMenuItem.PerformClick()
        BoxAround(f, n)
    End Sub

    ''' <summary>境界条件 &gt; 変位拘束設定 with the checked directions, then a box round node n.</summary>
    Sub SetRestraint(f As Form1, x As Boolean, ux As String, y As Boolean, vy As String, n As Integer)
        Answer(Of Form3)(Sub(d)
                             d.CheckBox1.Checked = x
                             d.TextBox1.Text = ux
                             d.CheckBox2.Checked = y
                             d.TextBox2.Text = vy
                             d.Button1.PerformClick()
                         End Sub)
        f.変位拘束設定ToolStripMenuItem.PerformClick()
        BoxAround(f, n)
    End Sub

    ''' <summary>境界条件 &gt; ヤング率ほか, returning the values it showed when it opened.</summary>
    Function SetMaterial(f As Form1, e As String, poisson As String, thickness As String) As String
        Dim shown As String = Nothing
        Answer(Of Form4)(Sub(d)
                             shown = d.TextBox1.Text & " " & d.TextBox2.Text & " " & d.TextBox3.Text
                             d.TextBox1.Text = e
                             d.TextBox2.Text = poisson
                             d.TextBox3.Text = thickness
                             d.Button1.PerformClick()
                         End Sub)
        f.ヤング率ほかToolStripMenuItem.PerformClick()
        Return shown
    End Function

    ''' <summary>How many pixels of the picture have the colour c.</summary>
    Function Pixels(f As Form1, c As Color) As Integer
        Dim bmp = CType(f.PictureBox1.Image, Bitmap)
        Dim n = 0
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                If bmp.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function
End Module
