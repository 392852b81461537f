Imports System.IO

''' <summary>The rules that the jobs rest on, each through the path a user takes.</summary>
Public Class RuleTests

    <Fact>
    Public Sub EmptyAnswer_YesEndsTheJobAndNoGoesOn()
        Using s As New Session
            s.Press(s.Form.Button1, "", "Yes")
            Assert.False(File.Exists(Path.Combine(s.Dir, "port.chart")))

            s.NewChart()
            s.Press(s.Form.Harbornew)
            s.StartLine(1, 1)
            ' The point ended at its depth is neither written nor counted.
            s.Click(10, 20, "Yes", "", "Yes")
            s.Click(20, 20, "Yes", "", "No")
            s.Click(50, 20, "Yes", "4")
            s.Press(s.Form.Endd, "0")
            Assert.Equal({"20,20,0,1", "50,20,-4,2"}, s.Lines("port_1.layout"))
            Assert.Equal("2,layout_dki(1)", s.Lines("port.chart")(7))

            ' QuayNode asks again for the layout number and for the segment's count.
            s.Press(s.Form.tb_quayNode, "", "No", "1", "", "No", "0")
            Assert.Equal({"20,20,0,1", "50,20,-4,2"}, s.Lines("port_1.quaynode"))
        End Using
    End Sub

    <Fact>
    Public Sub RefusedPoint_IsNotStored()
        Using s As New Session
            s.NewChart()
            s.Press(s.Form.Harbornew)
            s.StartLine(10, 10)
            s.Click(30, 30, "No")
            s.Click(40, 40, "Yes", "2")
            s.Press(s.Form.Endd, "0")
            Assert.Equal({"40,40,-2,1"}, s.Lines("port_1.layout"))
            Assert.Equal("1,layout_dki(1)", s.Lines("port.chart")(7))
        End Using
    End Sub

    <Fact>
    Public Sub Confirm_ReloadsTheSavedCountsAndTheGrid()
        Using s As New Session
            s.NewChart()
            s.NewLayout(10, 10, 10, 40, 10, 40)
            s.Press(s.Form.tb_quayNode, "1", "0")
            s.Press(s.Form.Contour_append, "1", "10")
            s.StartLine(5, 5)
            s.Click(20, 30)
            s.Click(40, 35)
            s.Click(60, 35)
            s.Press(s.Form.Endd)
            s.Press(s.Form.All_end)
            s.WriteGrid()
            Using restarted As New Session
                restarted.Form.Map.Text = s.Form.Map.Text
                restarted.Press(restarted.Form.Button1, "0", "1")
                Dim f = restarted.Form
                Assert.Equal({"1", "1", "5"}, {f.tb_layoutline.Text, f.tb_contourline.Text, f.GridX.Text})
                Assert.Equal({2, 2, 3}, {f.layout_dki(1), f.quaynode_dki(1), f.contour_dki(1)})
                Assert.Equal(-32.0, f.Depth(3, 2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Grid_WidensTheSearchUpToTheCutOffThenLeaves1000()
        Using s As New Session
            s.NewChart()
            s.NewContour("10", 300, 90)
            ' A new NyGrid of 3 gives 3 x 3 nodes, 150 px apart in x and 100 px in y; the search
            ' radius starts at 0.2 of the 180 px diagonal and grows to half of it.
            s.Press(s.Form.Grid, "1", "1", "1", "3", "1", "1", "5", "0.2", "0.5")
            Assert.Equal("3,NyGrid", s.Lines("port.chart")(4))
            Assert.Equal({"3,1,-10.00,GridDepth", "3,2,-10.00,GridDepth", "3,3,1000.00,GridDepth"}, s.Lines("port.grid").Skip(6))
        End Using
    End Sub

    <Fact>
    Public Sub EndItem_InTheAnyPointModeWritesTheGridBack()
        Using s As New Session
            s.NewChart()
            s.WriteGrid()
            s.Press(s.Form.Any)
            File.Delete(Path.Combine(s.Dir, "port.grid"))
            s.Press(s.Form.Endd)
            Assert.Equal("3,2,-32,GridDepth", s.Lines("port.grid")(11))
        End Using
    End Sub
End Class
