' Declares the form's shared state: drawing objects, file and map name strings, grid and scale
' values, and fixed-size point tables for layout lines, contours, quay depths and quay nodes. All
' of it is public, so any code holding the form can read or change it. The constructor builds the
' designer controls, and Dispose releases the designer component container before the base form
' cleans up. Point tables hold integer x and y coordinates with one double value per point,
' indexed first by line and then by point.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' g is Nothing until assigned, while brush, font and pen below are created by field
    ''' initializers, which run before the constructor body, so they already exist when
    ''' InitializeComponent is called.
    ''' </summary>
    Public g As Graphics
    Public brush As New SolidBrush(Color.Red)
    Public myfont As New Font("Century", 10, FontStyle.Italic)
    Public fname1 As String
    Public fname3 As String
    Public fname0 As String
    Public fname4 As String
    Public fname5 As String
    Public fname6 As String
    Public fname7 As String
    Public fname8 As String
    Public fname9 As String
    Public str1 As String
    Public pen As New Pen(Color.Black, 2)
    Public FileName As String
    Public Mapname As String
    Public Harbor As String
    Public Dirname As String

    Public dot As Integer = 2
    Public crtx As Integer
    Public crty As Integer
    Public i As Integer
    Public j As Integer
    Public xc As Integer
    Public yc As Integer
    Public xc1 As Integer
    Public yc1 As Integer
    Public proce_num As Integer
    Public dkiii As Integer
    Public ppx As Integer
    Public ppy As Integer
    Public plotYN As Integer
    Public layoutcount As Integer
    Public ix1 As Integer
    Public iy1 As Integer
    Public ix2 As Integer
    Public iy2 As Integer
    Public x1 As Double
    Public x2 As Double
    Public y1 As Double
    Public y2 As Double
    Public dxGrid As Double
    Public dyGrid As Double
    Public distance As Double
    Public dki As Integer
    Public layoutline_renew As Integer
    Public layoutline_append As Integer
    Public NxGrid As Integer
    Public NyGrid As Integer
    Public ix As Integer
    Public iy As Integer

    Public dkii As Integer

    Public xi As Integer
    Public yi As Integer
    Public lati_x As Double
    Public long_y As Double
    Public x_length As Double
    Public y_length As Double
    Public Xscale As Double
    Public Yscale As Double
    Public dep As Double
    ''' <summary>
    ''' Depth has no bounds here and stays Nothing until assigned or sized with ReDim, so indexing
    ''' it before then throws NullReferenceException.
    ''' </summary>
    Public Depth(,) As Double

    Public depStart As Double
    Public quayHeight As Double

    Public str As String
    Public D As String
    Public num_area As String
    Public ratio As String
    Public contourline_renew As Integer
    Public contourline_append As Integer
    Public procedure As Integer
    Public layoutlne_renew As Integer
    Public layoutlne_append As Integer
    Public dis As Double
    Public c1 As Double
    Public c2 As Double
    Public indexD As Double
    Public zz As Double
    Public cutoff As Double
    Public ave As Double
    Public contourline As Integer
    Public layoutline As Integer
    Public xr_a As Double
    Public yr_a As Double
    Public r1 As Double
    Public r2 As Double
    Public tx As Double
    Public ty As Double
    Public depth_xy As Double

    Public substr() As String
    ''' <summary>
    ''' VB array bounds are inclusive upper limits, so layout_dki and quaynode_dki have 51 slots (0
    ''' to 50) and contour_dki has 201, matching the first dimension of the point tables below.
    ''' </summary>
    Public layout_dki(50) As Integer
    Public contour_dki(200) As Integer
    Public quaynode_dki(50) As Integer

    ''' <summary>
    ''' Each of these tables is 51 by 1001 entries (indexes 0..50 and 0..1000), so one line can hold
    ''' up to 1001 points, and an index of 51 or 1001 throws IndexOutOfRangeException.
    ''' </summary>
    Public x_layout(50, 1000) As Integer
    Public y_layout(50, 1000) As Integer
    Public x_quaydepth(50, 1000) As Integer
    Public y_quaydepth(50, 1000) As Integer
    Public x_quaynode(50, 1000) As Integer
    Public y_quaynode(50, 1000) As Integer

    ''' <summary>
    ''' Contour tables allow 201 lines (0 to 200) of 1001 points each, about 201,201 entries per
    ''' array.
    ''' </summary>
    Public x_contour(200, 1000) As Integer
    Public y_contour(200, 1000) As Integer

    Public z_layout(50, 1000) As Double
    Public z_contour(200, 1000) As Double
    Public z_quaydepth(50, 1000) As Double
    Public z_quaynode(50, 1000) As Double

    Public x As Double
    Public y As Double
    Public z As Double
    Public Xe As Double
    Public Ye As Double
    Public Ze As Double
    Public a As Double
    Public b As Double
    Public c As Double
    Public z1 As Double
    Public xx As Double
    Public yy As Double
    Public xx1 As Integer
    Public yy1 As Integer
    Public xx2 As Integer
    Public yy2 As Integer
    Public Sx0 As Integer
    Public Sy0 As Integer
    Public Sx As Integer
    Public Sy As Integer
    Public R As Double
    Public Dummy As Double

    Public Ls As Double
    Public Le As Double

    ''' <summary>
    ''' With no As clause a field is typed Object, so gr holds a boxed Double 9.81 and arithmetic on
    ''' it goes through late binding.
    ''' </summary>
    Public gr = 9.81
    Public ratio1 As Double = 10.0
    Public time As Double
    Public retZ As Double
    Public theta As Double
    Public phi As Double
    Public SinTheta As Double
    Public CosTheta As Double
    Public SinPhi As Double
    Public CosPhi As Double
    Public STheta As Double
    Public CTheta As Double

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is Nothing when the designer added no components, so the check avoids a
            ' null call, and the Finally makes sure MyBase.Dispose still runs if disposing the
            ' components throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing, and any Handles clauses tied to them take effect only
    ''' once a control is assigned.
    ''' </summary>
    Friend WithEvents Map As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Fname As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tb_quayDepth As Button
End Class
