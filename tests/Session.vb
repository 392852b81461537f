Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives one Form1 as a user does, in a folder of its own: fills the boxes, presses buttons,
''' clicks the picture and answers each prompt from a timer that ticks inside the modal loop.
''' </summary>
Friend NotInheritable Class Session
    Implements IDisposable

    Public ReadOnly Form As New TerrianGen.Form1
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "terriangen-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly answers As New Queue(Of String)
    Private WithEvents Prompter As New Timer With {.Interval = 20}
    Private answered As Form
    Private unexpected As Boolean

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Using picture As New Bitmap(300, 200)
            picture.Save(Path.Combine(Dir, "chart.png"))
        End Using
        Form.Show()
        Form.Fname.Text = Path.Combine(Dir, "chart.png")
        Form.Map.Text = Path.Combine(Dir, "port")
        Form.Folder.Text = Path.Combine(Dir, "data")
        Form.Xlength.Text = "300" : Form.Ylength.Text = "200"
        Form.ScreenX.Text = "300" : Form.ScreenY.Text = "200" : Form.GridY.Text = "5"
    End Sub

    ''' <summary>A 300 x 200 pixel chart with 5 x 5 nodes, 75 px apart in x and 50 px in y.</summary>
    Public Sub NewChart()
        Press(Form.Button1, "1", "0")
    End Sub

    Public Function Lines(name As String) As String()
        Return File.ReadAllLines(Path.Combine(Dir, name))
    End Function

    ''' <summary>Writes port.grid with the depth -(10 ix + iy) at each node.</summary>
    Public Sub WriteGrid()
        File.WriteAllLines(Path.Combine(Dir, "port.grid"),
            From ix In Enumerable.Range(1, 5), iy In Enumerable.Range(1, 5)
            Select $"{ix},{iy},{-(10 * ix + iy)}.00,GridDepth")
    End Sub

    ''' <summary>Traces a layout line through x, y, depth triples and closes it with 單項確定.</summary>
    Public Sub NewLayout(ParamArray xyDepth() As Double)
        Press(Form.Harbornew)
        StartLine(1, 1)
        For k = 0 To xyDepth.Length - 1 Step 3
            Click(xyDepth(k), xyDepth(k + 1), "Yes", CStr(xyDepth(k + 2)))
        Next
        Press(Form.Endd, "0")
    End Sub

    ''' <summary>Traces a new contour at the typed depth through x, y pairs and closes it.</summary>
    Public Sub NewContour(depth As String, ParamArray xy() As Integer)
        Press(Form.Contour_new, depth)
        StartLine(5, 5)
        For k = 0 To xy.Length - 1 Step 2
            Click(xy(k), xy(k + 1))
        Next
        Press(Form.Endd)
    End Sub

    ''' <summary>Right-clicks the picture, then sets the line's start with a left click.</summary>
    Public Sub StartLine(x As Integer, y As Integer)
        Run(Sub() Mouse(MouseButtons.Right, 0, 0), {})
        Click(x, y)
    End Sub

    Public Sub Click(x As Integer, y As Integer, ParamArray replies() As String)
        Run(Sub() Mouse(MouseButtons.Left, x, y), replies)
    End Sub

    Public Sub Press(button As Button, ParamArray replies() As String)
        Run(AddressOf button.PerformClick, replies)
    End Sub

    Private Sub Mouse(button As MouseButtons, x As Integer, y As Integer)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(Form.PictureBox1, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>Runs a step; every reply must be asked for, and no prompt may come unanswered.</summary>
    Private Sub Run(action As Action, replies() As String)
        Array.ForEach(replies, AddressOf answers.Enqueue)
        unexpected = False
        Prompter.Start()
        Try
            action()
        Finally
            Prompter.Stop()
        End Try
        Assert.False(unexpected, "a prompt came that the test did not expect")
        Assert.True(answers.Count = 0, $"{answers.Count} replies were not asked for")
    End Sub

    ''' <summary>
    ''' A message with only OK is acknowledged; an InputBox takes the next reply as its text and
    ''' a Yes/No question takes "Yes" or "No". With no reply left, the prompt is cancelled.
    ''' </summary>
    Private Sub Prompter_Tick(sender As Object, e As EventArgs) Handles Prompter.Tick
        Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f IsNot answered)
        If dialog Is Nothing Then Return
        answered = dialog
        Dim box = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
        Dim question = dialog.Controls.OfType(Of Button)().Any(Function(b) b.Text = "Yes")
        If box Is Nothing AndAlso Not question Then
            dialog.DialogResult = DialogResult.OK
        ElseIf answers.Count = 0 Then
            unexpected = True
            dialog.DialogResult = If(question, DialogResult.Yes, DialogResult.Cancel)
        ElseIf box IsNot Nothing Then
            box.Text = answers.Dequeue()
            dialog.DialogResult = DialogResult.OK
        Else
            dialog.DialogResult = If(answers.Dequeue() = "Yes", DialogResult.Yes, DialogResult.No)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then
            ' Closes a line file that a failed step left open, so the next test can open its own.
            Form.procedure = 0 : Form.proce_num = 0
            Form.Endd.PerformClick()
            Form.Dispose()
        End If
        Prompter.Dispose()
        Directory.Delete(Dir, True)
    End Sub
End Class
