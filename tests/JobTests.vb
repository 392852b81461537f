Imports System.IO

''' <summary>One short test for each job of shared/jobs.md, in its order.</summary>
Public Class JobTests

    <Fact>
    Public Sub Start_OpensForm1()
        Dim opened As Form = Nothing
        ' The timer ticks on the UI message loop, so it fires only while Main is pumping messages;
        ' each tick records the first visible Form1 and closes it, and opened?.Close() does
        ' nothing on a tick that finds none.
        Using closer As New Timer With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        opened = Application.OpenForms.OfType(Of TerrianGen.Form1)().FirstOrDefault(Function(f) f.Visible)
                                        opened?.Close()
                                    End Sub
            closer.Start()
            ' Main runs on the test thread, so the assertion below is reached only after Main
            ' returns.
            TerrianGen.Form1.Main()
        End Using
        Assert.NotNull(opened)
    End Sub

    <Fact>
    Public Sub Confirm_NewChartWritesTheGridFromTheBoxes()
        Using s As New Session
            s.NewChart()
            ' The chart starts with six header lines, and with no layouts the layout count is
            ' followed straight by the contour count.
            Assert.Equal({"300,x_length", "200,y_length", "300,crtx", "200,crty", "5,NyGrid", "0,depStart",
                          "0,layoutline", "0,contourline"}, s.Lines("port.chart"))
            Assert.True(Directory.Exists(Path.Combine(s.Dir, "data")))
            ' NxGrid is not written to the chart, and dxGrid follows as 300 / (5 - 1) = 75 pixels
            ' between node columns.
            Assert.Equal(5, s.Form.NxGrid)
            Assert.Equal(75.0, s.Form.dxGrid)
        End Using
    End Sub

    <Fact>
    Public Sub Harbor_StoresEachConfirmedPointWithItsDepthNegated()
        Using s As New Session
            s.NewChart()
            ' Each triple is x, y and a typed depth; the depth is stored negated and the fourth
            ' field numbers the point in order.
            s.NewLayout(60, 20, 5, 60, 80, 7)
            Assert.Equal({"60,20,-5,1", "60,80,-7,2"}, s.Lines("port_1.layout"))
            ' Skip(6) drops the header; a layout adds its point count and its quay-node count, 0
            ' until QuayNode runs, ahead of contourline.
            Assert.Equal({"1,layoutline", "2,layout_dki(1)", "0,quaynode_dki(1)", "0,contourline"}, s.Lines("port.chart").Skip(6))
        End Using
    End Sub

    <Fact>
    Public Sub HarborAppend_AddsTheNextLayoutLine()
        Using s As New Session
            s.NewChart()
            ' An empty number answered No still writes the line that the chart counts.
            s.Press(s.Form.Harborappend, "", "No")
            s.StartLine(1, 1)
            s.Click(30, 40, "Yes", "3")
            ' The 0 answers Endd's question whether to go on to quay nodes and quay depths, so it
            ' stops after closing the line.
            s.Press(s.Form.Endd, "0")
            Assert.Equal({"30,40,-3,1"}, s.Lines("port_1.layout"))
            ' Index 7 is the first layout's point count, the line after layoutline.
            Assert.Equal("1,layout_dki(1)", s.Lines("port.chart")(7))
            Assert.False(s.Form.Harborappend.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub HarborRepair_RewritesTheTypedLayout()
        Using s As New Session
            s.NewChart()
            s.NewLayout(60, 20, 5, 60, 80, 7)
            ' The 1 names the layout to redraw; the new click replaces both earlier points rather
            ' than adding to them.
            s.Press(s.Form.Harborrepair, "1")
            s.StartLine(1, 1)
            s.Click(90, 10, "Yes", "9")
            s.Press(s.Form.Endd, "0")
            Assert.Equal({"90,10,-9,1"}, s.Lines("port_1.layout"))
            Assert.Equal("1,layout_dki(1)", s.Lines("port.chart")(7))
        End Using
    End Sub

    <Fact>
    Public Sub Contour_AddsEveryClickAtTheTypedDepth()
        Using s As New Session
            s.NewChart()
            s.NewContour("10", 20, 30, 40, 35)
            ' Contour depths are stored as typed, without the negation used for layout points.
            Assert.Equal({"20,30,10,1", "40,35,10,2"}, s.Lines("port_1.contour"))
            ' With no layouts, seven lines come before contourline, so Skip(7) starts there.
            Assert.Equal({"1,contourline", "2,contour_dki(1)"}, s.Lines("port.chart").Skip(7))
        End Using
    End Sub

    <Fact>
    Public Sub ContourAppend_AddsTheNextContour()
        Using s As New Session
            s.NewChart()
            ' The empty first answer is confirmed with No so the job goes on, and 15 is the depth
            ' every click then takes.
            s.Press(s.Form.Contour_append, "", "No", "15")
            s.StartLine(5, 5)
            s.Click(50, 60)
            s.Press(s.Form.Endd)
            Assert.Equal({"50,60,15,1"}, s.Lines("port_1.contour"))
            Assert.Equal({"1,contourline", "1,contour_dki(1)"}, s.Lines("port.chart").Skip(7))
        End Using
    End Sub

    <Fact>
    Public Sub ContourRepair_RewritesTheTypedContour()
        Using s As New Session
            s.NewChart()
            s.NewContour("10", 20, 30, 40, 35)
            ' The 1 picks the contour and 20 is its new depth; the single new click replaces both
            ' old points.
            s.Press(s.Form.Contour_repair, "1", "20")
            s.StartLine(5, 5)
            s.Click(70, 90)
            s.Press(s.Form.Endd)
            Assert.Equal({"70,90,20,1"}, s.Lines("port_1.contour"))
            Assert.Equal({"1,contourline", "1,contour_dki(1)"}, s.Lines("port.chart").Skip(7))
        End Using
    End Sub

    <Fact>
    Public Sub EndItem_AfterALayoutGoesOnToQuayNodesAndQuayDepths()
        Using s As New Session
            s.NewChart()
            s.Press(s.Form.Harbornew)
            s.StartLine(1, 1)
            s.Click(10, 10, "Yes", "10")
            s.Click(40, 10, "Yes", "40")
            ' The first 1 continues into QuayNode; each later pair names layout 1 and then 0 extra
            ' nodes for its one segment, first for QuayNode and then for QuayDepth.
            s.Press(s.Form.Endd, "1", "1", "0", "1", "0")
            Assert.Equal({"10,10,-10,1", "40,10,-40,2"}, s.Lines("port_1.quaynode"))
            ' QuayDepth writes its nodes as contour 0, keeping the negated layout depths.
            Assert.Equal({"10,10,-10,1", "40,10,-40,2"}, s.Lines("port_0.contour"))
        End Using
    End Sub

    <Fact>
    Public Sub QuayNode_DividesEachSegmentIntoTheTypedNumberOfParts()
        Using s As New Session
            s.NewChart()
            s.NewLayout(10, 10, 10.4, 40, 10, 40.7, 40, 70, 40)
            s.Press(s.Form.tb_quayNode, "1", "2", "0")
            ' Answer 2 puts two nodes inside the first segment, at x 20 and 30, with depths
            ' stepping by 30.3 / 3 = 10.1 from -10.4 to -40.7; 0 keeps only the second segment's
            ' end points.
            Assert.Equal({"10,10,-10.4,1", "20,10,-20.5,2", "30,10,-30.6,3", "40,10,-40.7,4", "40,70,-40,5"}, s.Lines("port_1.quaynode"))
            Assert.Equal("5,quaynode_dki(1)", s.Lines("port.chart")(8))
        End Using
    End Sub

    <Fact>
    Public Sub QuayDepth_WritesTheDividedLayoutAsContourZero()
        Using s As New Session
            s.NewChart()
            s.NewLayout(10, 10, 10.4, 40, 10, 40.6, 40, 70, 40)
            s.Press(s.Form.tb_quayDepth, "1", "1", "0")
            ' One node halves the first segment: (10 + 40) / 2 = 25 and (10.4 + 40.6) / 2 = 25.5.
            Assert.Equal({"10,10,-10.4,1", "25,10,-25.5,2", "40,10,-40.6,3", "40,70,-40,4"}, s.Lines("port_0.contour"))
            Assert.Equal(4, s.Form.contour_dki(0))
        End Using
    End Sub

    <Fact>
    Public Sub Grid_InterpolatesEveryNodeFromTheContours()
        Using s As New Session
            s.NewChart()
            s.NewContour("10", 150, 48, 225, 100)
            s.NewContour("20", 150, 54)
            ' An empty NyGrid answered No keeps the grid; a cut-off at the base ratio widens nothing.
            s.Press(s.Form.Grid, "1", "1", "1", "", "No", "1", "1", "5", "0.2", "0.2")
            Dim grid = s.Lines("port.grid")
            ' The 25 lines are the 5 x 5 nodes with iy varying fastest, so node (ix, iy) sits at
            ' index 5 (ix - 1) + iy - 1.
            Assert.Equal(25, grid.Length)
            Assert.Equal("1,1,-5.00,GridDepth", grid(0))
            ' Node (3, 2) is at pixel (150, 50), 2 px from the depth-10 point and 4 px from the
            ' depth-20 point, and -13.33 equals those depths weighted by 1/2 and 1/4; node (3, 3)
            ' at (150, 100) keeps 1000.
            Assert.Equal({"3,2,-13.33,GridDepth", "3,3,1000.00,GridDepth"}, grid.Skip(11).Take(2))
            ' Node (4, 3) lies on a contour point and takes its depth.
            Assert.Equal("4,3,-10.00,GridDepth", grid(17))
        End Using
    End Sub

    <Fact>
    Public Sub AnyPoint_ShowsTheDepthBetweenTheFourNodesAroundTheClick()
        Using s As New Session
            s.NewChart()
            s.WriteGrid()
            s.Press(s.Form.Any)
            ' The click lies 0.4 of the way from column 2 (75 px) to column 3 (150 px) and 0.5
            ' from row 2 (50 px) to row 3 (100 px).
            s.Click(105, 75)
            ' Among node depths -22, -32, -23 and -33 the bilinear blend is -22 - 0.4 x 10 - 0.5 x
            ' 1 = -26.5.
            Assert.Equal({"105", "75", "-26.5"}, {s.Form.CooriX.Text, s.Form.CooriY.Text, s.Form.WaterDepth.Text})
        End Using
    End Sub

    <Fact>
    Public Sub Plot_ReadsLayoutsContoursAndQuayNodesBack()
        Using s As New Session
            s.NewChart()
            s.NewLayout(10, 10, 10, 40, 10, 40)
            ' Layout 1 gets one extra node, which lands at the segment midpoint (25, 10).
            s.Press(s.Form.tb_quayNode, "1", "1")
            s.Press(s.Form.All_end)
            ' The second Session has a fresh Form1 that shares only the two file names, so what
            ' Plot holds afterwards was read from the saved files.
            Using restarted As New Session
                restarted.Form.Fname.Text = s.Form.Fname.Text
                restarted.Form.Map.Text = s.Form.Map.Text
                ' The four answers clear the chart, draw the grid, show the boundary nodes and
                ' number them.
                restarted.Press(restarted.Form.Plot, "1", "1", "1", "1")
                Dim f = restarted.Form
                Assert.Equal({10, 10, 40, 10}, {f.x_layout(1, 1), f.y_layout(1, 1), f.x_layout(1, 2), f.y_layout(1, 2)})
                Assert.Equal({25, 10}, {f.x_quaynode(1, 2), f.y_quaynode(1, 2)})
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Save_RewritesTheChartAndShowsTheAppendButtons()
        Using s As New Session
            s.NewChart()
            s.Press(s.Form.Harborappend, "1")
            s.Press(s.Form.Endd)
            s.Press(s.Form.All_end)
            ' All_end still saves the appended line, with zero points and zero quay nodes.
            Assert.Equal({"1,layoutline", "0,layout_dki(1)", "0,quaynode_dki(1)"}, s.Lines("port.chart").Skip(6).Take(3))
            Assert.True(s.Form.Harborappend.Visible)
            Assert.Equal("1", s.Form.tb_layoutline.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Perspective_ProjectsTheLayoutLines()
        Using s As New Session
            s.NewChart()
            s.NewLayout(10, 10, 5, 60, 80, 7)
            s.Form.Thetaa.Text = "0" : s.Form.Phii.Text = "0"
            ' Lss is 70 more than Lee, so Ls / (Le + 70) is 1 and the projected point stays whole.
            s.Form.Lee.Text = "2000" : s.Form.Lss.Text = "2070"
            s.Press(s.Form.Bt_perspective)
            ' Seen from straight above, (x, y, -7) lands at (y, -x) times Ls / (Le + 70).
            Assert.Equal({80, -60}, {s.Form.xx2, s.Form.yy2})
        End Using
    End Sub

    <Fact>
    Public Sub EndSeaMap_ClosesTheProgram()
        Using s As New Session
            ' The form was shown modelessly, so Close also disposes it, and Session.Dispose then
            ' skips its Endd step.
            s.Press(s.Form.EndSeaMap)
            Assert.True(s.Form.IsDisposed)
        End Using
    End Sub
End Class
