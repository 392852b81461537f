' Lets the user start, append or rebuild a contour line file, build quay boundary nodes and quay
' depths from a layout line, and then record the chart's sizes and counts. The three contour
' handlers follow one pattern. Each calls TerrianGenData, redraws the light grey grid, asks for a
' contour number and a depth into D, opens file number 2 for output under Mapname and resets dki
' to 0 before mouse entry begins. QuayNode and QuayDepth read a .layout file into the layout
' arrays and walk its segments, inserting evenly spaced points. They write the result and then
' call DataSave, which rewrites Mapname.chart from the shared size and count fields.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Contour_new_Click(sender As Object, e As EventArgs) Handles Contour_new.Click
        proce_num = 4
        procedure = 1
        TerrianGenData()
        pen.Color = Color.LightGray
        pen.Width = 1
        ' Spreads NxGrid vertical lines evenly across crtx pixels, so the first sits at 0 and the
        ' last at crtx; with NxGrid = 5 and crtx = 400 they fall at 0, 100, 200, 300 and 400.
        For ix = 0 To NxGrid - 1
            xi = CInt(ix * crtx / (NxGrid - 1))
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = CInt(iy * crty / (NyGrid - 1))
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy

        ' The count is raised before the depth prompt, so cancelling at that prompt must take it
        ' back down.
        contourline += 1
        tb_contourline.Text = contourline

        D = InputBox("輸入等深線值水深：", "等深線值輸入")
        ' Answering No here does not ask again; the handler goes on with whatever D holds.
        If D = "" Or Len(Trim(D)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                contourline -= 1
                Exit Sub
            End If
        End If

        str = contourline
        fname8 = Mapname & "_" & str & ".contour"
        ' File number 2 is opened for output and is not closed in this handler; it stays open
        ' after the handler returns.
        FileOpen(2, fname8, OpenMode.Output)
        Harbornew.Enabled = False
        [Any].Enabled = False
        Contour_new.Enabled = True
        Endd.Enabled = True
        All_end.Enabled = False

        ' dki is reset to 0 so the points entered next with the mouse are counted from the start
        ' of the new line.
        dki = 0
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")

        '等深線資料一筆一筆建立，不在一次全部輸入完或離開
    End Sub
    Private Sub Contour_append_Click(sender As Object, e As EventArgs) Handles Contour_append.Click

        proce_num = 5
        procedure = 1
        TerrianGenData()
        pen.Color = Color.LightGray
        pen.Width = 1
        For ix = 0 To NxGrid - 1
            xi = CInt(ix * crtx / (NxGrid - 1))
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = CInt(iy * crty / (NyGrid - 1))
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy

        MessageBox.Show("選定:欲追加等深線")
        ' The number typed is stored in contourline_append, but the file name below comes from the
        ' raised contourline instead.
        str = InputBox("從資料夾或海圖覓得最終等深線檔contour編號(最終編號 + 1)：", "輸入追加等深線檔編號")
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                Exit Sub
            End If
        End If
        ' The file, the points and the count all take the next contour number, which the typed
        ' number is asked to be.
        contourline_append = Val(str)

        contourline += 1
        tb_contourline.Text = contourline

        D = InputBox("輸入等深線值水深：", "等深線值輸入")
        If D = "" Or Len(Trim(D)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                contourline -= 1
                Exit Sub
            End If
        End If
        str = contourline
        fname6 = Mapname & "_" & str & ".contour"
        FileOpen(2, fname6, OpenMode.Output)

        dki = 0
        ' The append button is hidden after one use in this handler.
        Contour_append.Visible = False
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")

    End Sub

    Private Sub Contour_repair_Click(sender As Object, e As EventArgs) Handles Contour_repair.Click

        proce_num = 6
        procedure = 1
        TerrianGenData()

        'labeling chart's contourline value
        tb_contourline.Text = contourline

        pen.Color = Color.LightGray
        pen.Width = 1
        For ix = 0 To NxGrid - 1
            xi = CInt(ix * crtx / (NxGrid - 1))
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = CInt(iy * crty / (NyGrid - 1))
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy

        MessageBox.Show("選定:重新建立第n條等深線")
        ' Unlike the other two contour handlers, contourline is not raised here, because an
        ' existing numbered line is rebuilt.
        str = InputBox("從資料夾或海圖覓得欲重新建立等深線檔contour編號：", "輸入欲修正等深線檔編號")
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                Exit Sub
            End If
        End If
        contourline_renew = Val(str)

        D = InputBox("輸入等深線值水深：", "等深線值輸入")
        If D = "" Or Len(Trim(D)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                Exit Sub
            End If
        End If
        str = contourline_renew
        fname6 = Mapname & "_" & str & ".contour"
        ' OpenMode.Output truncates the existing file with this number, so its old points are lost
        ' once it opens.
        FileOpen(2, fname6, OpenMode.Output)

        dki = 0
        MessageBox.Show("在滑鼠區任意位置按滑鼠右鍵，啓動滑鼠鍵入功能")

    End Sub
    Private Sub quayNode_Click(sender As Object, e As EventArgs) Handles tb_quayNode.Click
        QuayNode()
    End Sub
    Private Sub QuayNode()

        MessageBox.Show("開始執行自動建置港形邊界節點")

        TerrianGenData()
        pen.Color = Color.LightGray
        pen.Width = 1
        For ix = 0 To NxGrid - 1
            xi = CInt(ix * crtx / (NxGrid - 1))
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = CInt(iy * crty / (NyGrid - 1))
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy
160:
        ' Answering No to the empty-input question jumps back to this prompt through label 160, so
        ' the loop only leaves with a number or with Yes.
        str = InputBox("輸入港形線檔編號(原港形=1)", "選定港形線設定碼頭邊界點：", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                Exit Sub
            Else
                GoTo 160
            End If
        End If
        Dim ilayoutnum As Integer
        Dim xx, yy As Integer
        Dim xx1, yy1 As Integer
        Dim zz As Double
        Dim zz1 As Double
        Dim x1, y1 As Double
        Dim z1 As Double
        Dim pnj As Integer

        ilayoutnum = CInt(Val(str))

        fname5 = Mapname & "_" & str & ".layout"
        ' The layout file is read line by line as "x,y,z"; the loop trusts layout_dki for the line
        ' count, so the file must hold at least that many lines.
        FileOpen(5, fname5, OpenMode.Input)
        For i = 1 To layout_dki(ilayoutnum)
            str = LineInput(5)
            substr = Split(str, ",")
            x_layout(ilayoutnum, i) = CInt(Val(substr(0)))
            y_layout(ilayoutnum, i) = CInt(Val(substr(1)))
            z_layout(ilayoutnum, i) = Val(substr(2))
        Next i
        FileClose(5)

        pen.Color = Color.Red
        brush.Color = Color.Black
        pen.Width = 2
        dot = 5
        ' The first layout point is always copied as node 1, and dki counts the nodes written so
        ' far.
        x_quaynode(ilayoutnum, 1) = x_layout(ilayoutnum, 1)
        y_quaynode(ilayoutnum, 1) = y_layout(ilayoutnum, 1)
        z_quaynode(ilayoutnum, 1) = z_layout(ilayoutnum, 1)
        dki = 1
        ' Each pass handles the segment from point i to point i + 1, adding its inner nodes and
        ' then its end point, so the ends are never duplicated.
        For i = 1 To layout_dki(ilayoutnum) - 1
            xx = x_layout(ilayoutnum, i)
            yy = y_layout(ilayoutnum, i)
            zz = z_layout(ilayoutnum, i)
            xx1 = x_layout(ilayoutnum, i + 1)
            yy1 = y_layout(ilayoutnum, i + 1)
            zz1 = z_layout(ilayoutnum, i + 1)
            g.DrawLine(pen, xx, yy, xx1, yy1)
            g.FillEllipse(brush, xx, yy, dot, dot)
159:
            str = InputBox("該區間欲增加邊界節點數", "本區間是否加入邊界節點？ 否：輸入 0，是：輸入該區間欲增加邊界節點數？：")
            If str = "" Or Len(Trim(str)) = 0 Then
                If MsgBox("未輸入資料是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                    Exit Sub
                Else
                    GoTo 159
                End If
            End If
            pnj = CInt(Val(str))
            ' With 0, only the segment's end point is added, and dki rises by 1.
            If pnj = 0 Then
                dki += 1
                x_quaynode(ilayoutnum, dki) = x_layout(ilayoutnum, i + 1)
                y_quaynode(ilayoutnum, dki) = y_layout(ilayoutnum, i + 1)
                z_quaynode(ilayoutnum, dki) = z_layout(ilayoutnum, i + 1)
                xx = x_quaynode(ilayoutnum, dki)
                yy = y_quaynode(ilayoutnum, dki)
                g.FillEllipse(brush, xx, yy, dot, dot)
            End If
            If pnj <> 0 Then
                ' The segment is split into pnj + 1 equal steps. From (10,20,z 3) to (40,50,z 6)
                ' with pnj = 2 the steps are 10, 10 and 1, giving nodes (20,30,4) and (30,40,5)
                ' and then the end (40,50,6).
                x1 = (xx1 - xx) / (pnj + 1)
                y1 = (yy1 - yy) / (pnj + 1)
                z1 = (zz1 - zz) / (pnj + 1)
                For j = 1 To pnj
                    dki += 1
                    ' Node coordinates are rounded to whole pixels with CInt, while depth keeps
                    ' its fraction.
                    x_quaynode(ilayoutnum, dki) = CInt(x_layout(ilayoutnum, i) + x1 * j)
                    y_quaynode(ilayoutnum, dki) = CInt(y_layout(ilayoutnum, i) + y1 * j)
                    z_quaynode(ilayoutnum, dki) = z_layout(ilayoutnum, i) + z1 * j
                    xx = x_quaynode(ilayoutnum, dki)
                    yy = y_quaynode(ilayoutnum, dki)
                    g.FillEllipse(brush, xx, yy, dot, dot)
                Next j
                ' After the inner nodes the real end point is appended, so each segment adds pnj +
                ' 1 nodes.
                dki += 1
                x_quaynode(ilayoutnum, dki) = x_layout(ilayoutnum, i + 1)
                y_quaynode(ilayoutnum, dki) = y_layout(ilayoutnum, i + 1)
                z_quaynode(ilayoutnum, dki) = z_layout(ilayoutnum, i + 1)
                xx = x_quaynode(ilayoutnum, dki)
                yy = y_quaynode(ilayoutnum, dki)
                g.FillEllipse(brush, xx, yy, dot, dot)
            End If
            ' Shows the running node total after each segment.
            tb_number.Text = dki
        Next i
        ' The total node count is 1 plus the sum of pnj + 1 over all segments; DataSave writes it
        ' to the chart as quaynode_dki.
        quaynode_dki(ilayoutnum) = dki

        Dim xxx, yyy As Integer
        Dim zzz As Double

        str = CStr(ilayoutnum)
        fname6 = Mapname & "_" & str & ".quaynode"
        FileOpen(6, fname6, OpenMode.Output)
        For i = 1 To dki
            xxx = x_quaynode(ilayoutnum, i)
            yyy = y_quaynode(ilayoutnum, i)
            zzz = z_quaynode(ilayoutnum, i)

            ' Each line is "x,y,z,index" with a 1-based index.
            PrintLine(6, CStr(xxx) & "," & CStr(yyy) & "," & CStr(zzz) & "," & CStr(i))
        Next i
        FileClose(6)
        ' The chart is rewritten after the node file is closed, so it carries the new
        ' quaynode_dki.
        DataSave()

        MessageBox.Show("港形邊界節點建置完成")

    End Sub

    Private Sub quayDepth_Click(sender As Object, e As EventArgs) Handles tb_quayDepth.Click
        QuayDepth()
    End Sub
    Private Sub QuayDepth()
        MessageBox.Show("開始執行自動建置碼頭水深")

        TerrianGenData()
        pen.Color = Color.LightGray
        pen.Width = 1
        For ix = 0 To NxGrid - 1
            xi = CInt(ix * crtx / (NxGrid - 1))
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = CInt(iy * crty / (NyGrid - 1))
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy

240:
        str = InputBox("輸入港形線檔編號(原港形=1)", "選定港形線設定碼頭邊界水深：", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                Exit Sub
            Else
                GoTo 240
            End If
        End If
        Dim ilayoutnum As Integer
        Dim xx, yy As Integer
        Dim xx1, yy1 As Integer
        Dim zz As Double
        Dim zz1 As Double
        Dim x1, y1 As Double
        Dim z1 As Double
        Dim pnj As Integer

        ilayoutnum = CInt(Val(str))

        fname5 = Mapname & "_" & str & ".layout"
        FileOpen(5, fname5, OpenMode.Input)
        For i = 1 To layout_dki(ilayoutnum)
            str = LineInput(5)
            substr = Split(str, ",")
            x_layout(ilayoutnum, i) = CInt(Val(substr(0)))
            y_layout(ilayoutnum, i) = CInt(Val(substr(1)))
            z_layout(ilayoutnum, i) = Val(substr(2))
        Next i
        FileClose(5)

        pen.Color = Color.Red
        brush.Color = Color.Black
        pen.Width = 2
        dot = 5
        ' The same segment walk as QuayNode, but the result goes into the quaydepth arrays and
        ' later into contour slot 0.
        x_quaydepth(ilayoutnum, 1) = x_layout(ilayoutnum, 1)
        y_quaydepth(ilayoutnum, 1) = y_layout(ilayoutnum, 1)
        z_quaydepth(ilayoutnum, 1) = z_layout(ilayoutnum, 1)
        dki = 1
        For i = 1 To layout_dki(ilayoutnum) - 1
            xx = x_layout(ilayoutnum, i)
            yy = y_layout(ilayoutnum, i)
            zz = z_layout(ilayoutnum, i)
            xx1 = x_layout(ilayoutnum, i + 1)
            yy1 = y_layout(ilayoutnum, i + 1)
            zz1 = z_layout(ilayoutnum, i + 1)
            g.DrawLine(pen, xx, yy, xx1, yy1)
            g.FillEllipse(brush, xx, yy, dot, dot)
239:
            str = InputBox("該區間欲增加邊界節點數", "本區間是否加入邊界節點？ 否：輸入 0，是：輸入該區間欲增加邊界節點數？：")
            If str = "" Or Len(Trim(str)) = 0 Then
                If MsgBox("未輸入資料是否結束？", vbYesNo + vbQuestion, "結束詢問") = vbYes Then
                    Exit Sub
                Else
                    GoTo 239
                End If
            End If
            pnj = CInt(Val(str))
            If pnj = 0 Then
                dki += 1
                x_quaydepth(ilayoutnum, dki) = x_layout(ilayoutnum, i + 1)
                y_quaydepth(ilayoutnum, dki) = y_layout(ilayoutnum, i + 1)
                z_quaydepth(ilayoutnum, dki) = z_layout(ilayoutnum, i + 1)
                xx = x_quaydepth(ilayoutnum, dki)
                yy = y_quaydepth(ilayoutnum, dki)
                g.FillEllipse(brush, xx, yy, dot, dot)
            End If
            If pnj <> 0 Then
                x1 = (xx1 - xx) / (pnj + 1)
                y1 = (yy1 - yy) / (pnj + 1)
                z1 = (zz1 - zz) / (pnj + 1)
                For j = 1 To pnj
                    dki += 1
                    x_quaydepth(ilayoutnum, dki) = CInt(x_layout(ilayoutnum, i) + x1 * j)
                    y_quaydepth(ilayoutnum, dki) = CInt(y_layout(ilayoutnum, i) + y1 * j)
                    z_quaydepth(ilayoutnum, dki) = z_layout(ilayoutnum, i) + z1 * j
                    xx = x_quaydepth(ilayoutnum, dki)
                    yy = y_quaydepth(ilayoutnum, dki)
                    g.FillEllipse(brush, xx, yy, dot, dot)
                Next j
                dki += 1
                x_quaydepth(ilayoutnum, dki) = x_layout(ilayoutnum, i + 1)
                y_quaydepth(ilayoutnum, dki) = y_layout(ilayoutnum, i + 1)
                z_quaydepth(ilayoutnum, dki) = z_layout(ilayoutnum, i + 1)
                xx = x_quaydepth(ilayoutnum, dki)
                yy = y_quaydepth(ilayoutnum, dki)
                g.FillEllipse(brush, xx, yy, dot, dot)
            End If
            tb_number.Text = dki
        Next i


        Dim xxx, yyy As Integer
        Dim zzz As Double

        ' Slot 0 lies outside the 1 to contourline range that DataSave writes, so this count is
        ' not saved to the .chart file.
        contour_dki(0) = dki
        fname6 = Mapname & "_0.contour" 'i(0)為碼頭邊界資料檔

        '新增碼頭邊界水深後的資料，存成新檔xxx.contour，不要再寫入.chart檔中
        FileOpen(6, fname6, OpenMode.Output)
        For i = 1 To dki
            xxx = x_quaydepth(ilayoutnum, i)
            yyy = y_quaydepth(ilayoutnum, i)
            zzz = z_quaydepth(ilayoutnum, i)
            ' The points are copied into contour slot 0 as well as written, so they are in memory
            ' without reading the file again.
            x_contour(0, i) = xxx
            y_contour(0, i) = yyy
            z_contour(0, i) = zzz

            ' Uses the same "x,y,z,index" line format as the quaynode file.
            PrintLine(6, CStr(xxx) & "," & CStr(yyy) & "," & CStr(zzz) & "," & CStr(i))
        Next i
        FileClose(6)
        DataSave()

        MessageBox.Show("港形水深建置完成")

    End Sub
    Private Sub DataSave()

        All_end.Visible = True

        Endd.Visible = True

        ' OpenMode.Output replaces the whole chart file on each call, so every field must be
        ' rewritten each time.
        fname1 = Mapname & ".chart"

        FileOpen(1, fname1, OpenMode.Output)

        ' Each line is "value,name", with the field name after the comma.
        PrintLine(1, CStr(x_length) & "," & "x_length")
        PrintLine(1, CStr(y_length) & "," & "y_length")
        PrintLine(1, CStr(crtx) & "," & "crtx")
        PrintLine(1, CStr(crty) & "," & "crty")
        PrintLine(1, CStr(NyGrid) & "," & "NyGrid")
        PrintLine(1, CStr(depStart) & "," & "depStart")
        PrintLine(1, CStr(layoutline) & "," & "layoutline")

        ' A nonzero layoutline counts as True. For each layout the layout counts are written
        ' first, then the quay node counts.
        If layoutline Then
            For i = 1 To layoutline
                PrintLine(1, CStr(layout_dki(i)) & "," & "layout_dki(" & CStr(i) & ")")
            Next i

            For i = 1 To layoutline
                PrintLine(1, CStr(quaynode_dki(i)) & "," & "quaynode_dki(" & CStr(i) & ")")
            Next i
        End If

        PrintLine(1, CStr(contourline) & "," & "contourline")

        '等深線
        If contourline Then
            ' Contour counts are written from index 1, so slot 0 never reaches the chart.
            For i = 1 To contourline
                PrintLine(1, CStr(contour_dki(i)) & "," & "contour_dki(" & CStr(i) & ")")
            Next i
        End If

        FileClose(1)

    End Sub
End Class
