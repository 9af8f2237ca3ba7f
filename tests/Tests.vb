' Runs NodeGen's jobs through the real Form1 under Mono and Xvfb, as a user clicks them, and
' prints "N passed, N failed" last. Each test works in a fresh copy of the sample data folder.
Module Tests
    ''' <summary>
    ''' Answers are queued by Click before each button press and taken by DialogTimer_Tick, one per
    ''' dialog, in the order the dialogs appear.
    ''' </summary>
    ReadOnly Answers As New Queue(Of String)
    ''' <summary>
    ''' Set by the tick when a dialog shows up with no answer left, to the dialog's caption and the
    ''' text of every control on it, so that Click can name it in its failure message; Click resets
    ''' it to Nothing each time.
    ''' </summary>
    Dim Unexpected As String
    ''' <summary>
    ''' A Windows Forms timer raises Tick only while a message loop runs, as in a modal dialog's own
    ''' loop or in DoEvents, so it fires while PerformClick is still blocked on a dialog.
    ''' </summary>
    WithEvents DialogTimer As New Timer With {.Interval = 50}

    ' Answers the open InputBox (fills its text box, then OK) or MsgBox (the button named).
    Sub DialogTimer_Tick(sender As Object, e As EventArgs) Handles DialogTimer.Tick
        ' The open forms are copied with ToArray because clicking a button closes its dialog and
        ' changes OpenForms during the loop; Form1 is passed over as the form under test.
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If TypeOf dialog Is NodeGen.Form1 Then Continue For
            Dim buttons = AllControls(dialog).OfType(Of Button)().ToList()
            ' With no queued answer, the dialog is recorded and its first button pressed, so the
            ' modal loop ends and Click fails on its check instead of hanging.
            If Answers.Count = 0 Then
                Unexpected = dialog.Text & " " & String.Join(" ", AllControls(dialog).Select(Function(c) c.Text))
                buttons(0).PerformClick()
                Continue For
            End If
            Dim answer = Answers.Dequeue()
            ' A dialog with a text box is answered as an InputBox: the answer becomes its text and
            ' OK is pressed. Otherwise the answer names the button, matched with "&" removed so a
            ' caption such as "&Yes" matches "Yes".
            Dim box = AllControls(dialog).OfType(Of TextBox)().FirstOrDefault()
            If box IsNot Nothing Then
                box.Text = answer
                answer = "OK"
            End If
            buttons.First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Yields every descendant in pre-order, each child before its own children; the result is
    ''' lazy, so it is re-walked on each enumeration.
    ''' </summary>
    Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' The thrown exception is what Main counts as a failed test, its message starting with
    ''' "expected".
    ''' </summary>
    Sub Check(condition As Boolean, what As String)
        If Not condition Then Throw New Exception("expected " & what)
    End Sub

    ''' <summary>
    ''' Only direct children of the form are found by name; a missing name gives Nothing, and
    ''' reading its Text then throws, which also fails the test.
    ''' </summary>
    Function Text(f As Form, name As String) As String
        Return f.Controls(name).Text
    End Function

    ' Clicks a button of the form; the answers go to the dialogs it opens, in order.
    Sub Click(f As Form, name As String, ParamArray dialogAnswers() As String)
        ' Clearing first keeps answers a previous click left unused from reaching this click's
        ' dialogs.
        Answers.Clear()
        Unexpected = Nothing
        For Each answer In dialogAnswers
            Answers.Enqueue(answer)
        Next
        ' PerformClick runs the handler synchronously, so any modal dialogs it opens are answered
        ' by the timer before this call returns; DoEvents then lets pending messages and ticks run
        ' before the checks.
        CType(f.Controls(name), Button).PerformClick()
        Application.DoEvents()
        ' Both checks must hold: no unanswered dialog appeared and every answer was used, so
        ' Click(f, "Plot", "1", "1") needs exactly two dialogs.
        Check(Unexpected Is Nothing, name & " to open no other dialog, got: " & Unexpected)
        Check(Answers.Count = 0, name & " to ask " & dialogAnswers.Length & " questions")
    End Sub

    Sub MouseDown(f As Form, button As MouseButtons, x As Integer, y As Integer)
        ' OnMouseDown is protected, so it is called by reflection on PictureBox1 to raise its
        ' MouseDown handlers with one click at (x, y) and no wheel delta. Exceptions the handler
        ' throws arrive wrapped, which Main unwraps.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(f.Controls("PictureBox1"), {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    Function NewForm() As NodeGen.Form1
        ' Show followed by DoEvents lets the form's load and first paint run before any click.
        Dim f As New NodeGen.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' 確認, 選定 with Ny (13 unless given) and the given mode (1 surface, 2 sea bed), then 3.地形繪圖.
    Function Prepared(mode As String, Optional ny As String = "13") As NodeGen.Form1
        ' tb_Ny is filled before Bt_SurfaceOrBed is clicked, which takes the mode from its one
        ' dialog; Plot then takes two answers, both "1".
        Dim f = NewForm()
        Click(f, "Eenter")
        f.Controls("tb_Ny").Text = ny
        Click(f, "Bt_SurfaceOrBed", mode)
        Click(f, "Plot", "1", "1")
        Return f
    End Function

    ' The sea-bed node set of the sample: boundary nodes, then interior grid nodes.
    Function Generated() As NodeGen.Form1
        Dim f = Prepared("2")
        Click(f, "BoundaryNode", "0")
        Click(f, "Innnode", "0")
        Return f
    End Function

    Function Kept(f As NodeGen.Form1, x As Double, y As Double) As Boolean
        ' Scans the 1-based node arrays up to innerNodeN with exact Double equality, so only
        ' coordinates stored exactly, such as 375 and 400, can match.
        For k = 1 To f.innerNodeN
            If f.x_innNode(k) = x And f.y_innNode(k) = y Then Return True
        Next
        Return False
    End Function

    Sub ChartLines(replace As String, [with] As String)
        ' The relative path resolves in the test's temporary copy that Main makes current, so the
        ' shipped sample is never edited. The Contains check keeps a Replace that finds nothing
        ' from passing silently.
        Dim chart = File.ReadAllText("八斗子離岸堤/八斗子.chart")
        Check(chart.Contains(replace), "the sample chart to hold " & replace)
        File.WriteAllText("八斗子離岸堤/八斗子.chart", chart.Replace(replace, [with]))
    End Sub

    Sub Enter_ShowsGridAndLayoutCounts()
        Dim f = NewForm()
        Click(f, "Eenter")
        Check(Text(f, "GridY") = "13" And Text(f, "GridX") = "13", "NyGrid 13 and NxGrid 13")
        Check(Text(f, "tb_layoutline") = "2" And Text(f, "tb_nin") = "1", "2 layout lines, 1 inner boundary")
        Check(f.innboundtotalN = 4, "4 inner boundary points")
    End Sub

    Sub Select_WorksOutNx_AndBlankAnswerChangesNothing()
        Dim f = NewForm()
        Click(f, "Eenter")
        f.Controls("tb_Ny").Text = "13"
        Click(f, "Bt_SurfaceOrBed", "2")
        ' With 13 nodes each way there are 12 intervals: 12 × 50 = 600 in y, the far-edge row used
        ' below, and 12 × 75 = 900 in x.
        Check(Text(f, "tb_Nx") = "13" And f.dx = 75 And f.dy = 50, "Nx 13 with dx 75, dy 50")
        Check(f.SurfaceOrBed = 2 And Text(f, "tb_command1") = "選定海底", "sea bed chosen")
        f.Controls("tb_Ny").Text = "7"
        ' A blank answer followed by Yes to the next message box must leave the earlier choice
        ' intact, although tb_Ny now reads 7.
        Click(f, "Bt_SurfaceOrBed", "", "Yes")
        Check(f.SurfaceOrBed = 2 And f.Ny = 13 And Text(f, "tb_Nx") = "13", "nothing changed")
    End Sub

    Sub MapPlot_ReadsLayoutAndContours()
        Dim f = Prepared("1")
        Check(f.x_layout(2, 3) = 420 And f.y_layout(1, 7) = 600, "layout points read")
        Check(f.x_contour(2, 13) = 600 And f.z_contour(1, 10) = -18, "contour points read")
        Check(Text(f, "tb_command1") = "地形繪製", "地形繪製 shown")
    End Sub

    Sub AnyDepth_ClickGivesBilinearDepth()
        Dim f = Prepared("2")
        Click(f, "Any")
        ' At (260, 130): 260 / 40 - 20 - 130 / 200 = 6.5 - 20 - 0.65 = -14.15.
        MouseDown(f, MouseButtons.Left, 260, 130)
        ' The sample's depth is x / 40 - 20 - y / 200, which bilinear interpolation gives exactly.
        Check(f.depth_xy = -14.15 And Text(f, "tb_z") = "-14.15", "depth -14.15 at (260, 130), got " & f.depth_xy)
        ' Here the same formula also gives 0: 820 / 40 - 20 - 100 / 200 = 20.5 - 20 - 0.5.
        MouseDown(f, MouseButtons.Left, 820, 100)
        Check(f.depth_xy = 0 And Text(f, "tb_z") = "0", "depth 0 at (820, 100), got " & Text(f, "tb_z"))
    End Sub

    Sub BoundaryNodes_SeaBed_CountsFilesAndFarEdgeDepths()
        Dim f = Prepared("2")
        Click(f, "BoundaryNode", "1")
        ' 37 outer nodes plus the breakwater's 4 give the total of 41.
        Check(f.outerboundN = 37 And Text(f, "tb_outboundN") = "37", "37 outer boundary nodes")
        Check(f.boundtotalN = 41 And Text(f, "tb_innboundtotalN") = "4", "4 inner boundary nodes")
        ' Each line reads x,y,z,number, so entry k holds node k + 1. For example, 150 / 40 - 20 -
        ' 600 / 200 = -19.25.
        Dim outer = File.ReadAllLines("八斗子離岸堤/八斗子.outerBound_bed")
        Check(outer.Length = 37, "37 lines in .outerBound_bed")
        ' y = crty is the grid's last row: nodes 36, 34 and 30 stand at x = 150, 300 and 600.
        Check(outer(35) = "150,600,-19.25,36" And outer(33) = "300,600,-15.5,34" And outer(29) = "600,600,-8,30",
              "the far edge row at the grid's depths, got " & outer(35) & " " & outer(33) & " " & outer(29))
        Dim inner = File.ReadAllLines("八斗子離岸堤/八斗子_1.innerBound_bed")
        Check(inner(0) = "4,innerboundN(1)" And inner(3) = "420,480,-11.9,1,3", "the breakwater's 4 points")

        ' The same form, then a map with no inner boundary: the earlier inner total is not kept.
        ChartLines("2,layoutline" & vbLf & "7,layout 1" & vbLf & "5,layout 2" & vbLf & "2,quaydepthline" & vbLf & "7,quaydepth 1" & vbLf & "4,quaydepth 2",
                   "1,layoutline" & vbLf & "7,layout 1" & vbLf & "1,quaydepthline" & vbLf & "7,quaydepth 1")
        ' Eenter rereads the edited chart on the same form, which now has one layout line and one
        ' quaydepth line, so the total must fall to the 37 outer nodes alone.
        Click(f, "Eenter")
        Click(f, "BoundaryNode", "0")
        Check(f.boundtotalN = 37 And Text(f, "tb_innboundtotalN") = "0", "no inner boundary nodes, got " & Text(f, "tb_innboundtotalN"))
    End Sub

    Sub InnerGrid_DropsNodesInsideBreakwatersAndOutsideCoast()
        Dim f = Prepared("1")
        Click(f, "Innnode", "0")
        Check(Not Kept(f, 375, 400) And Not Kept(f, 750, 300), "nodes inside the breakwater and past the coast dropped")
        Check(Kept(f, 75, 300) And Kept(f, 525, 150), "nodes in open water kept")
        ' Beyond matching the shown count, the check only bounds it from below at 60.
        Check(Text(f, "tb_innerNodeN") = CStr(f.innerNodeN) And f.innerNodeN > 60, "the count shown")
        f.Close()

        ' Sea bed with Ny 9: the node at (562, 450) lies inside a grid cell, at x / 40 - 20 - y / 200.
        f = Prepared("2", "9")
        ' 562 / 40 - 20 - 450 / 200 = 14.05 - 20 - 2.25 = -8.2.
        Click(f, "Innnode", "0")
        Check(Enumerable.Range(1, f.innerNodeN).Any(Function(k) f.x_innNode(k) = 562 And f.y_innNode(k) = 450 And f.z_innNode(k) = -8.2),
              "the node at (562, 450) at depth -8.2")
        f.Close()

        ' Dropping the second layout line leaves only the coast, so the former breakwater node at
        ' (375, 400) must stay.
        ChartLines("2,layoutline" & vbLf & "7,layout 1" & vbLf & "5,layout 2", "1,layoutline" & vbLf & "7,layout 1")
        f = Prepared("1")
        Click(f, "Innnode", "0")
        Check(Kept(f, 75, 300) And Kept(f, 375, 400), "with the coast alone, nodes kept")
        f.Close()

        ' This replacement matches the chart text left by the previous edit, so the two edits must
        ' run in this order. The third layout is a closed rectangle from 500 to 560 in x and 100
        ' to 200 in y, its first point repeated, with (525, 150) inside it.
        ChartLines("1,layoutline" & vbLf & "7,layout 1", "3,layoutline" & vbLf & "7,layout 1" & vbLf & "5,layout 2" & vbLf & "5,layout 3")
        File.WriteAllText("八斗子離岸堤/八斗子_3.layout", "500,100" & vbLf & "500,200" & vbLf & "560,200" & vbLf & "560,100" & vbLf & "500,100" & vbLf)
        f = Prepared("1")
        Click(f, "Innnode", "0")
        Check(Not Kept(f, 525, 150) And Not Kept(f, 375, 400), "with two breakwaters, nodes inside either dropped")
        Check(Kept(f, 75, 300), "nodes in open water kept")
    End Sub

    Sub AddedPoints_NumberedAfterAllNodes_AndReloaded()
        Dim f = Generated()
        ' 41 boundary nodes plus the interior ones; added points must be numbered after all of
        ' them.
        Dim nodes = 41 + f.innerNodeN
        Click(f, "Innpoint", "OK", "0", "0")
        MouseDown(f, MouseButtons.Left, 100, 100)
        MouseDown(f, MouseButtons.Left, 260, 130)
        Check(f.pointN = 2 And f.pointNo(1) = nodes + 1 And f.pointNo(2) = nodes + 2, "points numbered " & nodes + 1 & " and " & nodes + 2)
        ' The second point lies at the same (260, 130) as in the depth test, hence -14.15.
        Check(Text(f, "tb_node") = CStr(nodes + 2) And f.z_point(2) = -14.15, "the second point's number and depth shown")
        ' Saving before closing lets the next form, in the same folder, reload the points when its
        ' second answer is "1" rather than "0".
        Click(f, "NodeSave")
        f.Close()

        f = Generated()
        Click(f, "Innpoint", "OK", "1", "0")
        Check(f.pointN = 2 And f.x_point(2) = 260 And f.pointNo(2) = nodes + 2, "the saved points reloaded")
    End Sub

    Sub NodeSave_WritesHeaderCounts()
        Dim f = Generated()
        Click(f, "NodeSave")
        Dim lines = File.ReadAllLines("八斗子離岸堤/八斗子.totalNode_bed")
        Check(lines(0) = "1,NIN" And lines(1) = "37,outerboundN" And lines(2) = "4,innboundtotalN", "boundary counts")
        ' After 12 header lines come two sections, each of 41 + innerNodeN lines.
        Check(lines(3) = f.innerNodeN & ",innerNodeN" And lines(4) = "0,pointN" And lines(10) = "13,Ny", "node counts")
        Check(lines(11) = "4,quaydepth_dki(2)" And lines.Length = 12 + 41 + f.innerNodeN + 41 + f.innerNodeN, "the sections")
        f.Close()

        ' With no mode chosen at 選定, 1.內外邊界節點 and 4.節點存檔 write nothing, and the map's .grid stays.
        f = NewForm()
        Click(f, "Eenter")
        Click(f, "BoundaryNode")
        Click(f, "NodeSave")
        ' 169 is the 13 × 13 grid; BoundaryNode is clicked with no answers, so it must open no
        ' dialog at all.
        Check(File.ReadAllLines("八斗子離岸堤/八斗子.grid").Length = 169, "the .grid's 169 lines kept")
    End Sub

    Sub NodePlot_AfterRestart_ShowsSavedInnerBoundaryCount()
        Dim f = Generated()
        Click(f, "NodeSave")
        f.Close()

        f = NewForm()
        Click(f, "Eenter")
        Click(f, "Bt_SurfaceOrBed", "2")
        ' A new form reads only what was saved to disk; interior nodes start at 41 + 1 = 42.
        Click(f, "Node_plot", "1")
        Check(Text(f, "tb_innboundtotalN") = "4" And f.boundtotalN = 41, "4 inner boundary nodes, 41 in all")
        Check(Text(f, "tb_outboundN") = "37" And f.innerNodeNo(1) = 42, "interior nodes numbered from 42")

        ' Saved with no interior nodes, which writes no .innerNode files, the nodes still replot.
        File.Delete("八斗子離岸堤/八斗子.innerNode_bed")
        ' Both interior-node files are removed so that replotting depends on what the next save
        ' writes.
        File.Delete("八斗子離岸堤/八斗子.innerNode_No_bed")
        Click(f, "Eenter")
        Click(f, "BoundaryNode", "0")
        Click(f, "NodeSave")
        Click(f, "Node_plot", "0")
        Check(Text(f, "tb_innerNodeN") = "0" And f.boundtotalN = 41, "41 boundary nodes and no interior node")
    End Sub

    Sub RightClick_MarksNextLeftClickOnly()
        Dim f = Prepared("1")
        Click(f, "Innpoint", "OK", "0", "0")
        ' The right click at (10, 10) marks the next left click, which only moves the dot to (300,
        ' 100); the left click after it adds a point.
        MouseDown(f, MouseButtons.Right, 10, 10)
        MouseDown(f, MouseButtons.Left, 300, 100)
        Check(f.pointN = 0 And f.xc = 300 And f.yc = 100, "a marked dot and no point")
        MouseDown(f, MouseButtons.Left, 300, 100)
        Check(f.pointN = 1, "the next left click adds a point")
    End Sub

    Sub Close_ClosesTheForm()
        Dim f = NewForm()
        Click(f, "Button1")
        ' Closing a form shown modelessly disposes it, so IsDisposed shows that Button1 closed it.
        Check(f.IsDisposed, "the form closed")
    End Sub

    Function Main() As Integer
        ' The sample is found next to the executable, not in the current directory, which each
        ' test changes.
        Dim sample = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "八斗子離岸堤")
        Dim tests As Action() = {AddressOf Enter_ShowsGridAndLayoutCounts, AddressOf Select_WorksOutNx_AndBlankAnswerChangesNothing,
            AddressOf MapPlot_ReadsLayoutAndContours, AddressOf AnyDepth_ClickGivesBilinearDepth,
            AddressOf BoundaryNodes_SeaBed_CountsFilesAndFarEdgeDepths, AddressOf InnerGrid_DropsNodesInsideBreakwatersAndOutsideCoast,
            AddressOf AddedPoints_NumberedAfterAllNodes_AndReloaded, AddressOf NodeSave_WritesHeaderCounts,
            AddressOf NodePlot_AfterRestart_ShowsSavedInnerBoundaryCount, AddressOf RightClick_MarksNextLeftClickOnly,
            AddressOf Close_ClosesTheForm}
        Dim passed = 0, failed = 0
        ' The timer starts once and serves every test.
        DialogTimer.Start()
        For Each test In tests
            ' Each test gets a fresh uniquely named folder with a copy of the sample's top-level
            ' files, so file edits and saves do not carry over to later tests.
            Dim folder = Path.Combine(Path.GetTempPath(), "nodegen-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(folder, "八斗子離岸堤"))
            For Each source In Directory.GetFiles(sample)
                File.Copy(source, Path.Combine(folder, "八斗子離岸堤", Path.GetFileName(source)))
            Next
            ' Relative paths in the tests and in Form1 then resolve to this copy.
            Environment.CurrentDirectory = folder
            Try
                test()
                passed += 1
                Console.WriteLine("ok   " & test.Method.Name)
            Catch ex As Exception
                failed += 1
                ' Where an exception wraps another, as a handler error raised through reflection
                ' in MouseDown does, the inner one is printed.
                Console.WriteLine("FAIL " & test.Method.Name & ": " & If(ex.InnerException, ex).ToString())
            End Try
            ' Every open form is disposed, copied first because disposing changes OpenForms, so no
            ' form or dialog carries over into the next test.
            For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                f.Dispose()
            Next
            ' The current directory leaves the folder before the folder is deleted.
            Environment.CurrentDirectory = Path.GetTempPath()
            Directory.Delete(folder, True)
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' The exit code is 0 only when no test failed.
        Return If(failed = 0, 0, 1)
    End Function
End Module
