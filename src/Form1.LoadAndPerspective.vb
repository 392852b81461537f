' Holds the form's terrain view code. Button1_Click loads the chart image and sets Mapname. It
' then either sets up a new grid (sizes, zeroed line counts, DataSave) or reads each grid node's
' depth from Mapname.grid. Perspective relies on Mapname being set first. It reads each layout
' polyline from Mapname_i.layout, rotates and projects every point to picture-box coordinates, and
' joins consecutive points with black lines. Form1_Load clears the drawing surface once at
' start-up.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public fname2 As String

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g = PictureBox1.CreateGraphics()
        g.Clear(PictureBox1.BackColor)
    End Sub
    Private Sub Bt_perspective_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bt_perspective.Click
        Perspective()
    End Sub
    Private Sub Perspective()
        TerrianGenData()
        g.Clear(PictureBox1.BackColor)
        Le = Double.Parse(Lee.Text)
        Ls = Double.Parse(Lss.Text)
        Dim Ns As Integer = 1000
        theta = Double.Parse(Thetaa.Text)
        ' Angles are typed in degrees, so 30 becomes π/6 before the sines and cosines are taken.
        theta = Math.PI * theta / 180.0
        phi = Double.Parse(Phii.Text)
        phi = Math.PI * phi / 180.0
        Sx0 = 0 : Sy0 = 0
        SinTheta = Math.Sin(theta) : SinPhi = Math.Sin(phi) : CosTheta = Math.Cos(theta) : CosPhi = Math.Cos(phi)
        STheta = Math.Sin(-theta) : CTheta = Math.Cos(-theta) ' 逆時針轉需以負角度旋轉
        ' The point arrays hold up to 100 polylines of up to 1000 points each, so layoutline and
        ' layout_dki must stay within those bounds.
        Dim ThetaPix(100, Ns) As Double, PhiPix(100, Ns) As Double, xp(Ns) As Double, yp(Ns) As Double
        pen.Width = 3 : pen.Color = Color.Black

        If layoutline Then
            'For layout's all point
            For i = 1 To layoutline
                str = i : fname6 = Mapname & "_" & str & ".layout"
                FileOpen(2, fname6, OpenMode.Input)
                For dki = 1 To layout_dki(i)
                    ' Each layout line holds comma-separated x,y,z values; Val turns a missing or
                    ' non-numeric field into 0.
                    str = LineInput(2) : substr = Split(str, ",")
                    x_layout(i, dki) = Val(substr(0))
                    y_layout(i, dki) = Val(substr(1))
                    z_layout(i, dki) = Val(substr(2))
                Next dki : FileClose(2)
            Next i
            For ix = 1 To layoutline
                For dki = 1 To layout_dki(ix)
                    ' x is negated and z is scaled by ratio1 before rotation.
                    x1 = -x_layout(ix, dki) : y1 = y_layout(ix, dki) : z1 = z_layout(ix, dki) * ratio1   ' 俯視為正
                    xx = x1 * CTheta - y1 * STheta ' 逆時針轉負角度
                    yy = x1 * STheta + y1 * CTheta
                    ' Rotates into view axes by theta and phi; Le is added to Ze, and the screen
                    ' position is Ls times Xe or Ye divided by Ze.
                    Xe = -xx * SinTheta + yy * CosTheta
                    Ye = -xx * CosTheta * CosPhi - yy * SinTheta * CosPhi + z1 * SinPhi
                    Ze = -xx * CosTheta * SinPhi - yy * SinTheta * SinPhi - z1 * CosPhi + Le
                    ' PictureBox Coordinate
                    Sx = Sx0 + Ls * Xe / Ze : Sy = Sy0 - Ls * Ye / Ze
                    ThetaPix(ix, dki) = Sx : PhiPix(ix, dki) = Sy
                Next dki
            Next ix
            For ix = 1 To layoutline
                ' Starts at the second point, so a polyline with one point draws nothing.
                For dki = 2 To layout_dki(ix)
                    xx1 = ThetaPix(ix, dki - 1) : yy1 = PhiPix(ix, dki - 1)
                    xx2 = ThetaPix(ix, dki) : yy2 = PhiPix(ix, dki)
                    g.DrawLine(pen, xx1, yy1, xx2, yy2)
                Next dki
            Next ix
        End If
        ' Resets the pen after the layout lines are drawn.
        pen.Color = Color.LightGreen : pen.Width = 1
        dot = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FileName = Fname.Text : PictureBox1.Image = Image.FromFile(FileName)
        Mapname = Map.Text
        Dirname = Folder.Text : My.Computer.FileSystem.CreateDirectory(Dirname)
        xc = 0 : yc = 0 : dki = 0
        str1 = InputBox("是：1 否：0", "新案第1次資料建立？", 0)
        If str1 = "" Or Len(Trim(str1)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then Exit Sub
        End If
        ' An empty answer whose exit prompt is refused gives Val 0, so it also lands here.
        If Val(str1) = 0 Then TerrianGenData()
        If Val(str1) = 1 Then
            x_length = Double.Parse(Xlength.Text)
            y_length = Double.Parse(Ylength.Text)
            crtx = Integer.Parse(ScreenX.Text)
            crty = Integer.Parse(ScreenY.Text)
            Xscale = x_length / crtx
            Yscale = y_length / crty
            NyGrid = Integer.Parse(GridY.Text)
            ' Example: crty 600, NyGrid 31 gives dyGrid 20. A 2:1 chart gives dxGrid 40, and crtx
            ' 810 gives NxGrid 810\40+1=21. dxGrid is then recomputed as 810/20=40.5, so the
            ' columns span the full width.
            dyGrid = crty / (NyGrid - 1)
            dxGrid = dyGrid * (x_length / y_length)
            NxGrid = crtx \ dxGrid + 1
            dxGrid = crtx / (NxGrid - 1)
            ReDim Depth(NxGrid, NyGrid)
            contourline = 0
            layoutline = 0
            ' Line counts are zeroed before DataSave so a new case starts with no layout, quay or
            ' contour points.
            For i = 1 To 10 : layout_dki(i) = 0 : quaynode_dki(i) = 0 : Next i
            For i = 1 To 100 : contour_dki(i) = 0 : Next i
            DataSave()
        End If
        '"建立了？ 1：即可直接使用海圖  尚未建立記得要建立 ： 0"
        str = InputBox("建立了？ 1：即可直接使用海圖  尚未建立記得要建立 ： 0", "網格水深建立了？", 1)
        If str = "" Or Len(Trim(str)) = 0 Then
            If MsgBox("未輸入資料，是否結束？", vbQuestion + vbYesNo, "結束詢問") = vbYes Then Exit Sub
        End If
        If Val(str) = 1 Then
            TerrianGenData()
            ReDim Depth(NxGrid, NyGrid)
            fname2 = Mapname & ".grid"
            FileOpen(2, fname2, OpenMode.Input)
            ' The grid file is read with iy varying fastest, taking the third field of each line
            ' as depth.
            For ix = 1 To NxGrid
                For iy = 1 To NyGrid
                    str = LineInput(2)
                    substr = Split(str, ",")
                    Depth(ix, iy) = Val(substr(2))
                Next
            Next : FileClose(2)
        End If
    End Sub

End Class
