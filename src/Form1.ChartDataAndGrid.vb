' Builds a depth grid for a chart from digitized contour lines and draws each stage on the form's
' graphics surface `g`. PlotContour loads the chart image, reads the chart settings through
' TerrianGenData, and reads every layout and contour polyline file into shared arrays while
' drawing them. Grid_Click then sizes Depth, sets the first two columns to a depth the user
' enters, fills the remaining nodes by inverse-distance weighting of contour points, and writes
' Mapname.grid. Any_Click loads that file back into Depth, and AnyDepth interpolates a depth
' between nodes. All of these share form-level fields, so the contour arrays must be filled by
' PlotContour before any interpolation uses them.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads Mapname.chart one line per value and keeps only the first comma field of each line.
    ''' The file must follow this order: chart x and y lengths, screen width and height, NyGrid,
    ''' start depth, layout count, one end number per layout, one quay-node value per layout,
    ''' contour count, and one point count per contour.
    ''' </summary>
    Private Sub TerrianGenData()

        fname1 = Mapname + ".chart"

        FileOpen(1, fname1, OpenMode.Input)

        str = LineInput(1) : substr = Split(str, ",") : x_length = Val(substr(0))    '海圖長度
        str = LineInput(1) : substr = Split(str, ",") : y_length = Val(substr(0))    '海圖寬度
        str = LineInput(1) : substr = Split(str, ",") : crtx = Val(substr(0)) 'CRT長度
        str = LineInput(1) : substr = Split(str, ",") : crty = Val(substr(0)) 'CRT寬度
        str = LineInput(1) : substr = Split(str, ",") : NyGrid = Val(substr(0)) '隔數
        str = LineInput(1) : substr = Split(str, ",") : depStart = Val(substr(0)) '起點地形深度
        str = LineInput(1) : substr = Split(str, ",") : layoutline = Val(substr(0))    '護岸數
        ' All layout end numbers come first as one block, then all quay-node values as a second
        ' block, both indexed from 1.
        If layoutline <> 0 Then
            For i = 1 To layoutline
                str = LineInput(1) : substr = Split(str, ",") : layout_dki(i) = Val(substr(0))  '護岸終止NO.
            Next i
            For i = 1 To layoutline
                str = LineInput(1) : substr = Split(str, ",") : quaynode_dki(i) = Val(substr(0))
            Next i
        End If
        str = LineInput(1) : substr = Split(str, ",") : contourline = Val(substr(0))
        If contourline <> 0 Then
            For i = 1 To contourline
                str = LineInput(1) : substr = Split(str, ",") : contour_dki(i) = Val(substr(0))    '等深線終止NO.
            Next i
        End If
        FileClose(1)

        ' dyGrid splits crty into NyGrid-1 intervals, so NyGrid must exceed 1. dxGrid keeps the
        ' chart's x/y proportion, and NxGrid counts how many such cells fit across crtx. dxGrid is
        ' then recomputed so NxGrid-1 intervals span crtx exactly. Example: crty 400 and NyGrid 21
        ' give dyGrid 20; lengths 1500 by 1000 give dxGrid 30; crtx 610 gives 610\30 = 20, so
        ' NxGrid is 21 and dxGrid becomes 30.5. `\` rounds both operands to whole numbers before
        ' dividing.
        dyGrid = crty / (NyGrid - 1)    'CRTの網座標尺度
        dxGrid = dyGrid * (x_length / y_length)
        NxGrid = (crtx \ dxGrid) + 1
        dxGrid = crtx / (NxGrid - 1)

        GridY.Text = NyGrid
        GridX.Text = NxGrid
        Xlength.Text = x_length
        Ylength.Text = y_length
        ScreenX.Text = crtx
        ScreenY.Text = crty

        tb_depStart.Text = depStart
        tb_layoutline.Text = layoutline
        tb_contourline.Text = contourline

    End Sub
    Private Sub Grid_Click(sender As Object, e As EventArgs) Handles Grid.Click

        Dim d_i As Integer

        PlotContour()
        ' Reads the chart file again, so the grid counts start from the saved values before any
        ' change is offered.
        TerrianGenData()

        ' An empty answer followed by No, or any answer other than 1, keeps the grid from the
        ' chart file.
        str = InputBox("是否變更網格間隔？", "是：1 不是：0", 0)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        Else
            If Val(str) = 1 Then
                str = InputBox("輸入NyGrid值：", "NyGrid值輸入", "")
                If str = "" Or Len(Trim(str)) = 0 Then
                    If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                        Exit Sub  '操作を終了する
                    End If
                End If
                ' If the answer was empty and the user chose to continue, the old NyGrid is kept.
                If Len(Trim(str)) <> 0 Then NyGrid = Val(str)
                dyGrid = crty / (NyGrid - 1)    'CRTの網座標尺度
                dxGrid = dyGrid * (x_length / y_length)
                NxGrid = (crtx \ dxGrid) + 1
                dxGrid = crtx / (NxGrid - 1)
                GridY.Text = NyGrid
                GridX.Text = NxGrid
                DataSave()
                PlotContour()
            End If
        End If

        ' ReDim discards all earlier depths. The value 1000 marks a node that has no depth yet; it
        ' cannot be mistaken for a real depth, because real depths are stored as negative values.
        ' Nodes use indices 1 to NxGrid and 1 to NyGrid.
        ReDim Depth(NxGrid, NyGrid)    '地形深度配列

        For ix = 0 To NxGrid
            For iy = 0 To NyGrid
                Depth(ix, iy) = 1000
            Next iy
        Next ix
        ' Uses the same spacing as TerrianGenData, so node positions line up with the grid lines
        ' drawn below.
        dyGrid = crty / (NyGrid - 1)    'CRTの網座標尺度
        dxGrid = crtx / (NxGrid - 1)

        Harbornew.Enabled = False
        Any.Enabled = True
        Contour_new.Enabled = False
        Endd.Enabled = True
        All_end.Enabled = True
        Grid.Enabled = True

        pen.Color = Drawing.Color.LightGray
        pen.Width = 1.0F
        For ix = 0 To NxGrid - 1
            xi = ix * crtx / (NxGrid - 1)
            g.DrawLine(pen, xi, 0, xi, crty)
        Next ix
        For iy = 0 To NyGrid - 1
            yi = iy * crty / (NyGrid - 1)
            g.DrawLine(pen, 0, yi, crtx, yi)
        Next iy


        pen.Color = Drawing.Color.Blue
        pen.Width = 1.0F
        ' If the answer is empty and the user continues, Val gives 0 and the start columns get
        ' depth 0.
        D = InputBox("輸入起始區水深：", "水深輸入", "")
        If D = "" Or Len(Trim(D)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        End If

        ' The sign is flipped so that depths below water are negative, matching zz = -z_contour in
        ' the interpolation.
        dep = -Val(D)
        depStart = dep
        d_i = 2
        ' Columns 1 and 2 are fixed at the start depth and marked green; interpolation begins at
        ' column 3.
        For ix = 1 To d_i
            xi = (ix - 1) * dxGrid
            For iy = 1 To NyGrid
                yi = (iy - 1) * dyGrid
                xc = xi
                yc = yi
                dot = 3
                brush.Color = System.Drawing.Color.Green
                g.FillEllipse(brush, xc, yc, dot, dot)
                Depth(ix, iy) = dep

                ' Writes the depth label once, in column 1 at the middle row: with NyGrid 21 this
                ' is row 10.
                If ix = 1 And iy = (NyGrid - 1) \ 2 Then    '1列の水深値を書く
                    g.DrawString(D, myfont, brush, xi, yi)
                End If
            Next iy
        Next ix

        ratio = InputBox("內插距離倍率隨等深線疏密及網格間距大小而異宜試錯決定", "倍率(0.1～3) ", 0.2)
        If ratio = "" Or Len(Trim(ratio)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        End If

        distance = Val(ratio)
        ' The search radius is the cell diagonal times the multiplier. Example: dxGrid 30 and
        ' dyGrid 20 give a diagonal of 36.06, so a multiplier of 0.2 gives about 7.2 pixels. An
        ' empty answer gives 0; because a zero distance becomes 1e-9, no point then passes, and
        ' every node goes to the widening search.
        indexD = Math.Sqrt(dxGrid * dxGrid + dyGrid * dyGrid) * distance

        str = InputBox("判斷終止基準的內插距離倍率，隨等深線疏密及網格間距大小而異宜試錯決定", "終止內插基準倍率", 2.0)

        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        End If
        ' cutoff caps the multiplier in the widening search. With 0, for example from an empty
        ' answer, that loop never runs and the node keeps 1000.
        cutoff = Val(str)


        For ix = d_i + 1 To NxGrid
            xi = (ix - 1) * dxGrid
            For iy = 1 To NyGrid
                yi = (iy - 1) * dyGrid
                xc = xi
                yc = yi
                c1 = 0
                c2 = 0
                dkii = 0
                ' Reads the contour arrays that PlotContour filled; contour_dki gives the number
                ' of points in each contour.
                For i = 0 To contourline
                    For dki = 1 To contour_dki(i)
                        xx = x_contour(i, dki)
                        yy = y_contour(i, dki)
                        zz = -z_contour(i, dki)
                        ' Inverse-distance weighting: each point within indexD adds its depth
                        ' divided by its distance to c1 and 1/distance to c2, and the node depth
                        ' is c1/c2. Example: points at distances 2 and 6 with depths -5 and -10
                        ' give (-2.5 - 1.667) / (0.5 + 0.167) = -6.25.
                        dis = Math.Sqrt((xx - xc) * (xx - xc) + (yy - yc) * (yy - yc))
                        ' A point on the node gets a tiny distance, so its depth outweighs the rest.
                        If dis = 0 Then dis = 0.000000001
                        If dis <= indexD Then
                            dkii += 1
                            c1 += zz / dis
                            c2 += 1 / dis
                        End If
                    Next dki
                Next i
                ' A red dot marks a node whose depth was found at the base radius.
                If dkii <> 0 Then
                    dep = c1 / c2
                    dot = 3
                    brush.Color = System.Drawing.Color.Red
                    g.FillEllipse(brush, xc, yc, dot, dot)
                End If

                ' With no point in range, the radius grows by 0.1 of the diagonal per pass until a
                ' point is found or distance reaches cutoff. If none is found, dep keeps the 1000
                ' placed in Depth above.
                If dkii = 0 Then
                    ' The search starts from the stored 1000, so a node where no pass finds a
                    ' point keeps that value.
                    dep = Depth(ix, iy)
                    Do While distance < cutoff
                        distance += 0.1
                        indexD = Math.Sqrt(dxGrid * dxGrid + dyGrid * dyGrid) * distance
                        c1 = 0
                        c2 = 0
                        dkiii = 0
                        For i = 0 To contourline
                            For dki = 1 To contour_dki(i)
                                xx = x_contour(i, dki)
                                yy = y_contour(i, dki)
                                zz = -z_contour(i, dki)
                                dis = Math.Sqrt((xx - xc) * (xx - xc) + (yy - yc) * (yy - yc))

                                If dis = 0 Then dis = 0.000000001
                                If dis <= indexD Then
                                    dkiii += 1
                                    c1 += zz / dis
                                    c2 += 1 / dis
                                End If
                            Next dki
                        Next i
                        If dkiii <> 0 Then
                            dep = c1 / c2
                            dot = 3
                            brush.Color = System.Drawing.Color.Blue
                            g.FillEllipse(brush, xc, yc, dot, dot)
                            Exit Do

                        End If

                        ' A brown dot is drawn on each pass that finds no point.
                        If dkiii = 0 Then
                            dot = 3
                            brush.Color = System.Drawing.Color.Brown
                            g.FillEllipse(brush, xc, yc, dot, dot)
                            dep = Depth(ix, iy)
                        End If
                    Loop    '↑直到条件连距离超过为设定值 倍率を増加してD 値を求める

                    ' Restores the base multiplier. Without this step, every later node would
                    ' start its search from the enlarged radius.
                    distance = Val(ratio)
                    Depth(ix, iy) = dep

                    ' A black dot marks every node that went through the widened search, at the
                    ' same spot and size as its blue or brown dot.
                    dot = 3
                    brush.Color = System.Drawing.Color.Black
                    g.FillEllipse(brush, xc, yc, dot, dot)

                End If  '←if dkii=0

                ' Shows the node indices and depth in text boxes as progress.
                Depth(ix, iy) = dep
                CooriX.Text = Format(ix, "###0")
                CooriY.Text = Format(iy, "###0")
                WaterDepth.Text = Format(dep, "####.##")
            Next iy
        Next ix

        ' Writes one line per node, ix outer and iy inner, as "ix,iy,depth,GridDepth" with two
        ' decimals; Any_Click reads the lines back in this same order.
        fname2 = Mapname + ".grid"
        FileOpen(2, fname2, OpenMode.Output)
        For ix = 1 To NxGrid
            For iy = 1 To NyGrid
                D = Format(Depth(ix, iy), "0.00")
                PrintLine(2, ix & "," & iy & "," & D & "," & "GridDepth")
            Next iy
        Next ix
        FileClose(2)

    End Sub

    ''' <summary>
    ''' Fills Depth from the third field of each line in the grid file. NxGrid and NyGrid from the
    ''' chart must equal the counts used when the grid was written, because reading follows that
    ''' same order and count. Depth is not resized here, so it must already have room for NxGrid by
    ''' NyGrid.
    ''' </summary>
    Private Sub Any_Click(sender As Object, e As EventArgs) Handles Any.Click

        proce_num = 10


        Harbornew.Enabled = False
        Any.Enabled = True
        Contour_new.Enabled = False
        Endd.Enabled = True
        All_end.Enabled = False

        TerrianGenData()  'ファイルからデータ読み込み

        fname2 = Mapname + ".grid"
        FileOpen(2, fname2, OpenMode.Input)
        For ix = 1 To NxGrid
            For iy = 1 To NyGrid
                str = LineInput(2) : substr = Split(str, ",") : Depth(ix, iy) = Val(substr(2))
            Next iy
        Next ix
        FileClose(2)

    End Sub

    ''' <summary>
    ''' Takes a screen point in pixels, finds its 1-based cell (i, j) and the fractions tx and ty
    ''' inside that cell, and interpolates between the cell's corner nodes. The result is stored as
    ''' formatted text in depth_xy. x1 and y1 are scaled by Xscale and Yscale but are not used again
    ''' in this method.
    ''' </summary>
    Private Sub AnyDepth(xc As Integer, yc As Integer)

        x1 = xc * Xscale
        y1 = yc * Yscale

        ' With dxGrid = 40 and xc = 85, i = 3, xr_a = 5 and tx = 0.125.
        i = Int(xc / dxGrid) + 1
        j = Int(yc / dyGrid) + 1
        xr_a = xc - (i - 1) * dxGrid
        yr_a = yc - (j - 1) * dyGrid

        ' For coordinates of 0 or more, tx and ty fall between 0 and 1 and only the >= 0 branches
        ' run; the negative branches run only for points left of or above the origin.
        tx = xr_a / dxGrid
        ty = yr_a / dyGrid
        '※以下は、ｔx,tyを使って内挿計算
        If xr_a >= 0 Then r1 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))
        If xr_a < 0 Then r1 = Depth(i, j) + tx * (Depth(i, j) - Depth(i - 1, j))

        If yr_a >= 0 Then r2 = Depth(i, j + 1) + tx * (Depth(i + 1, j + 1) - Depth(i, j + 1))
        If yr_a < 0 Then r2 = Depth(i, j) + tx * (Depth(i + 1, j) - Depth(i, j))

        ' Blends row j and row j+1 by ty. Example: r1 = -5 and r2 = -7 with ty 0.5 give -6.
        depth_xy = Format(r1 + ty * (r2 - r1), "####.##")

    End Sub

    ''' <summary>
    ''' Loads the chart image from Fname.Text, takes Mapname from Map.Text, and reads the chart
    ''' settings. It then offers to clear the surface and to draw grid lines, and reads and draws
    ''' every layout and contour. Exiting at an early prompt skips the contour reading, so the
    ''' contour arrays keep their earlier contents.
    ''' </summary>
    Private Sub PlotContour()

        FileName = Fname.Text              '海図画像を読み込む
        PictureBox1.Image = Image.FromFile(FileName)
        Mapname = Map.Text
        TerrianGenData() 'ターミナル名からデータ読み込み

        ' Clearing happens only in the Else branch, so an empty answer followed by No leaves the
        ' surface as it is.
        str = InputBox("是否消去海圖", "是：1 否：0", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        Else
            If Val(str) = 1 Then g.Clear(SystemColors.Control)
        End If

        str = InputBox("要不要繪網格線", "要：1 不要：0", 1)

        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then
                Exit Sub  '操作を終了する
            End If
        Else
            If Val(str) = 1 Then
                pen.Color = Drawing.Color.LightGray
                pen.Width = 1.0F
                For ix = 0 To NxGrid - 1
                    xi = ix * crtx / (NxGrid - 1)
                    g.DrawLine(pen, xi, 0, xi, crty)
                Next ix
                For iy = 0 To NyGrid - 1
                    yi = iy * crty / (NyGrid - 1)
                    g.DrawLine(pen, 0, yi, crtx, yi)
                Next iy
                ' Grid numbers use a 6 pt font: column numbers go along the top edge and row
                ' numbers at x = crtx. The font is then set back to 12 pt for the contour labels
                ' and Grid_Click's start-depth label.
                myfont = New Font("Century", 6, FontStyle.Italic)
                For ix = 1 To NxGrid
                    xi = (ix - 1) * crtx / (NxGrid - 1)
                    brush.Color = System.Drawing.Color.Gray
                    g.DrawString(ix, myfont, brush, xi, 0)
                Next ix
                For iy = 1 To NyGrid
                    yi = (iy - 1) * crty / (NyGrid - 1)
                    brush.Color = System.Drawing.Color.Gray
                    g.DrawString(iy, myfont, brush, crtx, yi)
                Next iy
                myfont = New Font("Century", 12, FontStyle.Italic)
            End If
        End If

        If layoutline <> 0 Then
            pen.Width = 2.0F
            pen.Color = System.Drawing.Color.Black

            ' Each layout comes from its own file, Mapname_i.layout, with layout_dki(i) lines of
            ' x,y,z. It is drawn as a black 2-pixel polyline in screen pixels, and file 2 is
            ' closed before the next file opens.
            For i = 1 To layoutline
                str = CStr(i)

                fname6 = Mapname + "_" + str + ".layout"

                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)

                    str = LineInput(2) : substr = Split(str, ",")
                    x_layout(i, dki) = Val(substr(0))
                    y_layout(i, dki) = Val(substr(1))
                    z_layout(i, dki) = Val(substr(2))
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
            pen.Width = 1.0F
            dot = 2
            pen.Color = System.Drawing.Color.LightGreen
            ' Each contour file Mapname_i.contour gives x and y, rounded by CInt to whole pixels,
            ' and z as a Double. The contour number is written at point 2 and the depth text at
            ' point 10, so contours with fewer points get no such label.
            For i = 1 To contourline
                str = CStr(i)

                fname8 = Mapname + "_" + str + ".contour"

                FileOpen(2, fname8, OpenMode.Input)
                For dki = 1 To contour_dki(i)
                    str = LineInput(2) : substr = Split(str, ",")
                    x_contour(i, dki) = CInt(substr(0))
                    y_contour(i, dki) = CInt(substr(1))
                    z_contour(i, dki) = CDbl(substr(2))
                    D = substr(2)
                    xc = x_contour(i, dki)
                    yc = y_contour(i, dki)
                    dep = z_contour(i, dki)

                    If dki = 2 Then
                        str = CStr(i)
                        brush.Color = System.Drawing.Color.LightGray
                        g.DrawString(str, myfont, brush, xc, yc)
                    End If

                    If dki = 10 Then
                        brush.Color = System.Drawing.Color.LightBlue
                        g.DrawString(D, myfont, brush, xc, yc)
                    End If
                Next dki

                FileClose(2)

                ' Joins consecutive points into a light-green polyline.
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
