' Saves the form's current node set as comma-separated text files, either for the water surface
' (SurfaceOrBed 1) or the sea bed (2), with the suffix chosen to match. It first writes one
' combined ".totalNode" file: a header of counts, then the number arrays, then coordinates for the
' outer boundary, each inner boundary, the inner nodes and the points, with each row tagged by its
' kind. It then writes each category again into its own coordinate file and a matching "_No" file
' of numbers. All counts and arrays are shared form fields, and the point count of inner boundary
' k is read from quaydepth_dki(k + 1).
Imports System.Drawing.Drawing2D
Imports System.IO.TextReader

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub NodeSave_Click(sender As Object, e As EventArgs) Handles NodeSave.Click
        ' Output files are named only for the water surface (1) or the sea bed (2).
        If SurfaceOrBed <> 1 And SurfaceOrBed <> 2 Then Exit Sub
        procedure = 6
        ' totalN is the sum of the four node categories. For example, 40 outer, 25 inner-boundary,
        ' 100 inner and 3 points gives 168.
        totalN = outerboundN + innboundtotalN + innerNodeN + pointN
        tb_command.Text = "內外邊界全部及內部節點存檔"
        If SurfaceOrBed = 1 Then fname2 = Mapname & ".totalNode_surface"
        If SurfaceOrBed = 2 Then fname2 = Mapname & ".totalNode_bed"

        ' OpenMode.Output replaces any existing file of the same name.
        FileOpen(2, fname2, OpenMode.Output)
        PrintLine(2, nin & ",NIN")
        PrintLine(2, outerboundN & ",outerboundN")
        PrintLine(2, innboundtotalN & ",innboundtotalN")
        PrintLine(2, innerNodeN & ",innerNodeN")
        PrintLine(2, pointN & ",pointN")

        PrintLine(2, quaydepthline & ",quaydepthline")
        PrintLine(2, pseudoN1 & ",pseudoN1")
        PrintLine(2, pseudoN2 & ",pseudoN2")
        ' The harborN3 header slot holds quaydepth_dki(1), and harborN3 is only given that value
        ' after the line is written.
        PrintLine(2, quaydepth_dki(1) & ",harborN3 , quaydepth_dki(1)")
        PrintLine(2, pseudoN4 & ",pseudoN4")
        PrintLine(2, Ny & ",Ny")
        ''###########################################################################################################################################################################
        harborN3 = quaydepth_dki(1)


        ' Entries 2..quaydepthline are listed after the header. With quaydepthline = 3 this writes
        ' quaydepth_dki(2) and quaydepth_dki(3), and skips the loop when there is one entry or
        ' fewer.
        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                PrintLine(2, quaydepth_dki(i) & ",quaydepth_dki(" & i & ")")
            Next i
        End If

        For i = 1 To outerboundN
            PrintLine(2, outerboundNo(i) & ",outerboundNo(" & i & ")")
        Next i

        If quaydepthline > 1 Then
            For i = 2 To quaydepthline
                For dki = 1 To quaydepth_dki(i)
                    ' The boundary index is shifted down by one, so entry i of quaydepth_dki sizes
                    ' boundary i - 1. With quaydepthline = 3 this writes innerboundNo(1,
                    ' 1..quaydepth_dki(2)), then innerboundNo(2, 1..quaydepth_dki(3)).
                    PrintLine(2, innerboundNo(i - 1, dki) & ",innerboundNo(" & i - 1 & "," & dki & ")")
                Next dki
            Next i
        End If

        If Not innerNodeN = 0 Then
            For i = 1 To innerNodeN
                PrintLine(2, innerNodeNo(i) & ",innerNodeNo(" & i & ")")
            Next i
        End If

        If Not pointN = 0 Then
            For i = 1 To pointN
                PrintLine(2, pointNo(i) & ",pointNo(" & i & ")")
            Next i
        End If

        For i = 1 To outerboundN
            ' Outer boundary coordinates sit in the plain x, y, z arrays at indices
            ' 1..outerboundN.
            ppx = x(i) : ppy = y(i) : ppz = z(i)
            PrintLine(2, ppx & "," & ppy & "," & ppz & "," & i & ",outerbound")
        Next i

        If Not nin = 0 Then
            For i = 1 To nin
                ' The same offset is used here: boundary i has quaydepth_dki(i + 1) points, so the
                ' array needs an entry for every boundary up to nin.
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki) : ppy = y_innBound(i, dki) : ppz = z_innBound(i, dki)
                    PrintLine(2, ppx & "," & ppy & "," & ppz & "," & i & "," & dki & ",innBound")
                Next dki
            Next i
        End If

        If Not innerNodeN = 0 Then
            For i = 1 To innerNodeN
                PrintLine(2, x_innNode(i) & "," & y_innNode(i) & "," & z_innNode(i) & "," & i & ",innerNode")
            Next i
        End If

        If Not pointN = 0 Then
            For i = 1 To pointN
                PrintLine(2, x_point(i) & "," & y_point(i) & "," & z_point(i) & "," & i & ",pointN")
            Next i
        End If
        ' File number 2 is closed before it is reused below for the next output.
        FileClose(2)
        '###########################################################################################################################################################################


        If SurfaceOrBed = 1 Then fname2 = Mapname & ".outerBound_surface"
        If SurfaceOrBed = 2 Then fname2 = Mapname & ".outerBound_bed"
        FileOpen(2, fname2, OpenMode.Output)
        For i = 1 To outerboundN
            ppx = x(i) : ppy = y(i) : ppz = z(i)
            ' Unlike the combined file, these rows carry no kind tag, only the coordinates and the
            ' index.
            PrintLine(2, ppx & "," & ppy & "," & ppz & "," & i)
        Next i
        FileClose(2)
        '###########################################################################################################################################################################
        If SurfaceOrBed = 1 Then fname2 = Mapname & ".outerBound_No_surface"
        If SurfaceOrBed = 2 Then fname2 = Mapname & ".outerBound_No_bed"
        FileOpen(2, fname2, OpenMode.Output)
        For i = 1 To outerboundN
            PrintLine(2, outerboundNo(i) & "," & i)
        Next i
        FileClose(2)
        '###########################################################################################################################################################################

        If Not nin = 0 Then
            For i = 1 To nin
                ' Assigning the integer to str turns it into the file-name part, giving names such
                ' as Mapname_1.innerBound_surface.
                str = i
                If SurfaceOrBed = 1 Then fname2 = Mapname & "_" & str & ".innerBound_surface"
                If SurfaceOrBed = 2 Then fname2 = Mapname & "_" & str & ".innerBound_bed"
                FileOpen(2, fname2, OpenMode.Output)
                ' Each inner boundary gets its own coordinate file, sized by the same
                ' quaydepth_dki(i + 1) count.
                For dki = 1 To quaydepth_dki(i + 1)
                    ppx = x_innBound(i, dki) : ppy = y_innBound(i, dki) : ppz = z_innBound(i, dki)
                    PrintLine(2, ppx & "," & ppy & "," & ppz & "," & i & "," & dki)
                Next dki
                FileClose(2)

                If SurfaceOrBed = 1 Then fname3 = Mapname & "_" & str & ".innerBound_No_surface"
                If SurfaceOrBed = 2 Then fname3 = Mapname & "_" & str & ".innerBound_No_bed"
                ' File number 3 holds the numbers file for this boundary and is closed inside the
                ' loop, so both numbers can be opened again for the next boundary.
                FileOpen(3, fname3, OpenMode.Output)
                For dki = 1 To quaydepth_dki(i + 1)
                    PrintLine(3, innerboundNo(i, dki) & "," & i & "," & dki)
                Next dki
                FileClose(3)
            Next i
        End If


        ''###########################################################################################################################################################################
        If Not innerNodeN = 0 Then
            If SurfaceOrBed = 1 Then fname2 = Mapname & ".innerNode_surface"
            If SurfaceOrBed = 2 Then fname2 = Mapname & ".innerNode_bed"
            FileOpen(2, fname2, OpenMode.Output)
            For i = 1 To innerNodeN
                ppx = x_innNode(i) : ppy = y_innNode(i) : ppz = z_innNode(i)
                PrintLine(2, ppx & "," & ppy & "," & ppz & "," & i)
            Next i
            FileClose(2)


            If SurfaceOrBed = 1 Then fname3 = Mapname & ".innerNode_No_surface"
            If SurfaceOrBed = 2 Then fname3 = Mapname & ".innerNode_No_bed"
            FileOpen(2, fname3, OpenMode.Output)
            For i = 1 To innerNodeN
                PrintLine(2, innerNodeNo(i) & "," & i)
            Next i
            FileClose(2)
        End If

        If Not pointN = 0 Then
            If SurfaceOrBed = 1 Then fname2 = Mapname & ".innerPoint_surface"
            If SurfaceOrBed = 2 Then fname2 = Mapname & ".innerPoint_bed"
            FileOpen(2, fname2, OpenMode.Output)
            ' Of the per-category files, only the point files start with a count line, so anything
            ' reading them must skip or use that first line.
            PrintLine(2, pointN & ",pointN")
            For i = 1 To pointN
                PrintLine(2, x_point(i) & "," & y_point(i) & "," & z_point(i) & "," & i)
            Next i
            FileClose(2)

            If SurfaceOrBed = 1 Then fname3 = Mapname & ".innerPoint_No_surface"
            If SurfaceOrBed = 2 Then fname3 = Mapname & ".innerPoint_No_bed"
            ' As with the inner boundaries, the numbers go to a separate file with the same
            ' indices as the coordinate file.
            FileOpen(3, fname3, OpenMode.Output)
            PrintLine(3, pointN & ",pointN")
            For i = 1 To pointN
                PrintLine(3, pointNo(i) & "," & i)
            Next i
            FileClose(3)
        End If

    End Sub
End Class
