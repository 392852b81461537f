Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Windows Form 設計工具需要下列程序
    'Windows Form 設計工具可以使用下列程序進行修改
    '請不要使用程式碼編輯器進行修改
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        tb_quayNode = New Button()
        Label13 = New Label()
        Label19 = New Label()
        Label31 = New Label()
        Label30 = New Label()
        Label29 = New Label()
        Label28 = New Label()
        Bt_perspective = New Button()
        Lss = New TextBox()
        Lee = New TextBox()
        Label44 = New Label()
        Label43 = New Label()
        Phii = New TextBox()
        Thetaa = New TextBox()
        Label42 = New Label()
        Label41 = New Label()
        EndSeaMap = New Button()
        tb_depStart = New TextBox()
        Label14 = New Label()
        tb_number = New TextBox()
        Label36 = New Label()
        tb_contourline = New TextBox()
        Label35 = New Label()
        tb_layoutline = New TextBox()
        Label33 = New Label()
        Label10 = New Label()
        WaterDepth = New TextBox()
        Label18 = New Label()
        Label5 = New Label()
        Contour_repair = New System.Windows.Forms.Button()
        Contour_append = New Button()
        Harborrepair = New Button()
        Harborappend = New Button()
        Label17 = New Label()
        Folder = New TextBox()
        Plot = New Button()
        ScreenY = New TextBox()
        Label27 = New Label()
        Label26 = New Label()
        ScreenX = New TextBox()
        Label25 = New Label()
        Label24 = New Label()
        Label23 = New Label()
        Label22 = New Label()
        Label21 = New Label()
        Label20 = New Label()
        Label11 = New Label()
        Label3 = New Label()
        CooriY = New TextBox()
        CooriX = New TextBox()
        Grid = New Button()
        Any = New Button()
        All_end = New Button()
        Endd = New Button()
        Contour_new = New Button()
        Harbornew = New Button()
        GridY = New TextBox()
        GridX = New TextBox()
        Ylength = New TextBox()
        Xlength = New TextBox()
        Label16 = New Label()
        Label15 = New Label()
        Label12 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Map = New TextBox()
        Label4 = New Label()
        Fname = New TextBox()
        Button1 = New Button()
        PictureBox1 = New PictureBox()
        Label1 = New Label()
        Label2 = New Label()
        tb_quayDepth = New Button()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' tb_quayNode
        ' 
        tb_quayNode.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_quayNode.Location = New Point(1633, 579)
        tb_quayNode.Name = "tb_quayNode"
        tb_quayNode.Size = New Size(96, 23)
        tb_quayNode.TabIndex = 585
        tb_quayNode.Text = "邊界節點"
        tb_quayNode.UseVisualStyleBackColor = True
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label13.Location = New Point(1549, 494)
        Label13.Name = "Label13"
        Label13.Size = New Size(271, 16)
        Label13.TabIndex = 584
        Label13.Text = "h. 先執行「港形」再執行「等深線」"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label19.ForeColor = Color.Red
        Label19.Location = New Point(1548, 442)
        Label19.Name = "Label19"
        Label19.Size = New Size(255, 48)
        Label19.TabIndex = 583
        Label19.Text = "g. 完成「港形」後按「單項確定」" & vbCrLf & "   執行邊界節點及碼頭水深建置，" & vbCrLf & "   按「存檔」，追加或修改亦亦同"
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label31.Location = New Point(1555, 556)
        Label31.Name = "Label31"
        Label31.Size = New Size(167, 16)
        Label31.TabIndex = 582
        Label31.Text = "「等深線」，「港形」"
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label30.Location = New Point(1555, 540)
        Label30.Name = "Label30"
        Label30.Size = New Size(287, 16)
        Label30.TabIndex = 581
        Label30.Text = "再開始繪製，連續追加時第2次以後改按"
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label29.Location = New Point(1654, 524)
        Label29.Name = "Label29"
        Label29.Size = New Size(199, 16)
        Label29.TabIndex = 580
        Label29.Text = "先「確定」→「顯示港形」"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label28.Location = New Point(1555, 524)
        Label28.Name = "Label28"
        Label28.Size = New Size(103, 16)
        Label28.TabIndex = 579
        Label28.Text = "追加或修改時"
        ' 
        ' Bt_perspective
        ' 
        Bt_perspective.BackColor = Color.RosyBrown
        Bt_perspective.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Bt_perspective.Location = New Point(1623, 763)
        Bt_perspective.Name = "Bt_perspective"
        Bt_perspective.Size = New Size(112, 34)
        Bt_perspective.TabIndex = 578
        Bt_perspective.Text = "透視設定"
        Bt_perspective.UseVisualStyleBackColor = False
        ' 
        ' Lss
        ' 
        Lss.BackColor = SystemColors.Info
        Lss.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Lss.Location = New Point(1781, 829)
        Lss.Name = "Lss"
        Lss.Size = New Size(56, 27)
        Lss.TabIndex = 577
        Lss.Text = "2000"
        Lss.TextAlign = HorizontalAlignment.Center
        ' 
        ' Lee
        ' 
        Lee.BackColor = SystemColors.Info
        Lee.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Lee.Location = New Point(1781, 802)
        Lee.Name = "Lee"
        Lee.Size = New Size(56, 27)
        Lee.TabIndex = 576
        Lee.Text = "2000"
        Lee.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label44
        ' 
        Label44.AutoSize = True
        Label44.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label44.Location = New Point(1689, 832)
        Label44.Name = "Label44"
        Label44.Size = New Size(87, 16)
        Label44.TabIndex = 575
        Label44.Text = "透視距離Ls"
        ' 
        ' Label43
        ' 
        Label43.AutoSize = True
        Label43.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label43.Location = New Point(1689, 805)
        Label43.Name = "Label43"
        Label43.Size = New Size(87, 16)
        Label43.TabIndex = 574
        Label43.Text = "視點距離Le"
        ' 
        ' Phii
        ' 
        Phii.BackColor = SystemColors.Info
        Phii.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Phii.Location = New Point(1620, 830)
        Phii.Name = "Phii"
        Phii.Size = New Size(56, 27)
        Phii.TabIndex = 573
        Phii.Text = "50"
        Phii.TextAlign = HorizontalAlignment.Center
        ' 
        ' Thetaa
        ' 
        Thetaa.BackColor = SystemColors.Info
        Thetaa.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Thetaa.Location = New Point(1621, 802)
        Thetaa.Name = "Thetaa"
        Thetaa.Size = New Size(55, 27)
        Thetaa.TabIndex = 572
        Thetaa.Text = "50"
        Thetaa.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label42.Location = New Point(1529, 831)
        Label42.Name = "Label42"
        Label42.Size = New Size(87, 16)
        Label42.TabIndex = 571
        Label42.Text = "天頂角(。)"
        ' 
        ' Label41
        ' 
        Label41.AutoSize = True
        Label41.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label41.Location = New Point(1528, 805)
        Label41.Name = "Label41"
        Label41.Size = New Size(87, 16)
        Label41.TabIndex = 570
        Label41.Text = "水平角(。)"
        ' 
        ' EndSeaMap
        ' 
        EndSeaMap.BackColor = Color.Bisque
        EndSeaMap.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        EndSeaMap.Location = New Point(1620, 863)
        EndSeaMap.Name = "EndSeaMap"
        EndSeaMap.Size = New Size(131, 31)
        EndSeaMap.TabIndex = 569
        EndSeaMap.Text = "海圖及港形結束"
        EndSeaMap.UseVisualStyleBackColor = False
        ' 
        ' tb_depStart
        ' 
        tb_depStart.BackColor = SystemColors.Info
        tb_depStart.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_depStart.Location = New Point(1792, 253)
        tb_depStart.Name = "tb_depStart"
        tb_depStart.Size = New Size(46, 27)
        tb_depStart.TabIndex = 568
        tb_depStart.Text = "免填"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label14.Location = New Point(1711, 259)
        Label14.Name = "Label14"
        Label14.Size = New Size(71, 16)
        Label14.TabIndex = 567
        Label14.Text = "起始水深"
        ' 
        ' tb_number
        ' 
        tb_number.BackColor = SystemColors.Info
        tb_number.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_number.Location = New Point(1816, 730)
        tb_number.Name = "tb_number"
        tb_number.Size = New Size(51, 27)
        tb_number.TabIndex = 566
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label36.Location = New Point(1773, 733)
        Label36.Name = "Label36"
        Label36.Size = New Size(39, 16)
        Label36.TabIndex = 565
        Label36.Text = "編號"
        ' 
        ' tb_contourline
        ' 
        tb_contourline.BackColor = SystemColors.Info
        tb_contourline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_contourline.Location = New Point(1641, 279)
        tb_contourline.Name = "tb_contourline"
        tb_contourline.Size = New Size(45, 27)
        tb_contourline.TabIndex = 564
        tb_contourline.Text = "免填"
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label35.Location = New Point(1549, 282)
        Label35.Name = "Label35"
        Label35.Size = New Size(87, 16)
        Label35.TabIndex = 563
        Label35.Text = "等水深線數"
        ' 
        ' tb_layoutline
        ' 
        tb_layoutline.BackColor = SystemColors.Info
        tb_layoutline.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        tb_layoutline.Location = New Point(1641, 250)
        tb_layoutline.Name = "tb_layoutline"
        tb_layoutline.Size = New Size(45, 27)
        tb_layoutline.TabIndex = 562
        tb_layoutline.Text = "免填"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label33.Location = New Point(1561, 253)
        Label33.Name = "Label33"
        Label33.Size = New Size(71, 16)
        Label33.TabIndex = 561
        Label33.Text = "港形線數"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label10.Location = New Point(1654, 734)
        Label10.Name = "Label10"
        Label10.Size = New Size(63, 16)
        Label10.TabIndex = 560
        Label10.Text = "木深(m)"
        ' 
        ' WaterDepth
        ' 
        WaterDepth.BackColor = SystemColors.Info
        WaterDepth.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        WaterDepth.Location = New Point(1720, 730)
        WaterDepth.Name = "WaterDepth"
        WaterDepth.Size = New Size(47, 27)
        WaterDepth.TabIndex = 559
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label18.Location = New Point(1548, 360)
        Label18.Name = "Label18"
        Label18.Size = New Size(183, 16)
        Label18.TabIndex = 558
        Label18.Text = "b. 先在滑鼠區按右鍵1次"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label5.Location = New Point(1581, 426)
        Label5.Name = "Label5"
        Label5.Size = New Size(0, 16)
        Label5.TabIndex = 557
        ' 
        ' Contour_repair
        ' 
        Contour_repair.BackColor = Color.GreenYellow
        Contour_repair.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Contour_repair.Location = New Point(1739, 635)
        Contour_repair.Name = "Contour_repair"
        Contour_repair.Size = New Size(100, 25)
        Contour_repair.TabIndex = 556
        Contour_repair.Text = "等深線修政"
        Contour_repair.UseVisualStyleBackColor = False
        ' 
        ' Contour_append
        ' 
        Contour_append.BackColor = Color.PaleGreen
        Contour_append.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Contour_append.Location = New Point(1741, 606)
        Contour_append.Name = "Contour_append"
        Contour_append.Size = New Size(101, 23)
        Contour_append.TabIndex = 555
        Contour_append.Text = "等深線追加"
        Contour_append.UseVisualStyleBackColor = False
        ' 
        ' Harborrepair
        ' 
        Harborrepair.BackColor = Color.AntiqueWhite
        Harborrepair.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Harborrepair.Location = New Point(1535, 635)
        Harborrepair.Name = "Harborrepair"
        Harborrepair.Size = New Size(90, 27)
        Harborrepair.TabIndex = 554
        Harborrepair.Text = "港形修改"
        Harborrepair.UseVisualStyleBackColor = False
        ' 
        ' Harborappend
        ' 
        Harborappend.BackColor = Color.PeachPuff
        Harborappend.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Harborappend.Location = New Point(1533, 606)
        Harborappend.Name = "Harborappend"
        Harborappend.Size = New Size(90, 23)
        Harborappend.TabIndex = 553
        Harborappend.Text = "港形追加"
        Harborappend.UseVisualStyleBackColor = False
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(1546, 40)
        Label17.Name = "Label17"
        Label17.Size = New Size(71, 16)
        Label17.TabIndex = 552
        Label17.Text = "數據夾名"
        ' 
        ' Folder
        ' 
        Folder.BackColor = SystemColors.Info
        Folder.Location = New Point(1623, 37)
        Folder.Name = "Folder"
        Folder.Size = New Size(215, 27)
        Folder.TabIndex = 551
        Folder.Text = "八斗子"
        ' 
        ' Plot
        ' 
        Plot.BackColor = Color.PeachPuff
        Plot.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Plot.Location = New Point(1680, 694)
        Plot.Name = "Plot"
        Plot.Size = New Size(96, 30)
        Plot.TabIndex = 550
        Plot.Text = "4.顯示港形"
        Plot.TextAlign = ContentAlignment.MiddleLeft
        Plot.UseVisualStyleBackColor = False
        ' 
        ' ScreenY
        ' 
        ScreenY.BackColor = SystemColors.Info
        ScreenY.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        ScreenY.Location = New Point(1640, 199)
        ScreenY.Name = "ScreenY"
        ScreenY.Size = New Size(46, 27)
        ScreenY.TabIndex = 549
        ScreenY.Text = "898"
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label27.Location = New Point(1545, 206)
        Label27.Name = "Label27"
        Label27.Size = New Size(95, 16)
        Label27.TabIndex = 548
        Label27.Text = "影像高(dot)"
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label26.Location = New Point(1694, 204)
        Label26.Name = "Label26"
        Label26.Size = New Size(95, 16)
        Label26.TabIndex = 547
        Label26.Text = "影像寬(dot)"
        ' 
        ' ScreenX
        ' 
        ScreenX.BackColor = SystemColors.Info
        ScreenX.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        ScreenX.Location = New Point(1792, 201)
        ScreenX.Name = "ScreenX"
        ScreenX.Size = New Size(46, 27)
        ScreenX.TabIndex = 546
        ScreenX.Text = "1000"
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label25.Location = New Point(1548, 424)
        Label25.Name = "Label25"
        Label25.Size = New Size(191, 16)
        Label25.TabIndex = 545
        Label25.Text = "f. 全部結束時按結束存檔"
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label24.Location = New Point(1548, 408)
        Label24.Name = "Label24"
        Label24.Size = New Size(207, 16)
        Label24.TabIndex = 544
        Label24.Text = "e. 等深線以各水深各自執行"
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label23.Location = New Point(1548, 392)
        Label23.Name = "Label23"
        Label23.Size = New Size(183, 16)
        Label23.TabIndex = 543
        Label23.Text = "d. 結束時按單項確定1次"
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label22.Location = New Point(1547, 376)
        Label22.Name = "Label22"
        Label22.Size = New Size(199, 16)
        Label22.TabIndex = 542
        Label22.Text = "c. 按左鍵閘始繪製(第2次)"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(1394, 532)
        Label21.Name = "Label21"
        Label21.Size = New Size(0, 16)
        Label21.TabIndex = 541
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label20.Location = New Point(1548, 344)
        Label20.Name = "Label20"
        Label20.Size = New Size(175, 16)
        Label20.TabIndex = 540
        Label20.Text = "a. 選定工作項目按左鍵"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label11.Location = New Point(1163, 494)
        Label11.Name = "Label11"
        Label11.Size = New Size(0, 16)
        Label11.TabIndex = 539
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.Location = New Point(1531, 68)
        Label3.Name = "Label3"
        Label3.Size = New Size(287, 16)
        Label3.TabIndex = 538
        Label3.Text = "   輸入海圖檔名及完整路徑(含副檔名)"
        ' 
        ' CooriY
        ' 
        CooriY.BackColor = SystemColors.Info
        CooriY.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        CooriY.Location = New Point(1600, 730)
        CooriY.Name = "CooriY"
        CooriY.Size = New Size(48, 27)
        CooriY.TabIndex = 537
        ' 
        ' CooriX
        ' 
        CooriX.BackColor = SystemColors.Info
        CooriX.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        CooriX.Location = New Point(1526, 730)
        CooriX.Name = "CooriX"
        CooriX.Size = New Size(51, 27)
        CooriX.TabIndex = 536
        ' 
        ' Grid
        ' 
        Grid.BackColor = Color.YellowGreen
        Grid.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Grid.Location = New Point(1521, 694)
        Grid.Name = "Grid"
        Grid.Size = New Size(136, 30)
        Grid.TabIndex = 535
        Grid.Text = "3.格點水深製作"
        Grid.TextAlign = ContentAlignment.MiddleLeft
        Grid.UseVisualStyleBackColor = False
        ' 
        ' Any
        ' 
        Any.BackColor = Color.Turquoise
        Any.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Any.Location = New Point(1711, 286)
        Any.Name = "Any"
        Any.Size = New Size(117, 27)
        Any.TabIndex = 534
        Any.Text = "任意點水深"
        Any.UseVisualStyleBackColor = False
        ' 
        ' All_end
        ' 
        All_end.BackColor = Color.OldLace
        All_end.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        All_end.Location = New Point(1637, 667)
        All_end.Name = "All_end"
        All_end.Size = New Size(92, 25)
        All_end.TabIndex = 533
        All_end.Text = "存檔"
        All_end.UseVisualStyleBackColor = False
        ' 
        ' Endd
        ' 
        Endd.BackColor = Color.MistyRose
        Endd.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Endd.Location = New Point(1637, 636)
        Endd.Name = "Endd"
        Endd.Size = New Size(92, 25)
        Endd.TabIndex = 532
        Endd.Text = "單項確定"
        Endd.UseVisualStyleBackColor = False
        ' 
        ' Contour_new
        ' 
        Contour_new.BackColor = Color.Chartreuse
        Contour_new.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Contour_new.Location = New Point(1741, 579)
        Contour_new.Name = "Contour_new"
        Contour_new.Size = New Size(101, 25)
        Contour_new.TabIndex = 531
        Contour_new.Text = "等  深  線"
        Contour_new.UseVisualStyleBackColor = False
        ' 
        ' Harbornew
        ' 
        Harbornew.BackColor = Color.LightSalmon
        Harbornew.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Harbornew.Location = New Point(1534, 579)
        Harbornew.Name = "Harbornew"
        Harbornew.Size = New Size(91, 25)
        Harbornew.TabIndex = 530
        Harbornew.Text = "港    形"
        Harbornew.UseVisualStyleBackColor = False
        ' 
        ' GridY
        ' 
        GridY.BackColor = SystemColors.Info
        GridY.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridY.Location = New Point(1641, 227)
        GridY.Name = "GridY"
        GridY.Size = New Size(45, 27)
        GridY.TabIndex = 529
        GridY.Text = "49"
        ' 
        ' GridX
        ' 
        GridX.BackColor = SystemColors.Info
        GridX.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        GridX.Location = New Point(1792, 227)
        GridX.Name = "GridX"
        GridX.Size = New Size(47, 27)
        GridX.TabIndex = 528
        GridX.Text = "免填"
        ' 
        ' Ylength
        ' 
        Ylength.BackColor = SystemColors.Info
        Ylength.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Ylength.Location = New Point(1790, 175)
        Ylength.Name = "Ylength"
        Ylength.Size = New Size(48, 27)
        Ylength.TabIndex = 527
        Ylength.Text = "1850"
        ' 
        ' Xlength
        ' 
        Xlength.BackColor = SystemColors.Info
        Xlength.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Xlength.Location = New Point(1640, 175)
        Xlength.Name = "Xlength"
        Xlength.Size = New Size(45, 27)
        Xlength.TabIndex = 526
        Xlength.Text = "1850"
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label16.Location = New Point(1580, 733)
        Label16.Margin = New Padding(2, 0, 2, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(15, 16)
        Label16.TabIndex = 525
        Label16.Text = "Y"
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label15.Location = New Point(1506, 734)
        Label15.Margin = New Padding(2, 0, 2, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(15, 16)
        Label15.TabIndex = 524
        Label15.Text = "X"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.BackColor = Color.MistyRose
        Label12.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label12.Location = New Point(1547, 316)
        Label12.Margin = New Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(175, 16)
        Label12.TabIndex = 523
        Label12.Text = "2. 開始繪製(操作步驟)"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label9.Location = New Point(1574, 230)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(55, 16)
        Label9.TabIndex = 522
        Label9.Text = "NyGrid"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label8.Location = New Point(1738, 230)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(47, 16)
        Label8.TabIndex = 521
        Label8.Text = "NxGid"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label7.Location = New Point(1706, 182)
        Label7.Margin = New Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(79, 16)
        Label7.TabIndex = 520
        Label7.Text = "海圖高(m)"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label6.Location = New Point(1557, 182)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(79, 16)
        Label6.TabIndex = 519
        Label6.Text = "海圖寬(m)"
        ' 
        ' Map
        ' 
        Map.BackColor = SystemColors.Info
        Map.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Map.Location = New Point(1538, 142)
        Map.Name = "Map"
        Map.Size = New Size(300, 27)
        Map.TabIndex = 518
        Map.Text = "八斗子/八斗子"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label4.Location = New Point(1583, 123)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(175, 16)
        Label4.TabIndex = 517
        Label4.Text = "儲存檔名(不含副檔名):"
        ' 
        ' Fname
        ' 
        Fname.BackColor = SystemColors.Info
        Fname.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Fname.Location = New Point(1538, 87)
        Fname.Name = "Fname"
        Fname.Size = New Size(300, 27)
        Fname.TabIndex = 516
        Fname.Text = "八斗子/八斗子.jpg"
        ' 
        ' Button1
        ' 
        Button1.BackColor = Color.LightSalmon
        Button1.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Button1.ForeColor = SystemColors.ActiveCaptionText
        Button1.Location = New Point(1750, 3)
        Button1.Name = "Button1"
        Button1.Size = New Size(89, 28)
        Button1.TabIndex = 515
        Button1.Text = "確  定"
        Button1.UseVisualStyleBackColor = False
        ' 
        ' PictureBox1
        ' 
        PictureBox1.InitialImage = Nothing
        PictureBox1.Location = New Point(1, 37)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(1500, 1000)
        PictureBox1.TabIndex = 514
        PictureBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Bold, GraphicsUnit.Point)
        Label1.Location = New Point(624, 6)
        Label1.Margin = New Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(471, 20)
        Label1.TabIndex = 513
        Label1.Text = "海圖及港灣模型繪製  mitadex  2023/03/21 Ver.3.1  2023/08/28"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        Label2.Location = New Point(1538, 9)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(191, 16)
        Label2.TabIndex = 512
        Label2.Text = "1. 建立下列基本資料後按"
        ' 
        ' tb_quayDepth
        ' 
        tb_quayDepth.BackColor = Color.LightSalmon
        tb_quayDepth.Location = New Point(1637, 608)
        tb_quayDepth.Name = "tb_quayDepth"
        tb_quayDepth.Size = New Size(92, 23)
        tb_quayDepth.TabIndex = 586
        tb_quayDepth.Text = "碼頭水深"
        tb_quayDepth.UseVisualStyleBackColor = False
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1876, 1043)
        Controls.Add(tb_quayDepth)
        Controls.Add(tb_quayNode)
        Controls.Add(Label13)
        Controls.Add(Label19)
        Controls.Add(Label31)
        Controls.Add(Label30)
        Controls.Add(Label29)
        Controls.Add(Label28)
        Controls.Add(Bt_perspective)
        Controls.Add(Lss)
        Controls.Add(Lee)
        Controls.Add(Label44)
        Controls.Add(Label43)
        Controls.Add(Phii)
        Controls.Add(Thetaa)
        Controls.Add(Label42)
        Controls.Add(Label41)
        Controls.Add(EndSeaMap)
        Controls.Add(tb_depStart)
        Controls.Add(Label14)
        Controls.Add(tb_number)
        Controls.Add(Label36)
        Controls.Add(tb_contourline)
        Controls.Add(Label35)
        Controls.Add(tb_layoutline)
        Controls.Add(Label33)
        Controls.Add(Label10)
        Controls.Add(WaterDepth)
        Controls.Add(Label18)
        Controls.Add(Label5)
        Controls.Add(Contour_repair)
        Controls.Add(Contour_append)
        Controls.Add(Harborrepair)
        Controls.Add(Harborappend)
        Controls.Add(Label17)
        Controls.Add(Folder)
        Controls.Add(Plot)
        Controls.Add(ScreenY)
        Controls.Add(Label27)
        Controls.Add(Label26)
        Controls.Add(ScreenX)
        Controls.Add(Label25)
        Controls.Add(Label24)
        Controls.Add(Label23)
        Controls.Add(Label22)
        Controls.Add(Label21)
        Controls.Add(Label20)
        Controls.Add(Label11)
        Controls.Add(Label3)
        Controls.Add(CooriY)
        Controls.Add(CooriX)
        Controls.Add(Grid)
        Controls.Add(Any)
        Controls.Add(All_end)
        Controls.Add(Endd)
        Controls.Add(Contour_new)
        Controls.Add(Harbornew)
        Controls.Add(GridY)
        Controls.Add(GridX)
        Controls.Add(Ylength)
        Controls.Add(Xlength)
        Controls.Add(Label16)
        Controls.Add(Label15)
        Controls.Add(Label12)
        Controls.Add(Label9)
        Controls.Add(Label8)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(Map)
        Controls.Add(Label4)
        Controls.Add(Fname)
        Controls.Add(Button1)
        Controls.Add(PictureBox1)
        Controls.Add(Label1)
        Controls.Add(Label2)
        Font = New Font("標楷體", 12F, FontStyle.Regular, GraphicsUnit.Point)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Name = "Form1"
        Text = "Form1"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
