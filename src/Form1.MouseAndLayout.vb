' Digitizes harbour layout lines and contour lines from mouse clicks on PictureBox1, and in mode
' 10 redraws the grid and the saved lines and reports an interpolated depth at the clicked point.
' The three button handlers set the mode in proce_num, draw the grid, open a .layout file as file
' number 2 for output and reset dki. MouseDown then adds each accepted point to the arrays and
' prints it to that file. xc and yc hold the last point, with -1 meaning there is no anchor yet: a
' right click sets -1, and the next left click only sets the anchor that the first segment starts
' from. Each stored point also updates the coordinate and depth boxes and calls DataSave.
Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        ' A right click clears the anchor in any mode. The message asks for two left clicks at the
        ' start point because the first click only sets the anchor and the second is stored as
        ' point 1.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            xc = -1
            MessageBox.Show("在起始點按滑鼠左鍵2次")
            Exit Sub
        End If
        ' With no anchor, the click sets xc, yc and the drawing style, then returns without
        ' storing a point or changing dki or the file.
        If xc = -1 Then
            xc = e.X
            yc = e.Y
            pen.Width = 2.0F
            pen.Color = System.Drawing.Color.Green
            brush.Color = System.Drawing.Color.Black
            dot = 5
            Exit Sub
        End If
        ' Entry for a new layout line: each click shows a black preview dot and waits for
        ' confirmation. A rejected click leaves xc, yc and dki unchanged, so the next click still
        ' joins the last accepted point.
        If proce_num = 1 Then
            brush.Color = System.Drawing.Color.Black
            g.FillEllipse(brush, e.X, e.Y, dot, dot) '小圓點顯示起始點選定處
            Dim ans_start As MsgBoxResult
            ans_start = MsgBox("滑鼠鍵入位置是否正確？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問")
            If ans_start <> MsgBoxResult.Yes Then '滑鼠位置錯誤
                MessageBox.Show("在正確點按滑鼠左鍵")
                brush.Color = PictureBox1.BackColor '欲選定之起始點已塗灰不再鍵入，直到正確點按滑鼠左鍵，
                g.FillEllipse(brush, e.X, e.Y, dot, dot) '重新塗灰起始點，使使用者再重新點選新的起始點
            Else
                ' The segment runs from the previous accepted point to this click, and the
                ' previous point's dot is then filled; the new point keeps its preview dot.
                g.DrawLine(pen, xc, yc, e.X, e.Y) '畫線起始點
                g.FillEllipse(brush, xc, yc, dot, dot)  '點位置塗黑，滑鼠位置正確
                xc = e.X
                yc = e.Y
                ' dki is raised before storing, so points are 1-based: after a handler sets dki to
                ' 0, the first accepted point goes to index 1.
                dki += 1
                x_layout(layoutline, dki) = xc
                y_layout(layoutline, dki) = yc
                ' InputBox returns empty text both on Cancel and on an empty answer, so both reach
                ' the prompt below.
                str = InputBox("鍵入該點水深(m)", "鍵入該點水深(m)，海岸線或外海防波堤為該點水深，港內碼頭為設計水深：", "")
                ' Ending here takes the point back from dki; it is not written to the file, and
                ' layout_dki keeps the old count. Answering No goes on with Val of empty text,
                ' which is 0.
                If str = "" Or Len(Trim(str)) = 0 Then
                    If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then
                        dki -= 1
                        Exit Sub
                    End If
                End If
                ' Depth is stored negated, e.g. typing 12.5 stores -12.5, and text that Val cannot
                ' read from its start gives 0. The same value is printed as the third field of
                ' "x,y,z,index", the layout that mode 10 reads back with Split.
                z_layout(layoutline, dki) = -Val(str)
                PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + CStr(-Val(str)) + "," + CStr(dki))
                CooriX.Text = Format(xc, "###0")
                CooriY.Text = Format(yc, "###0")
                WaterDepth.Text = Format(-Val(str), "####.##")
                ' layout_dki holds the point count of each line; mode 10 reads exactly that many
                ' lines from the file.
                layout_dki(layoutline) = dki
                tb_number.Text = dki
                DataSave()
                layoutcount = layoutline
                procedure = 11
            End If
        End If
        ' Append mode repeats the new-line steps and stores under layoutline, which Harborappend
        ' has already advanced.
        If proce_num = 2 Then
            brush.Color = System.Drawing.Color.Black
            g.FillEllipse(brush, e.X, e.Y, dot, dot) '小圓點顯示起始點選定處
            Dim ans_start As MsgBoxResult
            ans_start = MsgBox("滑鼠鍵入位置是否正確？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問")
            If ans_start <> MsgBoxResult.Yes Then '滑鼠位置錯誤
                MessageBox.Show("在正確點按滑鼠左鍵")
                brush.Color = PictureBox1.BackColor '欲選定之起始點已塗灰不再鍵入，直到正確點按滑鼠左鍵，
                g.FillEllipse(brush, e.X, e.Y, dot, dot) '重新塗灰起始點，使使用者再重新點選新的起始點
            Else
                g.DrawLine(pen, xc, yc, e.X, e.Y) '畫線起始點
                g.FillEllipse(brush, xc, yc, dot, dot)  '點位置塗黑，滑鼠位置正確
                xc = e.X
                yc = e.Y

                dki += 1
                x_layout(layoutline, dki) = xc
                y_layout(layoutline, dki) = yc
                str = InputBox("鍵入該點水深(m)", "鍵入該點水深(m)，海岸線或外海防波堤為該點水深，港內碼頭為設計水深：", "")
                If str = "" Or Len(Trim(str)) = 0 Then
                    If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then
                        dki -= 1
                        Exit Sub
                    End If
                End If
                z_layout(layoutline, dki) = -Val(str)
                PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + CStr(-Val(str)) + "," + CStr(dki))
                CooriX.Text = Format(xc, "###0")
                CooriY.Text = Format(yc, "###0")
                WaterDepth.Text = Format(-Val(str), "####.##")
                layout_dki(layoutline) = dki
                tb_number.Text = dki
                DataSave()
                layoutcount = layoutline
                procedure = 11
            End If
        End If
        ' Repair mode writes into the row chosen in Harborrepair (layoutline_renew) and its count,
        ' and returns after each point; layoutcount is still set from layoutline.
        If proce_num = 3 Then
            ' The brush is set black before the preview, so a preview after a rejected point is
            ' still visible.
            brush.Color = System.Drawing.Color.Black '小圓點顯示起始點選定處
            g.FillEllipse(brush, e.X, e.Y, dot, dot)
            Dim ans_start As MsgBoxResult
            ans_start = MsgBox("滑鼠鍵入位置是否正確？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問")
            If ans_start <> MsgBoxResult.Yes Then '滑鼠位置錯誤
                MessageBox.Show("在正確點按滑鼠左鍵")
                brush.Color = PictureBox1.BackColor '欲選定之起始點已塗灰不再鍵入，直到正確點按滑鼠左鍵，
                g.FillEllipse(brush, e.X, e.Y, dot, dot) '重新塗灰起始點，使使用者再重新點選新的起始點
            Else
                g.DrawLine(pen, xc, yc, e.X, e.Y) '畫線起始點
                g.FillEllipse(brush, xc, yc, dot, dot)  '點位置塗黑，滑鼠位置正確
                xc = e.X
                yc = e.Y
                dki += 1
                x_layout(layoutline_renew, dki) = xc
                y_layout(layoutline_renew, dki) = yc
                str = InputBox("鍵入該點水深(m)", "鍵入該點水深(m)，海岸線或外海防波堤為該點水深，港內碼頭為設計水深：", "")
                If str = "" Or Len(Trim(str)) = 0 Then
                    If MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "結束詢問") = MsgBoxResult.Yes Then
                        dki -= 1
                        Exit Sub
                    End If
                End If
                z_layout(layoutline_renew, dki) = -Val(str)
                PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + CStr(-Val(str)) + "," + CStr(dki))
                CooriX.Text = Format(xc, "###0")
                CooriY.Text = Format(yc, "###0")
                WaterDepth.Text = Format(-Val(str), "####.##")
                MessageBox.Show("在下1點按滑鼠左鍵，結束時按「單項確定」")
                layout_dki(layoutline_renew) = dki
                tb_number.Text = dki
                DataSave()
                layoutcount = layoutline
                procedure = 11
                Exit Sub
            End If
        End If
        ' Contour tracing stores every left click at once, with no confirmation or depth prompt.
        ' The depth comes from the text already in D: Val(D) goes into z_contour, while D itself
        ' is printed to the file unchanged.
        If proce_num = 4 Then
            pen.Width = 1.0F
            pen.Color = System.Drawing.Color.Green
            g.DrawLine(pen, xc, yc, e.X, e.Y)
            dki += 1
            xc = e.X
            yc = e.Y
            x1 = xc * Xscale
            y1 = yc * Yscale
            ' The contour's number is drawn beside its 2nd point and its depth beside its 10th, so
            ' a contour with fewer than 10 points shows no depth label.
            If dki = 2 Then
                str = CStr(contourline)
                brush.Color = System.Drawing.Color.LightGray
                g.DrawString(str, myfont, brush, xc, yc)
            End If
            If dki = 10 Then
                brush.Color = System.Drawing.Color.Brown
                g.DrawString(D, myfont, brush, xc, yc)
            End If
            dep = Val(D)
            x_contour(contourline, dki) = xc
            y_contour(contourline, dki) = yc
            z_contour(contourline, dki) = dep
            PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + D + "," + CStr(dki))
            CooriX.Text = Format(xc, "###0")
            CooriY.Text = Format(yc, "###0")
            contour_dki(contourline) = dki
            tb_number.Text = dki
            DataSave()
        End If
        ' Same steps as mode 4, for row contourline.
        If proce_num = 5 Then
            pen.Width = 1.0F
            pen.Color = System.Drawing.Color.Green
            g.DrawLine(pen, xc, yc, e.X, e.Y)
            dki += 1
            xc = e.X
            yc = e.Y
            x1 = xc * Xscale
            y1 = yc * Yscale
            If dki = 2 Then
                str = CStr(contourline)
                brush.Color = System.Drawing.Color.LightGray
                g.DrawString(str, myfont, brush, xc, yc)
            End If
            If dki = 10 Then
                brush.Color = System.Drawing.Color.Brown
                g.DrawString(D, myfont, brush, xc, yc)
            End If
            dep = Val(D)
            x_contour(contourline, dki) = xc
            y_contour(contourline, dki) = yc
            z_contour(contourline, dki) = dep
            PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + D + "," + CStr(dki))
            CooriX.Text = Format(xc, "###0")
            CooriY.Text = Format(yc, "###0")
            contour_dki(contourline) = dki
            tb_number.Text = dki
            DataSave()
        End If
        ' Same contour steps, writing into the slots and count of contourline_renew.
        If proce_num = 6 Then
            pen.Width = 1.0F
            pen.Color = System.Drawing.Color.Green
            g.DrawLine(pen, xc, yc, e.X, e.Y)
            dki += 1

            xc = e.X
            yc = e.Y
            x1 = xc * Xscale
            y1 = yc * Yscale
            If dki = 2 Then
                str = CStr(contourline_renew)
                brush.Color = System.Drawing.Color.LightGray
                g.DrawString(str, myfont, brush, xc, yc)
            End If
            If dki = 10 Then
                brush.Color = System.Drawing.Color.Brown
                g.DrawString(D, myfont, brush, xc, yc)
            End If
            dep = Val(D)
            x_contour(contourline_renew, dki) = xc
            y_contour(contourline_renew, dki) = yc
            z_contour(contourline_renew, dki) = dep
            PrintLine(2, CStr(xc) + "," + CStr(yc) + "," + D + "," + CStr(dki))
            CooriX.Text = Format(xc, "###0")
            CooriY.Text = Format(yc, "###0")
            contour_dki(contourline_renew) = dki
            tb_number.Text = dki
            DataSave()
        End If
        ' Query mode clears the picture, redraws the grid and every saved line from disk, then
        ' marks the click with an interpolated depth.
        If proce_num = 10 Then
            g.Clear(PictureBox1.BackColor) '背景顏色刷新
            pen.Color = System.Drawing.Color.LightGray '背景檔顯示網格線
            pen.Width = 1.0F
            For ix = 0 To NxGrid - 1    ' draw vertical ,
                ' Grid lines are spaced evenly from 0 to crtx inclusive, e.g. NxGrid = 11 and crtx
                ' = 500 put lines at 0, 50, …, 500.
                xi = (ix * crtx) / (NxGrid - 1)
                g.DrawLine(pen, xi, 0, xi, crty)
            Next ix
            For iy = 0 To NyGrid - 1  ' draw horizontal
                yi = (iy * crty) / (NyGrid - 1)
                g.DrawLine(pen, 0, yi, crtx, yi)
            Next iy
            If layoutline <> 0 Then
                pen.Width = 3
                pen.Color = System.Drawing.Color.Black
                ' Layout files are numbered from 1. Each is reopened as file 2 and read for
                ' layout_dki(i) lines, which replaces the array rows with the saved values. The
                ' loops use the shared dki as their counter, so its earlier value is lost.
                For i = 1 To layoutline
                    str = CStr(i)
                    fname6 = (Mapname + "_" + str + ".layout")
                    FileOpen(2, fname6, OpenMode.Input)
                    For dki = 1 To layout_dki(i)
                        str = LineInput(2)
                        substr = Split(str, ",")
                        x_layout(i, dki) = Val(substr(0))
                        y_layout(i, dki) = Val(substr(1))
                        z_layout(i, dki) = Val(substr(2))
                    Next dki
                    FileClose(2)
                    ' Consecutive points are joined, so a line with a single point draws nothing.
                    For dki = 2 To layout_dki(i)
                        ix1 = x_layout(i, dki - 1)
                        iy1 = y_layout(i, dki - 1)
                        ix2 = x_layout(i, dki)
                        iy2 = y_layout(i, dki)
                        g.DrawLine(pen, ix1, iy1, ix2, iy2)
                    Next dki 'end of for drow layouit
                Next i 'end of for drow layout line
            End If
            If contourline <> 0 Then '等深線繪製
                pen.Width = 1
                dot = 2
                pen.Color = System.Drawing.Color.LightGreen 'set the color of the pen
                ' Contour files are read from number 0 up to contourline, each for contour_dki(i)
                ' lines, and the depth label is drawn beside the 5th point.
                For i = 0 To contourline
                    str = CStr(i)
                    fname8 = (Mapname + "_" + str + ".contour")
                    FileOpen(2, fname8, OpenMode.Input)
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
                        If dki = 5 Then
                            brush.Color = System.Drawing.Color.LightBlue
                            g.DrawString(D, myfont, brush, xc, yc) '繪製水深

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
            ' Cell size in pixels, e.g. crtx = 500 and NxGrid = 11 give dxGrid = 50.
            dxGrid = crtx / (NxGrid - 1)
            dyGrid = crty / (NyGrid - 1)
            xc = e.X
            yc = e.Y
            x1 = xc * Xscale
            y1 = yc * Yscale
            ' Example: dxGrid = 100 and xc = 250 give i = 3, xr_a = 50, tx = 0.5; with dxGrid =
            ' 100.4 and xc = 200, i = 2 and xr_a = 99.6.
            i = Int(xc / dxGrid) + 1
            j = Int(yc / dyGrid) + 1
            xr_a = xc - (i - 1) * dxGrid
            yr_a = yc - (j - 1) * dyGrid
            tx = xr_a / dxGrid
            ty = yr_a / dyGrid
            ' r1 and r2 each blend two nodes of a row (i and i + 1) by tx. The result then blends r1
            ' toward r2 by ty. Clicks in the last cell read index i + 1 or j + 1.
            If xr_a >= 0.0# Then r1 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
            If xr_a < 0.0# Then r1 = Depth(i, j) + tx * (Depth(i, j) - Depth(i - 1, j))
            If yr_a >= 0.0# Then r2 = Depth(i, j + 1) + tx * (Depth(i + 1, j + 1) - Depth(i, j + 1))
            If yr_a < 0.0# Then r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
            ' The final value blends r1 toward r2 by ty and is formatted with two decimals, e.g.
            ' r1 = 2, r2 = 4 and ty = 0.25 give 2.5, shown as "2.50".
            depth_xy = Format(r1 + ty * (r2 - r1), "####.#0")
            ' The red label and dot are drawn at the click, and the brush is then set back to
            ' light blue, the colour of the contour labels.
            brush.Color = System.Drawing.Color.Red
            dot = 3
            g.DrawString(depth_xy, myfont, brush, xc, yc) '繪製水深
            g.FillEllipse(brush, xc, yc, dot, dot) '滑鼠位置塗紅
            brush.Color = System.Drawing.Color.LightBlue
            CooriX.Text = Format(xc, "###0")
            CooriY.Text = Format(yc, "###0")
            WaterDepth.Text = Format(depth_xy, "####.##")
        End If
    End Sub
    ''' <summary>
    ''' Starts a new layout line in mode 1. The grid is drawn over the current picture without
    ''' clearing it, layoutline is advanced, and Mapname_&lt;n&gt;.layout is opened for output as
    ''' file number 2, which each accepted point prints to.
    ''' </summary>
    Private Sub Harbornew_Click(sender As System.Object, e As System.EventArgs) Handles Harbornew.Click
        proce_num = 1 '繪製新layout，起始點之掌控
        TerrianGenData()
        pen.Color = System.Drawing.Color.LightGray '背景檔顯示網格線
        pen.Width = 1.0F
        For ix = 0 To NxGrid - 1    ' draw vertical ,
            xi = (ix * crtx) / (NxGrid - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1  ' draw horizontal
            yi = (iy * crty) / (NyGrid - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy
        layoutline += 1
        str = CStr(layoutline)
        fname6 = (Mapname + "_" + str + ".layout")
        ' Output mode creates the file or empties an existing one with that name.
        FileOpen(2, fname6, OpenMode.Output)
        ' While the line is entered, Harbornew and Endd are enabled and Any, Contour_new and
        ' All_end are disabled.
        Harbornew.Enabled = True
        Any.Enabled = False
        Contour_new.Enabled = False
        Endd.Enabled = True
        All_end.Enabled = False
        ' Setting dki to 0 makes the first accepted point index 1.
        dki = 0
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")
    End Sub
    ''' <summary>
    ''' Starts appending a layout line in mode 2. It asks for a line number, and on empty input it
    ''' stops only if the user answers Yes.
    ''' </summary>
    Private Sub Harborappend_Click(sender As Object, e As EventArgs) Handles Harborappend.Click
        Dim ans_harborappend As MsgBoxResult
        proce_num = 2 '追加layout，起始點之掌控
        procedure = 1
        TerrianGenData()
        pen.Color = System.Drawing.Color.LightGray '背景檔顯示網格線
        pen.Width = 1.0F
        For ix = 0 To NxGrid - 1    ' draw vertical ,
            xi = (ix * crtx) / (NxGrid - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1  ' draw horizontal
            yi = (iy * crty) / (NyGrid - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy
        D = InputBox("輸入欲追加離岸堤等檔編號",
                     "選定欲追加離岸堤等配置，從資料夾或海圖覓得欲追加離岸堤等檔layout編號(最終編號+1)：", "")
        If D = "" Or Len(Trim(D)) = 0 Then
            ans_harborappend = MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo +
               MsgBoxStyle.Question, "結束詢問")
            If ans_harborappend <> MsgBoxResult.Yes Then '按下NO
            Else
                Exit Sub
            End If
        End If
        ' The file, the points and the count all take the next line number, which the typed
        ' number is asked to be.
        layoutline_append = (Val(D))
        layoutline += 1
        str = CStr(layoutline)
        fname6 = (Mapname + "_" + str + ".layout")
        FileOpen(2, fname6, OpenMode.Output)
        dki = 0
        ' The append button is hidden once its file is open.
        Harborappend.Visible = False
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")


    End Sub
    ''' <summary>
    ''' Starts repairing an existing layout line in mode 3: the typed number picks both the file and
    ''' the array row that are rewritten.
    ''' </summary>
    Private Sub Harborrepair_Click(sender As Object, e As EventArgs) Handles Harborrepair.Click
        Dim ans_harborrepair As MsgBoxResult
        proce_num = 3
        procedure = 1
        TerrianGenData()
        pen.Color = System.Drawing.Color.LightGray '背景檔顯示網格線
        pen.Width = 1.0F
        For ix = 0 To NxGrid - 1    ' draw vertical ,
            xi = (ix * crtx) / (NxGrid - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1  ' draw horizontal
            yi = (iy * crty) / (NyGrid - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy
        str = InputBox("輸入欲修改港池配置檔編號",
                       "選定修改港池配置，從資料夾或海圖覓得欲修改港池配置檔layout編號：", "")
        If str = "" Or Len(Trim(str)) = 0 Then
            ans_harborrepair = MsgBox("未輸入資料，是否結束？", MsgBoxStyle.YesNo +
        MsgBoxStyle.Question, "結束詢問")
            If ans_harborrepair <> MsgBoxResult.Yes Then '按下NO
            Else
                Exit Sub
            End If
        End If
        ' Empty input answered with No gives Val of empty text, which is 0, so file
        ' Mapname_0.layout is used.
        layoutline_renew = Val(str)
        str = CStr(layoutline_renew)
        fname6 = (Mapname + "_" + str + ".layout")
        ' Output mode empties the chosen file, so the whole line is entered again from point 1.
        ' The old points in x_layout and the count in layout_dki are overwritten index by index as
        ' new points are stored.
        FileOpen(2, fname6, OpenMode.Output)
        dki = 0
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")

    End Sub
End Class
