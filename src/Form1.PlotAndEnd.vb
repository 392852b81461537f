' Handles the button clicks that draw the sea chart and finish a session. Plot loads the chosen
' image and calls TerrianGenData. Numbered input prompts then decide whether it clears the surface
' and draws grid lines, layout lines, contour lines and boundary nodes. All drawing goes through
' the shared graphics object g, pen and brush, and point files named after the map are read into
' form-level arrays. The other handlers close channel 2, run the quay node and quay depth steps or
' write the grid depth file depending on the procedure codes, save data and refresh the line
' counts, or clear and close the form.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub Plot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot.Click
        FileName = Fname.Text
        PictureBox1.Image = System.Drawing.Image.FromFile(FileName)
        Mapname = Map.Text
        TerrianGenData()

        ' Every prompt follows one pattern: an empty answer asks whether to quit, and if the user
        ' declines, Val of the blank text gives 0, so the option is treated as "no". This prompt's
        ' default answer is 1.
        str = InputBox("是否消去海圖", "是：1 否：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        End If
        If Val(str) = 1 Then
            ' Clears the drawing surface to the control colour, hiding the chart before the
            ' overlays are drawn.
            g.Clear(SystemColors.Control)
        End If

        str = InputBox("要不要繪網格線", "要：1 不要：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        End If
        If Val(str) = 1 Then
            pen.Color = Color.LightGray
            pen.Width = 1
            For ix = 0 To NxGrid - 1
                ' Grid lines are spaced evenly across crtx by crty. For example, NxGrid = 11 and
                ' crtx = 500 place vertical lines at 0, 50, ..., 500, with the last one on the
                ' right edge.
                xi = ix * crtx / (NxGrid - 1)
                g.DrawLine(pen, xi, 0, xi, crty)
            Next

            For iy = 0 To NyGrid - 1
                yi = iy * crty / (NyGrid - 1)
                g.DrawLine(pen, 0, yi, crtx, yi)
            Next

            myfont = New Drawing.Font("Century", 6, FontStyle.Regular Or FontStyle.Italic)
            ' Labels are 1-based grid indices drawn at the same positions as the lines. Row labels
            ' sit at x = crtx, just right of the grid.
            For ix = 1 To NxGrid
                xi = (ix - 1) * crtx / (NxGrid - 1)
                brush.Color = Color.Gray
                g.DrawString(CStr(ix), myfont, brush, xi, 0.0)
            Next
            For iy = 1 To NyGrid
                yi = (iy - 1) * crty / (NyGrid - 1)
                brush.Color = Color.Gray
                g.DrawString(CStr(iy), myfont, brush, crtx, yi)
            Next
            ' Restores the 12-point font used for the contour and node labels below.
            myfont = New Drawing.Font("Century", 12, FontStyle.Regular Or FontStyle.Italic)
        End If
        If layoutline <> 0 Then
            pen.Width = 2
            pen.Color = Color.Gray
            For i = 1 To layoutline
                str = i
                ' Layout line i is read from Mapname_i.layout, with one "x,y,z" line per point and
                ' layout_dki(i) points expected. The points are then joined in order as a
                ' polyline.
                fname6 = Mapname & "_" & str & ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_layout(i, dki) = Val(substr(0))
                    y_layout(i, dki) = Val(substr(1))
                    z_layout(i, dki) = Val(substr(2))
                Next
                FileClose(2)
                ' Starting at 2 joins each point to its predecessor, so a line with a single point
                ' draws nothing.
                For dki = 2 To layout_dki(i)
                    ix1 = x_layout(i, (dki - 1))
                    iy1 = y_layout(i, (dki - 1))
                    ix2 = x_layout(i, dki)
                    iy2 = y_layout(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next
            Next
        End If

        If contourline <> 0 Then
            pen.Width = 1
            dot = 2
            pen.Color = Color.LightGreen
            For i = 1 To contourline
                str = i
                ' Contour files follow the same naming and "x,y,depth" layout as the layout files.
                fname8 = Mapname & "_" & str & ".contour"
                FileOpen(2, fname8, OpenMode.Input)
                For dki = 1 To contour_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_contour(i, dki) = substr(0)
                    y_contour(i, dki) = substr(1)
                    z_contour(i, dki) = substr(2)
                    D = substr(2)
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)
                    ' Each contour gets its number drawn at its second point and its depth at its
                    ' tenth point. Contours with fewer than ten points therefore show no depth
                    ' label.
                    If dki = 2 Then
                        str = CStr(i)
                        brush.Color = Color.LightGray
                        g.DrawString(str, myfont, brush, xc, yc)
                    End If
                    If dki = 10 Then
                        brush.Color = Color.LightBlue
                        g.DrawString(D, myfont, brush, xc, yc)
                    End If
                Next
                FileClose(2)
                For dki = 2 To contour_dki(i)
                    ix1 = x_contour(i, (dki - 1))
                    iy1 = y_contour(i, (dki - 1))
                    ix2 = x_contour(i, dki)
                    iy2 = y_contour(i, dki)
                    g.DrawLine(pen, ix1, iy1, ix2, iy2)
                Next
            Next
        End If
        str = InputBox("是否顯示邊界節點", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        End If
        plotYN = Val(str)
        ' Boundary nodes are drawn only when the answer is exactly 1; any other answer ends the
        ' handler here. This prompt's default answer is 0.
        If plotYN <> 1 Then Exit Sub
        str = InputBox("是否顯示邊界節點編號", "是：1 否：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + vbQuestion, "結束詢問") = vbYes Then Exit Sub
        End If
        ' plotYN is reused: from here on it decides whether node numbers are drawn beside the
        ' dots.
        plotYN = Val(str)
        dot = 5
        brush.Color = Color.Blue
        If layoutline <> 0 Then
            For i = 1 To layoutline
                str = i
                ' Quay node files are read for each layout line, with "x,y" on each line. Each
                ' node is drawn as a 5-unit filled circle whose bounding box has its top-left
                ' corner at the point.
                fname6 = Mapname & "_" & str & ".quaynode"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To quaynode_dki(i)
                    str = LineInput(2)
                    substr = Split(str, ",")
                    x_quaynode(i, dki) = substr(0)
                    y_quaynode(i, dki) = substr(1)
                Next
                FileClose(2)
                For dki = 1 To quaynode_dki(i)
                    ppx = x_quaynode(i, dki)
                    ppy = y_quaynode(i, dki)
                    g.FillEllipse(brush, ppx, ppy, dot, dot)
                    If plotYN = 1 Then
                        g.DrawString(CStr(dki), myfont, brush, ppx, ppy)
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub Endd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Endd.Click
        ' Closes channel 2 in case a read was left open.
        FileClose(2)
        If procedure = 11 Then
            str = InputBox("是否繼續執行邊界節點及碼頭水深", "是：1 否：0", 0)
            If str = "" Or Len(Trim(str)) = 0 Then
                If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + vbQuestion, "結束詢問") = vbYes Then
                    Exit Sub
                End If
            End If
            plotYN = Val(str)
            ' Any answer other than 1 leaves the handler, which also skips the grid file write
            ' below.
            If plotYN = 1 Then
                QuayNode()
                ' QuayDepth runs only when layoutcount is exactly 1.
                If layoutcount = 1 Then
                    QuayDepth()
                End If
            Else : Exit Sub
            End If
        End If

        If proce_num = 10 Then
            ' Writes Mapname.grid with one line per grid cell, ix outer and iy inner, in the form
            ' "ix,iy,depth,GridDepth". For example, Depth(3,4) = 7.5 gives "3,4,7.5,GridDepth".
            fname6 = Mapname & ".grid"
            FileOpen(6, fname6, OpenMode.Output)
            For ix = 1 To NxGrid
                For iy = 1 To NyGrid
                    D = Format(Depth(ix, iy), "####.##")
                    PrintLine(6, CStr(ix) & "," & CStr(iy) & "," & D & "," & "GridDepth")
                Next
            Next
            FileClose(6)
        End If
    End Sub

    Private Sub All_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_end.Click
        ' Makes the append controls visible before saving, then shows the current line counts in
        ' the text boxes.
        Contour_append.Visible = True
        Harborappend.Visible = True
        DataSave()
        tb_layoutline.Text = layoutline
        tb_contourline.Text = contourline

    End Sub

    Private Sub EndSeaMap_Click(sender As Object, e As EventArgs) Handles EndSeaMap.Click
        ' Clears the surface to the picture box background before closing the form.
        g.Clear(PictureBox1.BackColor)
        Me.Close()
    End Sub


End Class
