Imports System.Drawing.Drawing2D
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers such as brush, pen, myfont and pi2 run before this body, so they already
    ''' hold their values when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, managed objects are left alone and only the base class
            ' cleanup runs; the Nothing check covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to whatever instance this field holds, so assigning a
    ''' new button moves those handlers to it.
    ''' </summary>
    Friend WithEvents Bt_SurfaceOrBed As Button
    Friend WithEvents Button1 As Button

    ''' <summary>
    ''' g starts as Nothing, so a method must assign it before drawing with it.
    ''' </summary>
    Public g As Graphics
    ''' <summary>
    ''' One brush and one pen are created for each form instance and shared by every method that
    ''' draws with them.
    ''' </summary>
    Public brush As New SolidBrush(Color.Red)
    Public pen As New Pen(Color.Black, 2)
    ''' <summary>
    ''' This field is declared without As, so it is typed Object and its members are resolved at run
    ''' time.
    ''' </summary>
    Public myfont = New Font("Century", 8, FontStyle.Italic)
    ''' <summary>
    ''' Integer fields that have no initializer start at 0.
    ''' </summary>
    Public xc, yc As Integer
    Public crtx, crty As Integer
    Public Nx, Ny As Integer
    Public NxGrid, NyGrid As Integer
    Public dxGrid, dyGrid As Integer
    ''' <summary>
    ''' dot is the only field in this group that starts at something other than 0.
    ''' </summary>
    Public dot As Integer = 1
    ''' <summary>
    ''' Depth is Nothing until it is sized with ReDim, and its two indexes both start at 0.
    ''' </summary>
    Public Depth(,) As Double
    Public x_length, y_length As Double
    Public Xscale, Yscale As Double
    Public x1, x2, y1, y2, xx, yy As Double
    ''' <summary>
    ''' These strings start as Nothing, and the VB = operator treats Nothing as equal to an empty
    ''' string.
    ''' </summary>
    Public chart, dir, str As String

    Public lte1, kte1, ked1, nelm1 As Integer
    Public inp, q, jnode, it As Integer
    Public plotYN As Integer
    Public maxlayoutline, Maxbound As Integer
    Public lte, NT21, ked, nin, NODE As Integer
    Public push, ipick, ipoly, isearch As Integer
    ''' <summary>
    ''' These short names are form fields, not locals, so every method that uses i, j or k as a
    ''' counter shares one value. A call made inside such a loop can change the caller's counter.
    ''' </summary>
    Public A, B, C, i, j, k, nb, np, ma, mb, mc, ms, mp As Integer
    Public loc, topstack, maxstk As Integer
    Public p, innerNodeN As Integer
    Public v1, v2, v3, iedge, L, R As Integer
    Public erA, erB, erL, iSwap, ia, ib As Integer
    Public jjj, ik, jk, ja, jb, mstk, nbr, df As Integer
    Public ielm, jelm, kelm, min, jr As Integer
    Public npa, npb, nta, ntb, ltj, lhn, nte As Integer
    Public jg, vx As Integer
    Public ips, ipg As Integer
    Public va, vb, jvx, nnpl As Integer
    Public nbs, ix, ncount, vert, neibo, kk As Integer
    Public jl1, jl2, jl3, jr1, jr2, jr3 As Integer
    Public v4, jz, js, ndiv, neib, inelm, lelm, kp As Integer
    Public kedg, ledg, inb, ka, kb, la, lb, itera As Integer
    Public j1, j2, j3, j4, NELM As Integer
    Public v, jn, ie1, ie2, ie3 As Integer
    Public jacia, jacib, inn1, inn2, ien1, ien2 As Integer
    Public nelt, ne As Integer
    Public kxx1, kyy1, kxx2, kyy2, kxx3, kyy3, kxx4, kyy4 As Integer
    Public tmp, hsize, vsize, node1, node2, node3, node4 As Integer
    Public check, m, n, kxi, kxf, kyi, kyf, axis As Integer
    Public xtemp, ytemp, eps_num0 As Integer
    Public ii, ij As Integer
    Public jj, x_plot, y_plot As Integer
    Public MaxPointN, Maxnode, Maxcounterline, MaxcounterN As Integer
    Public xpr1, ypr1, xpr2, ypr2, xpr3, ypr3, xpr4, ypr4 As Integer
    Public NT As Integer
    Public ni_depth, nj_depth, xgenten, ygenten, crtgx, crtgy As Integer
    Public xcmin, xcmax, ycmin, ycmax, tmp1, near As Integer
    Public xx1, yy1, xx2, yy2 As Integer
    Public coastN, boundtotalN, innerboundtotalN As Integer
    Public ppx, ppy, en As Integer
    Public totalN, outerboundN As Integer
    Public pseudoN1, pseudoN2, harborN3, pseudoN4 As Integer
    Public dki_inn, innN As Integer
    Public innboundtotalN As Integer
    ''' <summary>
    ''' place starts as False.
    ''' </summary>
    Public place As Boolean
    ''' <summary>
    ''' alpha starts at 3, unlike the other Double fields, which start at 0.
    ''' </summary>
    Public alpha As Double = 3
    ''' <summary>
    ''' pi takes the framework value of Math.PI, so pi2 below is derived from full precision.
    ''' </summary>
    Public pi As Double = Math.PI
    ''' <summary>
    ''' Field initializers run in declaration order, so pi must stay declared above this line. If pi
    ''' were declared below it, pi would still be 0 here and pi2 would be 0 instead of about 6.283.
    ''' </summary>
    Public pi2 As Double = 2 * pi
    ''' <summary>
    ''' These Double fields start at 0.0 until a method writes to them.
    ''' </summary>
    Public cgrax, cgray, area1, area2 As Double
    Public range As Double
    Public px1, py1, px2, py2, px3, py3, px4, py4 As Double
    Public tmp2, ppz, xx4, yy4, xc4, yc4 As Double
    Public indexXY, amean, amin, amax, r1, r2, griddata, z_xy, ds, sqarea As Double
    Public long_chart, lati_chart As Double
    Public long_diag, lati_diag As Double
    Public mscale As Double
    Public dep As Double
    Public depth_xy As Double
    Public xkgein, ykgein As Double
    Public dx, dy As Double
    Public xj As Double
    Public xtmp, ytmp As Double
    Public s As Double
    Public xxl, yyl As Double
    Public procedure As Double
    Public xy_z As Double

    Public ix_length As Integer
    Public ppx1, ppy1, i_nin As Integer
    Public innertotalN As Integer
    Public Counter As Integer
    Public SurfaceOrBed As Integer
    Public pointN As Integer
    Public ir, contourline, layoutline, quaydepthline As Integer

    Public xr_a, yr_a, tx, ty As Double
    Public xtmp1, ytmp1, xtmp2, ytmp2 As Double
    Public x_ref As Double
    Public y_ref As Double

    ''' <summary>
    ''' substr is Nothing until it is assigned, for example from a String.Split result.
    ''' </summary>
    Public substr() As String
    Public FileName As String
    Public Mapname As String
    Public fname2, fname3, fname1, fname0, fname4, fname5, fname6 As String
    Public fname7, fname8, fname9 As String
    Public Harbor, Dirname As String
    Public xc1, yc1 As Integer
    Public plusPoint As Integer
    ''' <summary>
    ''' VB array bounds are upper indexes, so mkp and jkp each hold four Integers, indexes 0 to 3,
    ''' all starting at 0.
    ''' </summary>
    Public mkp(3), jkp(3) As Integer

    Public dkiii As Integer
    Public ix1, iy1, ix2, iy2, AA, BB, CC, DD As Integer
    Public distance As Double
    ''' <summary>
    ''' pl likewise holds four Doubles, pl(0) to pl(3), all starting at 0.0.
    ''' </summary>
    Public pl(3) As Double
    Public depStart As Double
    Public dki, dkii, xi, yi As Integer
    ''' <summary>
    ''' D, num_area and ratio are typed String, so numeric use of them relies on VB conversion at
    ''' run time.
    ''' </summary>
    Public D, num_area, ratio As String

    Public dis As Double
    Public c1, c2 As Double
    Public indexD As Double
    Public zz As Double
    Public cutoff As Double
    Public ave As Double

    ''' <summary>
    ''' x, y and z have no bounds, so each is Nothing until ReDim sizes it, and indexing before that
    ''' throws a NullReferenceException.
    ''' </summary>
    Public x(), y(), z() As Double

    Public innerboundN(), outerboundNo() As Integer
    ''' <summary>
    ''' innerboundNo is two-dimensional, so it needs both bounds set in one ReDim before use.
    ''' </summary>
    Public innerboundNo(,) As Integer
    Public x_point(), y_point(), pointNo(), z_point() As Double

    Public layout_dki(), contour_dki(), quaydepth_dki() As Integer

    ''' <summary>
    ''' ReDim Preserve can only change the last dimension of these two-dimensional arrays, so the
    ''' first bound must be fixed when they are first sized.
    ''' </summary>
    Public x_layout(,), y_layout(,), z_layout(,) As Double
    Public x_contour(,), y_contour(,), z_contour(,) As Double
    Public innerNodeNo() As Integer
    Public x_innBound(,), y_innBound(,), z_innBound(,) As Double
    Public outerbound(), x_outBound(), y_outBound(), z_outBound() As Double
    Public x_innNode(), y_innNode(), z_innNode() As Double
    Public x_quaydepth(,), y_quaydepth(,), z_quaydepth(,) As Double
End Class
