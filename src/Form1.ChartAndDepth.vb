' Loads a chart image and per-map text files, draws grid lines, layout polylines and labelled
' contour lines onto the shared graphics g, and reports interpolated depths at pixel positions.
' TerrainGenData is the common first step: it reads Mapname.chart for the screen extent, the grid
' size and the point counts of each layout and contour file, then fills Depth from Mapname.grid.
' MapPlot_Click relies on those counts to read each Mapname_i.layout and Mapname_i.contour file.
' The three AnyDepth variants rerun TerrainGenData on every call before blending the four
' surrounding Depth nodes. File number 1 serves the chart file and number 2 every other file, so
' each is closed before it is reused.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub MapPlot_Click(sender As Object, e As EventArgs) Handles Plot.Click
        ' Mapname must be set before TerrainGenData runs, since every file name it and the code
        ' below open is built from it.
        FileName = Fname.Text
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = Image.FromFile(FileName)
        ' The old image is disposed only after the new one is assigned, so the picture box never
        ' shows a disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Mapname = Map.Text
        Call TerrainGenData()

        ' An empty answer asks whether to quit; answering No continues without clearing, and any
        ' value other than 1 also leaves the chart image in place.
        str = InputBox("是否消去海圖", "是：1 否：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = MsgBoxResult.Yes Then
                Exit Sub
            End If
        Else
            If Val(str) = 1 Then
                g.Clear(SystemColors.Control)
            End If
        End If

        ' Same prompt rules as above. With Nx=11 and crtx=800, the vertical lines fall every 80
        ' pixels from 0 to 800, and horizontal lines are spaced the same way over crty.
        str = InputBox("要不要繪網格線", "要：1 不要：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = MsgBoxResult.Yes Then
                Exit Sub
            End If
        Else
            If Val(str) = 1 Then
                pen.Color = Color.LightGray
                pen.Width = 1
                For ix = 0 To Nx - 1
                    xi = (ix * crtx) / (Nx - 1)
                    g.DrawLine(pen, xi, 0, xi, crty)
                Next ix
                For iy As Integer = 0 To (Ny - 1)
                    yi = (iy * crty) / (Ny - 1)
                    g.DrawLine(pen, 0, yi, crtx, yi)
                Next iy

                ' Column numbers go along the top edge and row numbers just right of x=crtx; both
                ' are 1-based, so label ix sits on line ix-1.
                myfont = New Font("Century", 6, FontStyle.Italic)
                For ix = 1 To Nx
                    xi = ((ix - 1) * crtx) / (Nx - 1)
                    brush.Color = Color.Gray
                    g.DrawString(ix, myfont, brush, xi, 0)
                Next ix
                For iy As Integer = 1 To Ny
                    yi = ((iy - 1) * crty) / (Ny - 1)
                    brush.Color = Color.Gray
                    g.DrawString(iy, myfont, brush, crtx, yi)
                Next iy
                ' Leaves the 10-point font in myfont for later drawing.
                myfont = New Font("Century", 10, FontStyle.Italic)
            End If
        End If

        ' Each layout file holds layout_dki(i) lines of x,y pixel coordinates; consecutive points
        ' are joined, so n points give n-1 segments and a single point draws nothing.
        If layoutline <> 0 Then
            pen.Width = 3
            pen.Color = Color.Gray
            For i = 1 To layoutline
                str = i
                fname6 = Mapname & "_" & str & ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_layout(i, dki) = CInt(substr(0))
                    y_layout(i, dki) = CInt(substr(1))
                Next dki
                FileClose(2)
                For dki = 2 To layout_dki(i)
                    ix1 = x_layout(i, dki - 1)
                    iy1 = y_layout(i, dki - 1)
                    ix2 = x_layout(i, dki)
                    iy2 = y_layout(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next i
        End If

        If contourline <> 0 Then
            pen.Width = 1
            ' dot set here is the marker size AnyDepth later uses.
            dot = 2
            pen.Color = Color.LightGreen
            myfont = New Font("Century", 8, FontStyle.Italic)
            For i = 1 To contourline
                str = i
                fname8 = Mapname & "_" & str & ".contour"
                FileOpen(2, fname8, OpenMode.Input)
                For dki = 1 To contour_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_contour(i, dki) = CInt(substr(0))
                    y_contour(i, dki) = CInt(substr(1))
                    ' The third field is the depth, kept as read text in z_contour and D.
                    z_contour(i, dki) = substr(2)

                    D = substr(2)
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)

                    ' The contour number is printed at its second point and its depth at the
                    ' tenth, so a contour with fewer than ten points gets no depth label.
                    If dki = 2 Then
                        str = i
                        brush.Color = Color.LightGray
                        g.DrawString(str, myfont, brush, xc, yc)
                    End If

                    If dki = 10 Then
                        brush.Color = Color.LightBlue
                        g.DrawString(D, myfont, brush, xc, yc)
                    End If

                Next dki
                FileClose(2)
                For dki = 2 To contour_dki(i)
                    ix1 = x_contour(i, dki - 1)
                    iy1 = y_contour(i, dki - 1)
                    ix2 = x_contour(i, dki)
                    iy2 = y_contour(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next dki
            Next i
        End If
        tb_command1.Text = "地形繪製"
    End Sub

    Private Sub Any_Click(sender As Object, e As EventArgs) Handles Any.Click
        ' Sets procedure to 15 and reloads the chart and grid data; nothing in this handler reads
        ' procedure or picks a point.
        procedure = 15
        Any.Enabled = True
        Call TerrainGenData()
        tb_command1.Text = "任意水深"
    End Sub

    ''' <summary>
    ''' Computes the depth at pixel (xc, yc) by bilinear blending of Depth nodes and shows it only
    ''' in the text boxes, drawing nothing.
    ''' </summary>
    Private Sub AnyDepth_2(xc As Integer, yc As Integer)
        Call TerrainGenData()
        ' 1-based cell of the pixel. For xc >= 0, xr_a stays in 0..dxGrid-1, so tx is in [0,1).
        ' Example: dxGrid=75, xc=160 gives i=3, xr_a=10, tx≈0.13. r1 runs along x on row j, r2
        ' along x on row j+1, and ty blends the two.
        i = xc \ dxGrid + 1
        j = yc \ dyGrid + 1
        xr_a = xc - (i - 1) * dxGrid
        yr_a = yc - (j - 1) * dyGrid
        tx = xr_a / dxGrid
        ty = yr_a / dyGrid

        If xr_a >= 0 Then
            r1 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        ' When xr_a is negative, r1 instead blends column i across rows j-1 and j.
        If xr_a < 0 Then
            r1 = Depth(i, j - 1) + tx * (Depth(i, j) - Depth(i, j - 1))
        End If

        If yr_a >= 0 Then
            r2 = Depth(i, j + 1) + tx * (Depth(i + 1, j + 1) - Depth(i, j + 1))
        End If

        If yr_a < 0 Then
            r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        ' Finishes the blend; for example, node depths 10 and 12 on row j, 14 and 16 on row j+1,
        ' tx=0.5 and ty=0.25 give r1=11, r2=15 and 12, formatted with up to two decimals.
        depth_xy = Format(r1 + ty * (r2 - r1), "##0.##")

        tb_x.Text = Format(xc, "###0")
        tb_y.Text = Format(yc, "###0")
        tb_z.Text = Format(depth_xy, "##0.##")
    End Sub

    ''' <summary>
    ''' Same interpolation as AnyDepth_2, plus a 3-pixel red dot whose bounding box starts at (xc,
    ''' yc), drawn over the current picture; dot stays 3 for later calls.
    ''' </summary>
    Private Sub AnyDepth_1(xc As Integer, yc As Integer)
        Call TerrainGenData()
        i = xc \ dxGrid + 1
        j = yc \ dyGrid + 1
        xr_a = xc - (i - 1) * dxGrid
        yr_a = yc - (j - 1) * dyGrid
        tx = xr_a / dxGrid
        ty = yr_a / dyGrid

        If xr_a >= 0 Then
            r1 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        If xr_a < 0 Then
            r1 = Depth(i, j - 1) + tx * (Depth(i, j) - Depth(i, j - 1))
        End If

        If yr_a >= 0 Then
            r2 = Depth(i, j + 1) + tx * (Depth(i + 1, j + 1) - Depth(i, j + 1))
        End If

        If yr_a < 0 Then
            r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        depth_xy = Format(r1 + ty * (r2 - r1), "##0.##")

        brush.Color = Color.Red
        myfont = New Font("Century", 10, FontStyle.Italic)
        dot = 3
        g.FillEllipse(brush, xc, yc, dot, dot)
        myfont = New Font("Century", 10, FontStyle.Italic)
        tb_x.Text = Format(xc, "###0")
        tb_y.Text = Format(yc, "###0")
        tb_z.Text = Format(depth_xy, "##0.##")
    End Sub

    ''' <summary>
    ''' Redraws from scratch: clears g to the picture box's back colour and calls ContourLayoutPlot
    ''' before marking the point, so earlier marks from this routine are wiped.
    ''' </summary>
    Private Sub AnyDepth(xc As Integer, yc As Integer)
        Call TerrainGenData()
        g.Clear(Me.PictureBox1.BackColor)
        Call ContourLayoutPlot()

        ' x1 and y1 hold the position scaled by Xscale and Yscale; the interpolation below still
        ' works in pixels.
        x1 = xc * Xscale
        y1 = yc * Yscale
        i = xc \ dxGrid + 1
        j = yc \ dyGrid + 1

        xr_a = xc - (i - 1) * dxGrid
        yr_a = yc - (j - 1) * dyGrid
        tx = xr_a / dxGrid
        ty = yr_a / dyGrid

        If xr_a >= 0 Then
            r1 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        If xr_a < 0 Then
            r1 = Depth(i, j - 1) + tx * (Depth(i, j) - Depth(i, j - 1))
        End If

        If yr_a >= 0 Then
            r2 = Depth(i, j + 1) + tx * (Depth(i + 1, j + 1) - Depth(i, j + 1))
        End If

        If yr_a < 0 Then
            r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        End If

        depth_xy = Format(r1 + ty * (r2 - r1), "##0.##")

        brush.Color = Color.Red
        myfont = New Font("Century", 10, FontStyle.Italic)
        g.DrawString(depth_xy, myfont, brush, xc, yc)
        ' The dot takes whatever size dot last received, 2 after MapPlot_Click's contour pass or 3
        ' after AnyDepth_1; the brush is left blue afterwards.
        g.FillEllipse(brush, xc, yc, dot, dot)
        myfont = New Font("Century", 10, FontStyle.Italic)
        brush.Color = Color.Blue
        tb_x.Text = Format(xc, "###0")
        tb_y.Text = Format(yc, "###0")
        tb_z.Text = Format(depth_xy, "##0.##")
    End Sub

    Private Sub TerrainGenData()
        ' Open configure data
        fname1 = Mapname & ".chart"
        ' Reads lines in a fixed order, using only the first comma field of each: x_length,
        ' y_length, crtx, crty, NyGrid, depStart, then three blocks for layouts, quay depths and
        ' contours, each a count line followed by that many point-count lines; a count of 0 makes
        ' its block just the count line.
        FileOpen(1, fname1, OpenMode.Input)
        str = LineInput(1)
        substr = Split(str, ",")
        x_length = Val(substr(0))          ' length of x-scale (公尺)
        str = LineInput(1)
        substr = Split(str, ",")
        y_length = Val(substr(0))          ' length of y-scale (公尺)
        str = LineInput(1)
        substr = Split(str, ",")
        crtx = Val(substr(0))          '  x-Scale (CRT)
        str = LineInput(1)
        substr = Split(str, ",")
        crty = Val(substr(0))          '  y-Scale (CRT)
        str = LineInput(1)
        substr = Split(str, ",")
        NyGrid = Val(substr(0))          '  total number of y-grid nodes
        str = LineInput(1)
        substr = Split(str, ",")
        depStart = Val(substr(0))
        str = LineInput(1)
        substr = Split(str, ",")
        layoutline = Val(substr(0))          ' layout

        If layoutline <> 0 Then
            For i = 1 To layoutline
                str = LineInput(1)
                substr = Split(str, ",")
                layout_dki(i) = Val(substr(0))
            Next i
        End If

        str = LineInput(1)
        substr = Split(str, ",")
        quaydepthline = Val(substr(0))  ' quaydepth

        If quaydepthline <> 0 Then
            For i = 1 To quaydepthline
                str = LineInput(1)
                substr = Split(str, ",")
                quaydepth_dki(i) = Val(substr(0))
            Next i
        End If

        str = LineInput(1)
        substr = Split(str, ",")
        contourline = Val(substr(0))  ' contour
        If contourline <> 0 Then
            For i = 1 To contourline
                str = LineInput(1)
                substr = Split(str, ",")
                contour_dki(i) = Val(substr(0))
            Next i
        End If

        FileClose(1)

        ' Rows divide crty evenly; the column spacing first follows the real x/y length ratio,
        ' then is stretched so NxGrid-1 whole cells span crtx. Example: crty=600, NyGrid=9, equal
        ' lengths and crtx=800 give dyGrid=75, NxGrid=800\75+1=11 and dxGrid=80. NyGrid must be at
        ' least 2.
        dyGrid = crty / (NyGrid - 1)
        dxGrid = dyGrid * (x_length / y_length)
        NxGrid = crtx \ dxGrid + 1
        dxGrid = crtx / (NxGrid - 1)

        ' Only 1-based entries up to NxGrid, NyGrid are filled; the extra row and column let a
        ' point on the far edge find a neighbour, which weighs nothing there.
        ReDim Depth(NxGrid + 1, NyGrid + 1)

        fname2 = Mapname & ".grid"
        FileOpen(2, fname2, OpenMode.Input)
        ' The grid file must hold NxGrid*NyGrid lines ordered by column then row, depth in the
        ' third field, so line k counted from 0 is node ix=k\NyGrid+1, jy=k Mod NyGrid+1.
        For ix = 1 To NxGrid
            For jy As Integer = 1 To NyGrid
                str = LineInput(2)
                substr = Split(str, ",")
                Depth(ix, jy) = Val(substr(2))   '  z(m)
            Next jy
        Next ix
        FileClose(2)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closes the form.
        Me.Close()
    End Sub

End Class
