' Holds the form's shared state as fields: node coordinate and index arrays sized by mxnd, an
' element array sized by mxelm, very large work arrays (io, lo, tk), stress arrays, drawing
' objects, fonts and display flags. The constructor only runs InitializeComponent. Dispose
' releases the designer's component container before disposing the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is skipped when it was never created or when disposing is False, meaning the
        ' call came from finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, so the base form is always disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 送金登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A VB array declared with upper bound n holds n+1 slots, so if mxnd were 1000, jt would have
    ''' 4001 entries and memjt 8001.
    ''' </summary>
    Const mxelm = 40000
    Const mxnd4 = 4 * mxnd
    Const mxnd8 = 8 * mxnd

    Dim xx(mxnd) As Single
    Dim yy(mxnd) As Single
    Dim xxgr0(mxnd) As Single
    Dim yygr0(mxnd) As Single
    Dim xxgr1(mxnd) As Single
    Dim yygr1(mxnd) As Single
    Dim xxgr00(mxnd) As Single
    Dim yygr00(mxnd) As Single

    Dim ii(mxnd) As Integer
    Dim jj(mxnd) As Integer
    Dim kk(mxnd) As Integer
    Dim mm(mxelm) As Integer

    Dim ibandwidth As Integer
    Dim bccode(mxnd) As Integer
    Dim ib(mxnd)
    Dim ifix(mxnd * 2)
    Dim uu(mxnd)
    Dim vv(mxnd)
    Dim ff(mxnd) As Integer
    Dim tf(mxnd * 2) As Single
    Dim tf1(mxnd * 2) As Single
    Dim tu(mxnd * 2) As Single
    Dim tu0(mxnd * 2) As Single

    Dim defcode As Integer
    Dim ldcode(mxnd) As Integer
    ''' <summary>
    ''' VB.NET gives every name in this list the type Single, not just yg2.
    ''' </summary>
    Dim xg1, yg1, xg2, yg2 As Single
    Dim sx, sy As Single  'adjust scale
    Dim xoff, yoff As Single  'picture coordinate of orijin
    Dim dxy As Single
    Dim sx0, sy0, xoff0, yoff0 As Single
    Dim FNAME, FOUT, title As String
    Dim NAME1, name0 As String

    Dim stressmax(4) As Single
    Dim stressmaxnode(4) As Integer

    ''' <summary>
    ''' About 240 MB each for io (8-byte Long) and lo, and about 240 MB for tk (4-byte Single),
    ''' allocated whenever a Form1 is constructed.
    ''' </summary>
    Dim io(30000001) As Long
    Dim lo(30000001) As Long
    Dim tk(60000001) As Single

    Dim sigma(mxnd, 4) As Single
    Dim stress(mxnd, 4) As Single

    ''' <summary>
    ''' All three arrays are Single.
    ''' </summary>
    Dim sigmax(mxnd), sigmay(mxnd), tauxy(mxnd) As Single
    Dim vonmis(mxnd) As Single

    Dim rotno As Single
    Dim elmflag As Integer = 0
    Dim nodeflag As Integer = 0
    Dim contourflag As Integer = 0
    Dim stresscode As Integer

    Dim bmp As Bitmap
    Dim g, g2 As Graphics
    Dim myfont0 As Font = New Font("Century", 12)
    Dim myfont1 As Font = New Font("Century", 10)
    Dim myfont2 As Font = New Font("Century", 8)

    '      (mddf)
    Dim np As Integer
    Dim ne As Integer
    Dim nm As Integer
    Dim np2 As Integer
    Dim jt(mxnd4) As Integer
    Dim memjt(mxnd8) As Integer
    Dim jmem(mxnd) As Integer
    Dim jnt(mxnd)

    Dim idiff As Integer
    Dim drawflag As Boolean
    Dim ptstart, ptend As Point

    Dim nb As Integer = 0
    Dim ibcnt As Integer = 0
    Dim nf As Integer = 0
    Dim renumflag As Integer

    Dim elmcode, nodecode As Integer  ''elmcode=0:no number  elmcode=1:number
    Dim strCurDir As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
