' Loads a mesh of outer-boundary, inner-boundary, interior and strategy-point nodes from text
' files and draws it onto the shared Graphics object g, along with a background grid, layout lines
' and depth contours. NodeGenData fills form-level count, number and coordinate arrays, picking
' the surface or bed set of files from SurfaceOrBed. Node_plot_Click must call it first, then
' plots those arrays as colored dots with optional labels. ContourLayoutPlot clears the picture
' and reads its own per-line files, so layoutline, layout_dki, contourline and contour_dki must
' already be set.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the combined node file first, then rereads per-category files. Those later files
    ''' overwrite outerboundNo, innerboundNo, innerNodeNo and pointNo, and the point file also
    ''' replaces pointN. Every section is read by position, so each header count must equal the
    ''' number of lines that follow it; otherwise later values land in the wrong arrays. Val returns
    ''' 0 for a field with no leading number.
    ''' </summary>
    Private Sub NodeGenData()
        tb_command.Text = "內外邊界全部及內部節點"

        ' Only values 1 and 2 set a name; any other SurfaceOrBed leaves fname2 as it was from an
        ' earlier use.
        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".totalNode_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".totalNode_bed"
        End If
        ' File number 2 is reused throughout, and each section closes it before it is reopened,
        ' because FileOpen fails on a number that is already open.
        FileOpen(2, fname2, OpenMode.Input)
        str = LineInput(2)
        substr = Split(str, ",")
        nin = Val(substr(0)) '海域邊界段數

        str = LineInput(2)
        substr = Split(str, ",")
        outerboundN = Val(substr(0)) '外邊界總點數

        str = LineInput(2)
        substr = Split(str, ",")
        innboundtotalN = Val(substr(0)) '內邊界總點數

        str = LineInput(2)
        substr = Split(str, ",")
        innerNodeN = Val(substr(0)) '內部總節點數

        str = LineInput(2)
        substr = Split(str, ",")
        pointN = Val(substr(0)) '策略點總個數

        str = LineInput(2)
        substr = Split(str, ",")
        quaydepthline = Val(substr(0)) '內邊界每段之最後一個 Git dki(dki=1的線) 即岸壁線

        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN1 = Val(substr(0)) '有效節點總數

        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN2 = Val(substr(0)) '假節點總數

        str = LineInput(2)
        substr = Split(str, ",")
        quaydepth_dki(1) = Val(substr(0))    '第一個海域邊界(即岸壁線)之水深個數

        str = LineInput(2)
        substr = Split(str, ",")
        pseudoN4 = Val(substr(0)) '岸壁節點個數

        str = LineInput(2)
        substr = Split(str, ",")
        Ny = Val(substr(0)) '岸壁 Y 方向節點數

        ' The quay line is boundary index 1, so its depth count doubles as the quay node count.
        harborN3 = quaydepth_dki(1)    '岸壁線節點數Q

        ' dy divides crty evenly, and dx follows the x/y length ratio before being refitted to
        ' crtx. Example: crty=400, Ny=5, ratio 1.5 gives dy=100, dx=150; crtx=650 gives
        ' Nx=650\150+1=5, and dx becomes 650/4=162.5.
        dy = crty / (Ny - 1)
        dx = dy * (x_length / y_length)
        Nx = crtx \ CLng(dx) + 1   '計算 X 方向節點
        dx = crtx / (Nx - 1)

        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                'Git dki of the other sea boundary line
                str = LineInput(2)
                substr = Split(str, ",")
                quaydepth_dki(i) = Val(substr(0))
            Next i
        End If

        ' The totals fix the global node order: outer boundary first, then inner boundaries,
        ' interior nodes and strategy points.
        boundtotalN = outerboundN + innboundtotalN
        innertotalN = innerNodeN + pointN
        totalN = boundtotalN + innertotalN

        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            outerboundNo(i) = Val(substr(0))
        Next

        ' Inner boundary k gets its count from quaydepth_dki(k+1), because index 1 belongs to the
        ' quay line.
        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                For dki = 1 To quaydepth_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    innerboundNo(i - 1, dki) = Val(substr(0))
                Next dki
            Next i
        End If

        If innerNodeN <> 0 Then
            For i = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                innerNodeNo(i) = Val(substr(0))
            Next i
        End If

        If pointN <> 0 Then
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                pointNo(i) = Val(substr(0))
            Next i
        End If


        ' Coordinates follow the same order as the node numbers, with x, y, z in the first three
        ' comma fields.
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            x(i) = Val(substr(0))
            y(i) = Val(substr(1))
            z(i) = Val(substr(2))
        Next

        ' Inner-boundary points are packed straight after the outer ones, with ii accumulating
        ' earlier line lengths. Example: outerboundN=10, quaydepth_dki(2)=3 and quaydepth_dki(3)=4
        ' fill indices 11..13, then 14..17.
        If nin <> 0 Then
            tmp = outerboundN
            ii = 0
            For i = 1 To nin
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x(ii + dki + tmp) = Val(substr(0))
                    y(ii + dki + tmp) = Val(substr(1))
                    z(ii + dki + tmp) = Val(substr(2))
                Next
                ii += quaydepth_dki(i + 1)

            Next i
        End If

        If innerNodeN <> 0 Then
            ' The offset uses innboundtotalN, not the summed dki counts, so the two must agree or
            ' interior nodes overlap the boundary points or leave gaps.
            tmp = outerboundN + innboundtotalN
            For i = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                x(i + tmp) = Val(substr(0))
                y(i + tmp) = Val(substr(1))
                z(i + tmp) = Val(substr(2))
            Next i
        End If

        If pointN <> 0 Then
            tmp = outerboundN + innboundtotalN + innerNodeN
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                x(i + tmp) = Val(substr(0))
                y(i + tmp) = Val(substr(1))
                z(i + tmp) = Val(substr(2))
            Next i
        End If

        FileClose(2)

        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".outerBound_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".outerBound_bed"
        End If
        ' Boundary coordinates get a second copy in their own arrays.
        FileOpen(2, fname2, OpenMode.Input)
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            x_outBound(i) = Val(substr(0))
            y_outBound(i) = Val(substr(1))
            z_outBound(i) = Val(substr(2))
        Next
        FileClose(2)

        If SurfaceOrBed = 1 Then
            fname2 = Mapname & ".outerBound_No_surface"
        End If
        If SurfaceOrBed = 2 Then
            fname2 = Mapname & ".outerBound_No_bed"
        End If
        ' Overwrites the outerboundNo values read from the combined file.
        FileOpen(2, fname2, OpenMode.Input)
        For i = 1 To outerboundN
            str = LineInput(2)
            substr = Split(str, ",")
            outerboundNo(i) = Val(substr(0))
        Next
        FileClose(2)

        ' Each inner boundary has its own file, named with its 1-based index, holding
        ' quaydepth_dki(i+1) coordinate lines.
        If nin <> 0 Then
            For i = 1 To nin
                str = CStr(i)
                If SurfaceOrBed = 1 Then
                    fname2 = Mapname & "_" & str & ".innerBound_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname2 = Mapname & "_" & str & ".innerBound_bed"
                End If
                FileOpen(2, fname2, OpenMode.Input)
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_innBound(i, dki) = Val(substr(0))
                    y_innBound(i, dki) = Val(substr(1))
                    z_innBound(i, dki) = Val(substr(2))
                Next
                FileClose(2)
            Next i
        End If

        If nin <> 0 Then
            For i = 1 To nin
                str = CStr(i)

                If SurfaceOrBed = 1 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_bed"
                End If

                ' File number 3 keeps these number files apart from number 2.
                FileOpen(3, fname3, OpenMode.Input)
                For dki = 1 To quaydepth_dki(i + 1)
                    str = LineInput(3)
                    substr = Split(str, ",")
                    innerboundNo(i, dki) = Val(substr(0))
                Next
                FileClose(3)
            Next i
        End If

        ' 4.節點存檔 writes the .innerNode files only when there are interior nodes.
        If innerNodeN <> 0 Then
            ' These coordinates are what Node_plot_Click draws for interior nodes; the x/y entries
            ' filled above are not used for them there.
            If SurfaceOrBed = 1 Then
                fname2 = Mapname & ".innerNode_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname2 = Mapname & ".innerNode_bed"
            End If
            FileOpen(2, fname2, OpenMode.Input)
            For j = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                x_innNode(j) = Val(substr(0))
                y_innNode(j) = Val(substr(1))
                z_innNode(j) = Val(substr(2))
            Next j
            FileClose(2)

            If SurfaceOrBed = 1 Then
                fname2 = Mapname & ".innerNode_No_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname2 = Mapname & ".innerNode_No_bed"
            End If
            FileOpen(2, fname2, OpenMode.Input)
            For i = 1 To innerNodeN
                str = LineInput(2)
                substr = Split(str, ",")
                innerNodeNo(i) = Val(substr(0))
            Next i
            FileClose(2)
        End If

        If pointN <> 0 Then
            If SurfaceOrBed = 1 Then
                fname2 = Mapname & ".innerPoint_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname2 = Mapname & ".innerPoint_bed"
            End If
            FileOpen(2, fname2, OpenMode.Input)
            ' This file starts with its own count, which replaces pointN for the loop below and
            ' for the plotting.
            str = LineInput(2)
            substr = Split(str, ",")
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(2)
                substr = Split(str, ",")
                x_point(i) = Val(substr(0))
                y_point(i) = Val(substr(1))
                z_point(i) = Val(substr(2))
            Next i
            FileClose(2)

            If SurfaceOrBed = 1 Then
                fname3 = Mapname & ".innerPoint_No_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname3 = Mapname & ".innerPoint_No_bed"
            End If
            FileOpen(3, fname3, OpenMode.Input)
            str = LineInput(3)
            substr = Split(str, ",")
            ' pointN is replaced a second time, so the number file's header is the final count.
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(3)
                substr = Split(str, ",")
                pointNo(i) = Val(substr(0))
            Next i
            FileClose(3)
        End If

    End Sub

    ''' <summary>
    ''' Loads the node data, shows the four counts in the text boxes, then plots each node group in
    ''' its own color.
    ''' </summary>
    Private Sub Node_plot_Click(sender As Object, e As EventArgs) Handles Node_plot.Click
        NodeGenData()
        boundtotalN = outerboundN + innboundtotalN
        tb_outboundN.Text = outerboundN
        tb_innboundtotalN.Text = innboundtotalN
        tb_point.Text = pointN
        tb_innerNodeN.Text = innerNodeN

        ' InputBox defaults to "0". On empty input the user may quit; choosing No continues with
        ' Val("")=0, which means no labels and 5-pixel dots.
        str = InputBox("是否顯示節點編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "結束詢問") = vbYes Then Exit Sub
        End If

        plotYN = Val(str)
        ' Any answer other than 0 or 1 leaves dot at its previous value and draws no labels.
        If plotYN = 1 Then dot = 2 'change to 1 if dot displayed too small
        If plotYN = 0 Then dot = 5

        brush.Color = Color.Blue

        ' Outer-boundary dots come from x/y filled by the combined file, while the other groups
        ' use their separate arrays.
        For i = 1 To outerboundN
            ppx = x(i)
            ppy = y(i)
            ' FillEllipse treats ppx, ppy as the top-left of the bounding box, so each dot extends
            ' right and down from the node position.
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then g.DrawString(i, myfont, brush, ppx, ppy)
        Next

        If nin <> 0 Then
            For i = 1 To nin
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki)
                    ppy = y_innBound(i, dki)
                    g.FillEllipse(brush, ppx, ppy, dot, dot)
                    ' The label drawn here is the boundary-line index i, not a node number.
                    If plotYN = 1 Then g.DrawString(i, myfont, brush, ppx, ppy)
                Next
            Next i
        End If

        If innerNodeN <> 0 Then
            tmp = boundtotalN
            brush.Color = Color.Black
            For dki = 1 To innerNodeN
                ppx = x_innNode(dki)
                ppy = y_innNode(dki)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                ' dki+boundtotalN reproduces the global node number. With 10 outer and 7
                ' inner-boundary nodes, the first interior node is labeled 18.
                If plotYN = 1 Then g.DrawString(dki + tmp, myfont, brush, ppx, ppy)
            Next dki
        End If

        If pointN <> 0 Then
            ' Strategy points are numbered after all boundary and interior nodes, matching their
            ' index order in x/y.
            tmp = outerboundN + innboundtotalN + innerNodeN
            brush.Color = Color.Brown
            For dki = 1 To pointN
                ppx = x_point(dki)
                ppy = y_point(dki)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                If plotYN = 1 Then g.DrawString(dki + tmp, myfont, brush, ppx, ppy)
            Next dki
        End If
    End Sub

    ''' <summary>
    ''' Redraws the background from scratch: it clears g, draws a light-gray grid, thick gray layout
    ''' polylines, and light-green contour polylines with one depth label each.
    ''' </summary>
    Private Sub ContourLayoutPlot()

        g.Clear(PictureBox1.BackColor)

        pen.Color = Color.LightGray
        pen.Width = 1
        ' Lines are evenly spaced from 0 to crtx inclusive. Example: NxGrid=5 and crtx=600 give
        ' lines at 0, 150, 300, 450, 600.
        For ix = 0 To NxGrid - 1        '設定 Xgrid 要畫幾條線
            xi = ix * crtx / (NxGrid - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next

        For iy As Integer = 0 To NyGrid - 1        '設定 Ygrid 要畫幾條線
            yi = iy * crty / (NyGrid - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next

        If layoutline <> 0 Then
            pen.Width = 3
            pen.Color = Color.Gray
            For i = 1 To layoutline
                str = CStr(i)
                fname6 = Mapname + "_" + str + ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                ' Each layout file must contain at least layout_dki(i) lines of x,y; the arrays
                ' are refilled on every redraw.
                For dki = 1 To layout_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_layout(i, dki) = Val(substr(0))
                    y_layout(i, dki) = Val(substr(1))
                Next dki
                FileClose(2)

                ' Consecutive points are joined, so a line with a single point draws nothing.
                For dki = 2 To layout_dki(i)
                    ix1 = x_layout(i, dki - 1)
                    iy1 = y_layout(i, dki - 1)
                    ix2 = x_layout(i, dki)
                    iy2 = y_layout(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next

        End If

        If contourline <> 0 Then
            pen.Width = 1
            dot = 2
            pen.Color = Color.LightGreen
            For i = 1 To contourline
                str = CStr(i)
                fname8 = Mapname + "_" + str + ".contour"
                FileOpen(2, fname8, OpenMode.Input)
                ' Each contour line is read in full before its segments are drawn, because every
                ' segment needs the previous point.
                For dki = 1 To contour_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")

                    x_contour(i, dki) = Val(substr(0))
                    y_contour(i, dki) = Val(substr(1))
                    z_contour(i, dki) = Val(substr(2))

                    D = CStr(z_contour(i, dki))
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)

                    ' Only the fifth point of each contour gets its depth text, so contours with
                    ' fewer than five points have no label.
                    If dki = 5 Then
                        brush.Color = Color.Gray
                        g.DrawString(D, myfont, brush, xc, yc)
                    End If

                Next dki
                FileClose(2)
                ' The pen is still light green with width 1 from above.
                For dki = 2 To contour_dki(i)
                    ix1 = x_contour(i, dki - 1)
                    iy1 = y_contour(i, dki - 1)
                    ix2 = x_contour(i, dki)
                    iy2 = y_contour(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next i
        End If

    End Sub

End Class
