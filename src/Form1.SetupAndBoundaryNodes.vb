' Sets up the node-generation form and builds the boundary nodes of a surface (1) or sea bed (2)
' mesh. Eenter_Click loads the map image, sizes the shared arrays and derives scale and grid
' spacing. Bt_SurfaceOrBed_Click then picks the plane and sets dx, both of which
' BoundaryNode_Click relies on. BoundaryNode_Click numbers the outer nodes as one closed loop:
' down the x = 0 edge from y = crty to 0, along y = 0 to the coastline, through the coastline
' points, then back along y = crty. Island boundaries continue the numbering, and every node set
' is written to comma-separated text files.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Drawing goes through this one Graphics object, so dots and labels are not kept by the
        ' PictureBox and disappear whenever it repaints.
        g = PictureBox1.CreateGraphics()
        tb_command.Text = "節點生成"
    End Sub

    Private Sub Eenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eenter.Click
        Dim imageFile As String = Fname.Text
        ' The old image is disposed only after the new one is assigned, so the control never shows
        ' a disposed image and the lock Image.FromFile held on the previous file is released.
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = Image.FromFile(imageFile)
        If oldImage IsNot Nothing Then oldImage.Dispose()

        Mapname = Map.Text
        Dirname = Folder.Text

        ' Integer.Parse throws on blank or non-numeric text, which leaves the new image loaded but
        ' the arrays and counters unchanged.
        maxlayoutline = Integer.Parse(tb_maxlayoutline.Text)
        Maxnode = Integer.Parse(tb_MaxNode.Text)
        Maxbound = Integer.Parse(tb_Maxbound.Text)
        Maxcounterline = Integer.Parse(tb_maxCounterline.Text)
        MaxPointN = Integer.Parse(tb_MaxPointN.Text)
        MaxcounterN = Integer.Parse(tb_MaxcounterN.Text)

        totalN = Integer.Parse(tb_totalN.Text)
        cutoff = Double.Parse(tb_cutoff.Text)

        ' ReDim without Preserve discards earlier contents and zero-fills, and bounds run from 0
        ' to the maximum, so indices 1 to Max are usable, as the 1-based loops below expect.
        ReDim x_innNode(Maxnode)
        ReDim y_innNode(Maxnode)
        ReDim z_innNode(Maxnode)
        ReDim innerNodeNo(Maxnode)
        ReDim x_point(MaxPointN)
        ReDim y_point(MaxPointN)
        ReDim z_point(MaxPointN)
        ReDim pointNo(MaxPointN)
        ReDim outerbound(Maxbound)
        ReDim innerboundNo(maxlayoutline, MaxcounterN)
        ReDim innerboundN(maxlayoutline)
        ReDim outerboundNo(Maxbound)

        ReDim layout_dki(maxlayoutline)
        ReDim contour_dki(MaxcounterN)
        ReDim quaydepth_dki(maxlayoutline)

        ReDim x_layout(maxlayoutline, Maxbound)
        ReDim y_layout(maxlayoutline, Maxbound)
        ReDim z_layout(maxlayoutline, Maxbound)

        ReDim x_contour(Maxcounterline, MaxcounterN)
        ReDim y_contour(Maxcounterline, MaxcounterN)
        ReDim z_contour(Maxcounterline, MaxcounterN)

        ReDim x_innBound(maxlayoutline, Maxbound)
        ReDim y_innBound(maxlayoutline, Maxbound)
        ReDim z_innBound(maxlayoutline, Maxbound)

        ReDim x_outBound(Maxbound)
        ReDim y_outBound(Maxbound)
        ReDim z_outBound(Maxbound)

        ReDim x_quaydepth(maxlayoutline, Maxbound)
        ReDim y_quaydepth(maxlayoutline, Maxbound)
        ReDim z_quaydepth(maxlayoutline, Maxbound)

        ReDim x(totalN)
        ReDim y(totalN)
        ReDim z(totalN)

        ' Counters are reset so a new run numbers nodes from 1 again. xc is set to 0 rather than
        ' -1, so marker mode starts off.
        procedure = 0
        outerboundN = 0
        innerNodeN = 0
        pointN = 0
        NODE = 0
        NELM = 0

        xc = 0
        yc = 0

        TerrainGenData()
        ' Xscale and xkgein are reciprocals, mapping between the original lengths and the crtx by
        ' crty drawing. For example, crtx 600 over x_length 3000 gives 0.2 and 5.
        Xscale = crtx / x_length
        Yscale = crty / y_length
        xkgein = (x_length) / (crtx)
        ykgein = (y_length) / (crty)
        '----計算原空間座標與刪格化座標關係-------
        GridY.Text = NyGrid
        GridX.Text = NxGrid
        ' The grid has NyGrid points across crty, so there are NyGrid - 1 intervals. With crty 400
        ' and NyGrid 41, dyGrid is 10.
        dyGrid = crty / (NyGrid - 1)
        dxGrid = crtx / (NxGrid - 1)
        tb_layoutline.Text = layoutline
        ' The first layout line is the outer boundary, so nin counts only the inner (island)
        ' boundaries.
        nin = layoutline - 1
        tb_nin.Text = nin
        If quaydepthline > 1 Then
            innboundtotalN = 0
            For i = 2 To quaydepthline
                innboundtotalN += quaydepth_dki(i)
            Next
        End If
        tb_command1.Text = "基本資料確定"
    End Sub

    Private Sub Bt_SurfaceOrBed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_SurfaceOrBed.Click
        str = InputBox("平面為自由水面或海底面", "自由水面：1 ，海底面：2", "", -1, -1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        ' A blank answer kept by choosing No leaves SurfaceOrBed at 0, so neither the surface nor
        ' the bed branch runs here, and 1.內外邊界節點 and 4.節點存檔 write nothing.
        SurfaceOrBed = Val(str)
        ' dx is first chosen so the cell keeps the x_length to y_length proportion. The count is
        ' then rounded down by integer division, and dx is recomputed so that Nx - 1 steps span
        ' crtx exactly. For example, crty 400, Ny 41 and a ratio of 1.5 give dy 10 and dx 15. With
        ' crtx 610, Nx is 610 \ 15 + 1 = 41, and dx becomes 610 / 40 = 15.25.
        Ny = Integer.Parse(tb_Ny.Text)
        dy = crty / (Ny - 1)
        dx = dy * (x_length / y_length)
        Nx = crtx \ (dx) + 1
        dx = crtx / (Nx - 1)
        tb_Nx.Text = Nx
        If SurfaceOrBed = 1 Then
            tb_command1.Text = "選定自由水面"
        End If
        If SurfaceOrBed = 2 Then
            tb_command1.Text = "選定海底"
        End If
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' A right click arms marker mode (xc = -1). The next left click only draws a small blue
        ' dot at the pointer and clears the mode by overwriting xc. Later left clicks go to
        ' InnerPoint or AnyDepth, depending on procedure.
        If e.Button = Windows.Forms.MouseButtons.Right Then GoTo 333
        If xc = -1 Then
            xc = e.X
            yc = e.Y
            dot = 2
            brush.Color = Color.Blue
            g.FillEllipse(brush, xc, yc, dot, dot)
            Exit Sub
        End If


        If procedure = 5 Then
            dot = 5
            xc = e.X
            yc = e.Y
            InnerPoint(xc, yc)
        End If
        If procedure = 15 Then
            dot = 5
            xc = e.X
            yc = e.Y

            AnyDepth(xc, yc)
        End If
        Exit Sub
333:
        xc = -1
        Exit Sub

    End Sub

    Private Sub BoundaryNode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoundaryNode.Click
        Dim shift1_x As Double
        Dim shift2_x As Double

        ' Output files are named only for the water surface (1) or the sea bed (2).
        If SurfaceOrBed <> 1 And SurfaceOrBed <> 2 Then Exit Sub
        TerrainGenData()
        dot = 4
        pen.Color = Color.Black
        brush.Color = Color.Black
        myfont = New Font("Century", 6, FontStyle.Italic)
        ' The default answer is 0. Only an answer of exactly 1 turns node-number labels on.
        str = InputBox("是否顯示節點編號", "是：1 否：0", 0, -1, -1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        plotYN = Val(str)
        '---南端外邊界節點-------
        pseudoN1 = Ny
        ' Node 1 is the corner (0, crty) and node Ny is (0, 0). With crty 400 and Ny 41, y steps
        ' down by 10.
        For i = 1 To pseudoN1
            x(i) = 0
            y(i) = crty - (crty * (i - 1)) / (pseudoN1 - 1)
            If SurfaceOrBed = 1 Then
                z(i) = 0
            End If
            If SurfaceOrBed = 2 Then
                z(i) = depStart
            End If
            ppx = (x(i))
            ppy = (y(i))
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                g.DrawString(i, myfont, brush, ppx, ppy)
            End If
            outerboundNo(i) = i
        Next i
        '-----西端外邊界節點-----------------
        harborN3 = quaydepth_dki(1)
        fname8 = Mapname + "_1.quaydepth"
        ' Each line is read as "x,y,z". z is read only for the sea bed, so surface files may omit
        ' it. The Finally block closes channel 2 even when a short file or a short line throws, so
        ' the channel can be reopened on the next click.
        FileOpen(2, fname8, OpenMode.Input)
        Try
            For dki = 1 To harborN3
                str = LineInput(2)
                substr = Split(str, ",")
                x_quaydepth(1, dki) = Val(substr(0))
                y_quaydepth(1, dki) = Val(substr(1))
                If SurfaceOrBed = 1 Then
                    z_quaydepth(1, dki) = 0
                End If
                If SurfaceOrBed = 2 Then
                    z_quaydepth(1, dki) = Val(substr(2))
                End If
                ' The coastline's first point is snapped onto y = 0 and its last onto y = crty, so
                ' it joins the bottom and top runs of the outer loop.
                If dki = 1 Then
                    y_quaydepth(1, 1) = 0
                End If
                If dki = harborN3 Then
                    y_quaydepth(1, harborN3) = crty
                End If
            Next
        Finally
            FileClose(2)
        End Try
        '-------------
        shift1_x = x_quaydepth(1, 1)
        brush.Color = Color.Blue
        ' pseudoN2 counts the dx steps between x = 0 and the first coastline point, minus one.
        pseudoN2 = (shift1_x / dx) - 1

        tmp = pseudoN1 + pseudoN2
        For ii = 1 To pseudoN2
            x(ii + pseudoN1) = dx * ii 'dx = InputBox後定義的步階
            y(ii + pseudoN1) = 0
            If SurfaceOrBed = 1 Then
                z(ii + pseudoN1) = 0
            End If
            If SurfaceOrBed = 2 Then
                xc = (x(ii + pseudoN1))
                yc = 0
                ' For the sea bed, each node's depth is taken from depth_xy after AnyDepth_1, or
                ' AnyDepth_2 for the last node.
                If ii <> pseudoN2 Then AnyDepth_1(xc, yc)
                If ii = pseudoN2 Then AnyDepth_2(xc, yc)
                z(ii + pseudoN1) = depth_xy
            End If
            If ii = pseudoN2 Then
                ' The last bottom node is moved to the midpoint between its predecessor and the
                ' coastline start, and for the bed its depth is averaged the same way, overwriting
                ' the sampled depth. With dx 20 and a coastline starting at x 120, the nodes sit
                ' at 20, 40, 60, 80 and (80 + 120) / 2 = 100. When pseudoN2 is 1, the predecessor
                ' is the corner node at (0, 0).
                x(tmp) = (x(tmp - 1) + x_quaydepth(1, 1)) / 2.0#
                If SurfaceOrBed = 1 Then
                    z(tmp) = 0
                End If
                If SurfaceOrBed = 2 Then
                    z(tmp) = (z(tmp - 1) + z_quaydepth(1, 1)) / 2.0#
                End If
            End If
            ppx = (x(ii + pseudoN1))
            ppy = (y(ii + pseudoN1))
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                ' Labels on this edge are drawn at y = 10 rather than at the node's y of 0.
                g.DrawString(CStr(ii + pseudoN1), myfont, brush, ppx, 10)
            End If
            outerboundNo(ii + pseudoN1) = ii + pseudoN1
        Next ii
        '-----cutoff, or coastline節點
        brush.Color = Color.Black
        tmp = pseudoN1 + pseudoN2
        For dki = 1 To harborN3
            ' Coastline nodes keep the file's order, so the loop runs from y = 0 to y = crty here.
            x(dki + tmp) = x_quaydepth(1, dki)
            y(dki + tmp) = y_quaydepth(1, dki)
            If SurfaceOrBed = 1 Then
                z(dki + tmp) = 0
            End If
            If SurfaceOrBed = 2 Then
                z(dki + tmp) = z_quaydepth(1, dki)
            End If
            ppx = (x(dki + tmp))
            ppy = (y(dki + tmp))
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                g.DrawString(CStr(dki + tmp), myfont, brush, ppx, ppy)
            End If
            outerboundNo(dki + tmp) = dki + tmp
        Next dki
        '----東端外邊界節點-----
        brush.Color = Color.Blue
        shift2_x = x_quaydepth(1, harborN3)
        tmp = pseudoN1 + pseudoN2 + harborN3
        ' The top run mirrors the bottom one, measured from x = 0 up to the coastline's last
        ' point.
        pseudoN4 = (shift2_x / dx) - 1
        For ii = pseudoN4 To 1 Step -1
            ' The loop runs from pseudoN4 down to 1 so that x(tmp + 2) is already set when ii = 1
            ' takes its midpoint. Node tmp + 1 ends up nearest the quay, and numbers rise as x
            ' falls back toward dx. When pseudoN4 is 1, the neighbour is the corner node 1.
            x(ii + tmp) = dx * (pseudoN4 - ii + 1) 'dx = InputBox後定義的步階
            y(ii + tmp) = crty
            If SurfaceOrBed = 1 Then
                z(ii + tmp) = 0
            End If
            If SurfaceOrBed = 2 Then
                xc = (x(ii + tmp))
                yc = (y(ii + tmp))
                If ii <> 1 Then AnyDepth_1(xc, yc)
                If ii = 1 Then AnyDepth_2(xc, yc)
                z(ii + tmp) = depth_xy
            End If
            If ii = 1 Then
                x(tmp + 1) = (If(pseudoN4 = 1, x(1), x(tmp + 2)) + x(tmp)) / 2
                If SurfaceOrBed = 1 Then
                    z(tmp + 1) = 0
                End If
                If SurfaceOrBed = 2 Then
                    z(tmp + 1) = (If(pseudoN4 = 1, z(1), z(tmp + 2)) + z(tmp)) / 2
                End If
            End If
            ppx = (x(ii + tmp))
            ppy = (y(ii + tmp))
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                g.DrawString(CStr(ii + tmp), myfont, brush, ppx, ppy)
            End If
            outerboundNo(ii + tmp) = ii + tmp
        Next ii
        ' outerboundN is the length of the closed loop, and every array entry 1 to outerboundN has
        ' been filled by one of the four runs.
        outerboundN = pseudoN1 + pseudoN2 + harborN3 + pseudoN4
        For i = 1 To outerboundN
            x_outBound(i) = x(i)
            y_outBound(i) = y(i)
            z_outBound(i) = z(i)
        Next i
        If SurfaceOrBed = 1 Then fname2 = Mapname & ".outerBound_surface"
        If SurfaceOrBed = 2 Then fname2 = Mapname & ".outerBound_bed"

        FileOpen(2, fname2, OpenMode.Output)
        For i = 1 To outerboundN
            ppx = x_outBound(i)
            ppy = y_outBound(i)
            ppz = z_outBound(i)
            ' Each line is "x,y,z,node".
            PrintLine(2, CStr(ppx) & "," & CStr(ppy) & "," & CStr(ppz) & "," & CStr(i))
        Next i
        FileClose(2)

        If SurfaceOrBed = 1 Then fname2 = Mapname & ".outerBound_No_surface"
        If SurfaceOrBed = 2 Then fname2 = Mapname & ".outerBound_No_bed"
        FileOpen(2, fname2, OpenMode.Output)
        For i = 1 To outerboundN
            ' outerboundNo(i) always equals i here, so each line repeats the node number.
            PrintLine(2, CStr(outerboundNo(i)) & "," & CStr(i))
        Next i
        FileClose(2)
        brush.Color = Color.Black
        '------內邊界節點產生-------------------------
        '-----內邊界節點與點段資料-----
        If nin = 0 Then innboundtotalN = 0 : innerboundtotalN = 0
        If nin > 0 Then '有數内邊界
            tmp = 0
            For i = 1 To nin
                ii = i + 1
                str = CStr(ii)
                ' Island i is read from quaydepth file i + 1, because file 1 holds the outer
                ' coastline.
                fname8 = Mapname & "_" & str & ".quaydepth"
                FileOpen(2, fname8, OpenMode.Input)
                Try
                    For dki = 1 To quaydepth_dki(i + 1)
                        ' j numbers nodes consecutively across all islands. For example, with
                        ' outerboundN 120 and island sizes 10 and 8, island 1 gets nodes 121 to
                        ' 130 and island 2 gets 131 to 138.
                        j = tmp + dki
                        str = LineInput(2)
                        substr = Split(str, ",")
                        x(outerboundN + j) = Val(substr(0))
                        y(outerboundN + j) = Val(substr(1))
                        If SurfaceOrBed = 1 Then
                            z(outerboundN + j) = 0
                        End If
                        If SurfaceOrBed = 2 Then
                            z(outerboundN + j) = Val(substr(2))
                        End If
                        x_innBound(i, dki) = Val(substr(0))
                        y_innBound(i, dki) = Val(substr(1))
                        If SurfaceOrBed = 1 Then
                            z_innBound(i, dki) = 0
                        End If
                        If SurfaceOrBed = 2 Then
                            z_innBound(i, dki) = Val(substr(2))
                        End If
                        ppx = x(outerboundN + j)
                        ppy = y(outerboundN + j)
                        g.FillEllipse(brush, ppx, ppy, dot, dot)
                        If plotYN = 1 Then
                            g.DrawString(CStr(outerboundN + j), myfont, brush, ppx, ppy)
                        End If
                        ' innerboundNo links each island point to its global node number, and this
                        ' table is written to the _No files below.
                        innerboundNo(i, dki) = outerboundN + j
                    Next dki
                    tmp += quaydepth_dki(i + 1)
                Finally
                    FileClose(2)
                End Try
            Next i
            ' After the loop, j equals the sum of all island sizes, 18 in the example above.
            innerboundtotalN = j
        End If
        If nin <> 0 Then
            For i = 1 To nin
                str = CStr(i)
                If SurfaceOrBed = 1 Then
                    fname2 = Mapname & "_" & str & ".innerBound_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname2 = Mapname & "_" & str & ".innerBound_bed"
                End If
                '--------------------------
                FileOpen(2, fname2, OpenMode.Output)
                ' Each island file starts with its point count, followed by one
                ' "x,y,z,island,point" line per point.
                PrintLine(2, CStr(quaydepth_dki(i + 1)) & ",innerboundN(" & i & ")")
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki)
                    ppy = y_innBound(i, dki)
                    ppz = z_innBound(i, dki)
                    PrintLine(2, CStr(ppx) & "," & CStr(ppy) & "," & CStr(ppz) & "," & CStr(i) & "," & CStr(dki))
                Next dki
                FileClose(2)
                If SurfaceOrBed = 1 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_surface"
                End If
                If SurfaceOrBed = 2 Then
                    fname3 = Mapname & "_" & str & ".innerBound_No_bed"
                End If
                ' The node table uses channel 3, so channel 2 is already closed before it opens.
                FileOpen(3, fname3, OpenMode.Output)
                For dki = 1 To quaydepth_dki(i + 1)
                    PrintLine(3, CStr(innerboundNo(i, dki)) & "," & CStr(i) & "," & CStr(dki))
                Next dki
                FileClose(3)
            Next i
        End If
        ' boundtotalN counts every boundary node, outer and inner, 138 in the example, so the next
        ' node number to be assigned is boundtotalN + 1.
        boundtotalN = outerboundN + innerboundtotalN
        tb_outboundN.Text = outerboundN
        tb_innboundtotalN.Text = innerboundtotalN
        tb_command1.Text = "完成外內邊界節點"
    End Sub

End Class
