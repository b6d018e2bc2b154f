' Holds the form-wide state that the rest of this partial class shares. It sets up a database
' connection object, paired arrays of off-screen bitmaps and Graphics objects, and a fixed set of
' pens, brushes and Tahoma fonts. It also declares fixed-size string and Double tables. Every
' field initializer runs once, when the form is constructed.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Field initializers run right after MyBase.New, so every pen, brush, font and the connection
    ''' object already exist before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#End Region 'Windows Form Designer generated code

#Region " Declarations "


    Dim flgFULL_VERSION_NO_REG_REQUIRED As Boolean = True


    ''' <summary>
    ''' The connection is only constructed here, not opened, so code must call Open before issuing
    ''' commands. The data source is a file path in the device's My Documents folder.
    ''' </summary>
    Dim cn As New System.Data.SqlServerCe.SqlCeConnection("data source =\my documents\EasyFin.sdf ; SSCE:Database Password=DB_PASSWORD")
    ''' <summary>
    ''' In VB the bound is the last index, so this array has six elements, 0 through 5.
    ''' </summary>
    Dim Variable_Help(5) As String
    Dim ASM_GENERAL As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    '--- GRAFIX VARIABLES ---
    Dim objDisplay_ParamsMemoryObject(6) As System.Drawing.Graphics
    ''' <summary>
    ''' These bitmap arrays pair by index with the Graphics arrays of the same name. Each has upper
    ''' bound 6, giving seven slots, and every slot is Nothing until assigned.
    ''' </summary>
    Dim objDisplayBitmap_ParamsMemoryObject(6) As Bitmap
    Dim objDisplay_ChartMemoryObject(6) As System.Drawing.Graphics
    Dim objDisplayBitmap_ChartMemoryObject(6) As Bitmap
    Dim objDisplay_GraphMemoryObject(6) As System.Drawing.Graphics
    Dim objDisplayBitmap_GraphMemoryObject(6) As Bitmap
    '--- PENS ---
    Dim LightGrayPen As New Pen(Color.LightGray)
    Dim BlackPen As New Pen(Color.Black)
    Dim RedPen As New Pen(Color.Red)
    Dim DarkRedPen As New Pen(Color.DarkRed)
    Dim BluePen As New Pen(Color.Blue)
    Dim LightGreenPen As New Pen(Color.LightGreen)
    Dim GreenPen As New Pen(Color.Green)
    Dim DarkGreenPen As New Pen(Color.DarkGreen)
    Dim BrownPen As New Pen(Color.Brown)
    Dim LightBluePen As New Pen(Color.LightSteelBlue)
    Dim WhitePen As New Pen(Color.White)
    ''' <summary>
    ''' These pens and the matching brushes below start as plain black. Pen and brush colors can be
    ''' reassigned at runtime.
    ''' </summary>
    Dim GraphPenDark As New Pen(Color.Black)
    Dim GraphPenMedium As New Pen(Color.Black)
    Dim GraphPenLight As New Pen(Color.Black)
    Dim CategoryPen As New Pen(Color.Black)
    Dim StatementBluePen As New Pen(Color.FromArgb(0, 0, 198))
    Dim GraphPenDarkGray As New Pen(Color.DarkGray)
    Dim GraphPenGray As New Pen(Color.Gray)
    Dim YellowPen As New Pen(Color.Yellow)
    Dim ReportPen As New Pen(Color.Black)
    Dim ReportBrush As New SolidBrush(Color.Black)
    Dim CategoryBrush As New SolidBrush(Color.Black)
    Dim GraphBrushDark As New SolidBrush(Color.Black)
    Dim GraphBrushMedium As New SolidBrush(Color.Black)
    Dim GraphBrushLight As New SolidBrush(Color.Black)
    Dim LightGrayBrush As New SolidBrush(Color.LightGray)
    Dim VariableBrush As New SolidBrush(Color.Black)
    Dim WhiteBrush As New SolidBrush(Color.White)
    Dim BlueBrush As New SolidBrush(Color.Blue)
    Dim RedBrush As New SolidBrush(Color.Red)
    Dim BlackBrush As New SolidBrush(Color.Black)
    Dim BrownBrush As New SolidBrush(Color.Brown)
    Dim StatementGreenBrush As New SolidBrush(Color.FromArgb(115, 255, 115))
    Dim StatementYellowBrush As New SolidBrush(Color.FromArgb(255, 255, 115))
    ''' <summary>
    ''' This brush uses the same RGB value as StatementBluePen.
    ''' </summary>
    Dim StatementBlueBrush As New SolidBrush(Color.FromArgb(0, 0, 198))
    Dim DarkRedBrush As New SolidBrush(Color.DarkRed)
    Dim DarkGreenBrush As New SolidBrush(Color.DarkGreen)
    Dim GreenBrush As New SolidBrush(Color.Green)
    Dim GeneralBrush As New SolidBrush(Color.Black)
    Dim GeneralFont6 As New Font("Tahoma", 6, FontStyle.Regular)
    Dim GeneralFont7 As New Font("Tahoma", 7, FontStyle.Regular)
    Dim GeneralFontBold7 As New Font("Tahoma", 7, FontStyle.Bold)
    Dim GeneralFontBoldUnderline7 As New Font("Tahoma", 7, FontStyle.Underline Or FontStyle.Bold)
    Dim GeneralFont8 As New Font("Tahoma", 8, FontStyle.Regular)
    Dim HelpFont As New Font("Tahoma", 8, FontStyle.Bold)
    Dim GeneralFontBold8 As New Font("Tahoma", 8, FontStyle.Bold)
    Dim GeneralFontBoldUnderline8 As New Font("Tahoma", 8, FontStyle.Underline Or FontStyle.Bold)
    ''' <summary>
    ''' PiePV holds 9 rows by 4 columns, and PlV holds 251 rows by 3 columns.
    ''' </summary>
    Dim PiePV(8, 3) As String
    Dim PlV(250, 2) As String
    Dim ChartSlicePoints(2) As System.Drawing.Point
    ''' <summary>
    ''' Each array holds 151 Doubles, indices 0 to 150, and all start at zero.
    ''' </summary>
    Dim Fn_Variable_2_Values(150) As Double
    Dim Fn_Variable_7_Values(150) As Double
    Dim Fn_Variable_9_Values(150) As Double
    ''' <summary>
    ''' Fn_Variable_Values2 is 14 by 6. The two arrays after it have 14 entries each, so index 0 to
    ''' 13 lines up across all three.
    ''' </summary>
    Dim Fn_Variable_Values2(13, 5) As Double
    Dim Fn_Variable_Values2_Number_Of(13) As Double
    Dim Fn_Variable_Values_Balance(13) As Double
#End Region

End Class
