' Builds the interior nodes of a mesh and the extra reinforcement points added to it, drawing each
' one on the form's graphics as it goes. Innnode_Click reads the outline polylines from the map's
' .quaydepth files. It then walks the interior grid points and keeps those inside outline 1,
' outside the inner layout lines, away from every outline point and not above zero depth, storing
' them in x_innNode, y_innNode and z_innNode. Innpoint_Click redraws those nodes and either resets
' the reinforcement point count or reloads saved points and their numbers. InnerPoint appends one
' clicked point after the boundary and inner nodes and redraws the whole set.
Imports System.Math
Imports System.Drawing.Drawing2D
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Innnode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Innnode.Click
        procedure = 4    '計算內網格後的節點
        innerNodeN = 0
        ' innerNodeNo is sized for every grid point, Nx*Ny, which bounds the interior count
        ' because only points with ii from 2 to Nx-1 and jj from 2 to Ny-1 can be kept.
        ReDim innerNodeNo(Nx * Ny)
        tb_command.Text = "內部網格節點"
        Call TerrainGenData()

        '載入拉線輸入之節點資料
        fname8 = Mapname & "_1.quaydepth"   'filename直接給變數(先前的須變數字)
        ' Outline 1 is read on its own because its end points are pinned: the first point's y is
        ' forced to 0 and the last to crty, so it runs from y = 0 to y = crty. Each line holds x,y
        ' and, in the bed case (SurfaceOrBed = 2), a depth; the surface case sets z to 0.
        FileOpen(2, fname8, OpenMode.Input)
        Try
            For dki = 1 To quaydepth_dki(1)
                str = LineInput(2)              '循序輸入寫入str
                substr = Split(str, ",")
                x_quaydepth(1, dki) = Val(substr(0))
                y_quaydepth(1, dki) = Val(substr(1))
                If SurfaceOrBed = 1 Then
                    z_quaydepth(1, dki) = 0
                End If
                If SurfaceOrBed = 2 Then
                    z_quaydepth(1, dki) = Val(substr(2))
                End If
                If dki = 1 Then
                    y_quaydepth(1, 1) = 0
                End If
                If dki = quaydepth_dki(1) Then
                    y_quaydepth(1, quaydepth_dki(1)) = crty
                End If
            Next dki
        Finally
            FileClose(2)
        End Try
        ' Outlines 2 to quaydepthline are read the same way but keep their file y values; the file
        ' name is built from i, so i = 3 opens Mapname_3.quaydepth.
        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                str = i
                fname8 = Mapname & "_" & str & ".quaydepth"   'filename直接給變數(先前的須變數字)
                FileOpen(2, fname8, OpenMode.Input)
                Try
                    For dki = 1 To quaydepth_dki(i)
                        str = LineInput(2)              '循序輸入寫入str
                        substr = Split(str, ",")
                        x_quaydepth(i, dki) = Val(substr(0))
                        y_quaydepth(i, dki) = Val(substr(1))
                        If SurfaceOrBed = 1 Then
                            z_quaydepth(i, dki) = 0
                        End If
                        If SurfaceOrBed = 2 Then
                            z_quaydepth(i, dki) = Val(substr(2))
                        End If
                    Next dki
                Finally
                    FileClose(2)
                End Try
            Next i
        End If

        ' This is the cell diagonal; with dx = dy = 10 it is about 14.14, and the proximity check
        ' below rejects nodes closer than this times cutoff to any outline point.
        indexXY = Sqrt(dx * dx + dy * dy)

        str = InputBox("是否顯示節點編號", "是：1 否：0", 0)
        ' An empty answer asks whether to quit; choosing No carries on with Val("") = 0, so node
        ' numbers are hidden.
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        plotYN = Val(str)
        If plotYN = 1 Then
            dot = 2
        End If
        If plotYN = 0 Then
            dot = 5
        End If

        jnode = 0
        ' The outer grid columns and rows are skipped; for ii = 2, jj = 2 the node sits at x = dx,
        ' y = crty - dy, and y falls by dy for each later jj.
        For ii = 2 To Nx - 1
            ppx = dx * (ii - 1)
            xc = ppx
            For jj = 2 To Ny - 1
                jjj = Ny - jj
                ppy = crty - dy * (jj - 1)
                yc = ppy

                If SurfaceOrBed = 1 Then
                    ppz = 0
                End If
                If SurfaceOrBed = 2 Then
                    Call AnyDepth_2(xc, yc)
                    ppz = depth_xy
                End If

                ' Even-odd crossing test against outline 1: each edge between consecutive points
                ' whose y range holds ppy (half-open, so a shared vertex counts once) gives the x
                ' where it meets the horizontal through the node, counted when that x lies to the
                ' right. No edge joins the last point back to the first.
                tmp = 1
                Counter = 0
                kk = 1
                For k = 1 To quaydepth_dki(kk) - 1
                    xtmp1 = x_quaydepth(kk, k)
                    ytmp1 = y_quaydepth(kk, k)
                    xtmp2 = x_quaydepth(kk, k + 1)
                    ytmp2 = y_quaydepth(kk, k + 1)
                    If (ppy >= ytmp1 And ppy < ytmp2) Or (ppy < ytmp1 And ppy >= ytmp2) Then
                        ratio = (xtmp2 - xtmp1) / (ytmp2 - ytmp1)
                        x_ref = xtmp1 + ratio * (ppy - ytmp1)
                        If ppx < x_ref Then
                            Counter += 1
                        End If
                    End If
                Next k
                ' An even Counter means outside: Counter = 1 gives (2 Mod 2) = 0 and tmp stays 1,
                ' while Counter = 2 gives 1 and tmp becomes 0.
                If (Counter + 1) Mod 2 = 1 Then
                    tmp = 0
                End If

                '和Layout Region line判斷 若輸入Em中的X、Y值，要再加寬一個Cell，才可判斷到
                ' tmp1 counts the inner layout lines around the node: one whose edges all miss
                ' the test holds it, and an edge that fires clears that line.
                tmp1 = layoutline - 1
                If layoutline > 1 Then
                    For kk = 2 To layoutline
                        For k = 1 To layout_dki(kk) - 1
                            xtmp1 = x_layout(kk, k)
                            ytmp1 = y_layout(kk, k)
                            xtmp2 = x_layout(kk, k + 1)
                            ytmp2 = y_layout(kk, k + 1)
                            ' The sign test is a cross product of the vectors from the node to the
                            ' edge's two ends: it fires when (x1-ppx)(y2-ppy) - (x2-ppx)(y1-ppy)
                            ' is zero or positive.
                            If (ytmp1 - ppy) * (xtmp2 - ppx) <= (xtmp1 - ppx) * (ytmp2 - ppy) Then
                                tmp1 -= 1
                                ' Leaves only the k loop, so the next inner line is tested.
                                Exit For
                            End If
                        Next k
                    Next kk
                End If  '判斷for kk = 2 To layoutline
                '和quaydepth的dy間隔等於Grid間隔時，寫out後再InputEm前
                check = 1
                ' check stays 1 only if every point of every outline is at least indexXY*cutoff
                ' from the node; the first closer point ends both loops through the label.
                For kk = 1 To quaydepthline
                    For k = 1 To quaydepth_dki(kk)
                        xtmp = x_quaydepth(kk, k)
                        ytmp = y_quaydepth(kk, k)
                        tmp2 = Sqrt((xtmp - ppx) * (xtmp - ppx) + (ytmp - ppy) * (ytmp - ppy))
                        If tmp2 < indexXY * cutoff Then
                            check = 0
                            GoTo Next_kk
                        End If
                    Next k
                Next kk
Next_kk:

                ' A node is kept only at zero or negative depth, clear of every outline point,
                ' inside outline 1, and inside no inner layout line (tmp1 = 0).
                If ppz <= 0 And check = 1 And tmp = 1 And tmp1 = 0 Then
                    ' dot is reset to 3 here, so the size picked from the prompt above is not used
                    ' for kept nodes.
                    jnode += 1
                    brush.Color = Color.Blue
                    myfont = New Font("Century", 6, FontStyle.Italic)
                    dot = 3
                    g.FillEllipse(brush, ppx, ppy, dot, dot)
                    If plotYN = 1 Then
                        g.DrawString(jnode, myfont, brush, ppx, ppy)
                    End If
                    '由xy座標的右上到左下順序
                    x_innNode(jnode) = ppx
                    y_innNode(jnode) = ppy
                    z_innNode(jnode) = ppz
                    ' Inner nodes are numbered after the boundtotalN boundary nodes, so the first
                    ' kept node gets boundtotalN + 1.
                    innerNodeNo(jnode) = jnode + boundtotalN

                End If
            Next jj
        Next ii
        ' innerNodeN is the count that Innpoint_Click and InnerPoint later loop over.
        innerNodeN = jnode
        tb_innerNodeN.Text = innerNodeN
        tb_command1.Text = "完成內部網格點"
    End Sub
    Private Sub Innpoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Innpoint.Click
        procedure = 5
        MsgBox("在內部加強節點，依序按滑鼠取得該點座標", MsgBoxStyle.ApplicationModal)
        ' An answer of 0 starts a new set of reinforcement points (pointN reset to 0); any other
        ' value reloads the saved set from the files chosen by SurfaceOrBed.
        str = InputBox("第1次鍵入加強節點？：", "是：0    不是：1", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        plusPoint = Val(str)

        str = InputBox("是否顯示節點編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then Exit Sub
        End If
        plotYN = Val(str)
        If plotYN = 1 Then
            dot = 2
        End If
        If plotYN = 0 Then
            dot = 3
        End If

        myfont = New Font("Century", 6, FontStyle.Italic)
        brush.Color = Color.Blue
        ' Redraws the inner nodes from Innnode_Click with the dot size chosen above.
        For i = 1 To innerNodeN
            ppx = x_innNode(i)
            ppy = y_innNode(i)
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                g.DrawString(i, myfont, brush, ppx, ppy)
            End If
        Next i
        If plusPoint = 0 Then
            pointN = 0
        End If
        If plusPoint <> 0 Then  '這段是在取消及選2輸入丟數時才會被執行
            If SurfaceOrBed = 1 Then
                fname2 = Mapname & ".innerPoint_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname2 = Mapname & ".innerPoint_bed"
            End If
            ' The first line holds the point count, then one x,y,z line follows per point; dot
            ' becomes 4 here and keeps that value after this method.
            FileOpen(2, fname2, OpenMode.Input)
            str = LineInput(2)              '循序輸入寫入str，但須有給值str

            substr = Split(str, ",")
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(2)              '循序輸入寫入str，但須有給值str
                substr = Split(str, ",")
                x_point(i) = Val(substr(0))
                y_point(i) = Val(substr(1))
                z_point(i) = Val(substr(2))

                brush.Color = Color.Red     '繪邊界節點imin
                dot = 4
                ppx = x_point(i)
                ppy = y_point(i)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                If plotYN = 1 Then
                    g.DrawString(i, myfont, brush, ppx, ppy)
                End If
            Next i
            FileClose(2)

            If SurfaceOrBed = 1 Then
                fname3 = Mapname & ".innerPoint_No_surface"
            End If
            If SurfaceOrBed = 2 Then
                fname3 = Mapname & ".innerPoint_No_bed"
            End If

            ' The number file repeats the count on its first line and pointN is taken from it;
            ' each following line gives the global node number stored in pointNo.
            FileOpen(3, fname3, OpenMode.Input)
            str = LineInput(3)              '循序輸入寫入str，但須有給值str
            substr = Split(str, ",")
            pointN = Val(substr(0))
            For i = 1 To pointN
                str = LineInput(3)              '循序輸入寫入str，但須有給值str
                substr = Split(str, ",")
                pointNo(i) = Val(substr(0))
            Next i
            FileClose(3)
        End If
        tb_point.Text = pointN
        tb_command1.Text = "完成加強點"
    End Sub
    Private Sub InnerPoint(ByVal xc As Integer, ByVal yc As Integer)
        tb_command1.Text = "內部加強節點"
        myfont = New Font("Century", 6, FontStyle.Italic)
        ' tmp is the number of nodes ahead of the reinforcement points, so point pointN becomes
        ' node tmp + pointN: with 40 outer boundary, 10 inner boundary and 100 inner nodes, the
        ' third click is node 153.
        tmp = outerboundN + innboundtotalN + innerNodeN
        '求深度
        pointN += 1
        If SurfaceOrBed = 1 Then
            depth_xy = 0
        End If
        If SurfaceOrBed = 2 Then
            ' In the bed case, depth_xy (stored with the point below) is read after AnyDepth_1;
            ' the surface case uses 0.
            Call AnyDepth_1(xc, yc)
        End If

        '重新組合之節點資料，依：outboundN, nin, innerNodeN, pointN.....順序排列
        brush.Color = Color.Blue         '繪邊界節點及與外邊界節點重複的內邊界
        For i = 1 To outerboundN
            ppx = x(i)
            ppy = y(i)
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            ' plotYN is set to 0 on each outer boundary node, so once any exists, no labels are
            ' drawn for the rest of this method.
            plotYN = 0
            If plotYN = 1 Then
                g.DrawString(i, myfont, brush, ppx, ppy)  '與cell之node重複，不顯示i
            End If
        Next i

        brush.Color = Color.Green         '繪邊界節點及與外邊界節點重複的內邊界
        If nin <> 0 Then
            For i = 1 To nin
                ' Inner boundary i takes its point count from outline i + 1.
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki)
                    ppy = y_innBound(i, dki)
                    g.FillEllipse(brush, ppx, ppy, dot, dot)
                    If plotYN = 1 Then
                        g.DrawString(i, myfont, brush, ppx, ppy)  '與cell之node重複，不顯示i
                    End If
                Next dki
            Next i
        End If

        ' The brush is still green here, so inner nodes share the inner boundary colour.
        For i = 1 To innerNodeN
            ppx = x_innNode(i)
            ppy = y_innNode(i)
            g.FillEllipse(brush, ppx, ppy, dot, dot)
            If plotYN = 1 Then
                g.DrawString(i, myfont, brush, ppx, ppy)  '與cell之node重複，不顯示i
            End If
        Next i

        myfont = New Font("Century", 6, FontStyle.Italic)
        brush.Color = Color.Red     '顏色red分 內部之加強點
        If pointN > 1 Then
            For i = 1 To pointN - 1
                ppx = x_point(i)
                ppy = y_point(i)
                g.FillEllipse(brush, ppx, ppy, dot, dot)
                plotYN = 0
                If plotYN = 1 Then
                    g.DrawString(tmp + i, myfont, brush, ppx, ppy)  '與cell之node重複，不顯示i
                End If
            Next i
        End If

        brush.Color = Color.Red
        ' The point goes into both the global x, y, z node arrays and the x_point list, and
        ' pointNo records its global number, the same array Innpoint_Click reloads from the number
        ' file.
        x(tmp + pointN) = xc
        y(tmp + pointN) = yc
        z(tmp + pointN) = depth_xy
        x_point(pointN) = xc
        y_point(pointN) = yc
        z_point(pointN) = depth_xy
        pointNo(pointN) = tmp + pointN
        ppx = xc
        ppy = yc
        g.FillEllipse(brush, ppx, ppy, dot, dot)
        If plotYN = 1 Then
            g.DrawString(innerNodeN + pointN, myfont, brush, ppx, ppy)  '與cell之node重複，不顯示i
        End If

        tb_x.Text = xc
        tb_y.Text = yc
        tb_z.Text = depth_xy
        tb_node.Text = tmp + pointN
        tb_point.Text = pointN

    End Sub
End Class
