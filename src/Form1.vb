Imports System.Math
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Threading
Imports System.Drawing.Printing


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly. WithEvents lets
    ''' methods attach to their events through Handles clauses, and assigning a different object to
    ''' one of these fields moves those handlers from the old object onto the new one.
    ''' </summary>
    Friend WithEvents fraInvestParams As System.Windows.Forms.Panel
    ''' <summary>
    ''' MainMenu is the menu bar type that MenuItem entries can hang from, such as mnuClear,
    ''' mnuCurrent and the mnuMemory items declared here.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblV2 As System.Windows.Forms.Label
    Friend WithEvents picReduceInvestParams As System.Windows.Forms.PictureBox
    Friend WithEvents lblV1 As System.Windows.Forms.Label
    Friend WithEvents fraFinHideBegEnd As System.Windows.Forms.Panel
    Friend WithEvents fraFinHideAddValues As System.Windows.Forms.Panel
    Friend WithEvents fraInvestKeypad As System.Windows.Forms.Panel
    Friend WithEvents txtFinPayment As System.Windows.Forms.TextBox
    Friend WithEvents txtFinPayment2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFinAmount As System.Windows.Forms.TextBox
    Friend WithEvents picInvestKeypad As System.Windows.Forms.PictureBox
    Friend WithEvents picFinFunctions As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Seven ListView fields, lstMemory1 through lstMemory7, are declared, matching the seven items
    ''' mnuMemory1 through mnuMemory7. Controls held in separate fields can't be indexed like an
    ''' array, so code that picks one by number must map each value from 1 to 7 onto the right
    ''' field.
    ''' </summary>
    Friend WithEvents lstMemory7 As System.Windows.Forms.ListView
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents picFinKeypad As System.Windows.Forms.PictureBox
    Friend WithEvents txtInvAmount As System.Windows.Forms.TextBox
    Friend WithEvents fraFinKeypad As System.Windows.Forms.Panel
    Friend WithEvents picFinCalc As System.Windows.Forms.PictureBox
    Friend WithEvents fraFinCalc As System.Windows.Forms.Panel
    Friend WithEvents txtInvPayment2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' timNewButton, InvTimer1, InvTimNewButton and Timer1 are Windows Forms timers, so their Tick
    ''' events run on the form's UI thread. Handlers may touch controls directly, ticks never
    ''' overlap, and a slow handler holds up painting and input until it returns.
    ''' </summary>
    Friend WithEvents timNewButton As System.Windows.Forms.Timer
    Friend WithEvents fraHelp As System.Windows.Forms.Panel
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents txtInvPayment As System.Windows.Forms.TextBox
    Friend WithEvents fraGraph As System.Windows.Forms.Panel
    Friend WithEvents picChart As System.Windows.Forms.PictureBox
    Friend WithEvents fraChart As System.Windows.Forms.Panel
    Friend WithEvents InvTimer1 As System.Windows.Forms.Timer
    Friend WithEvents picProgressBar As System.Windows.Forms.PictureBox
    Friend WithEvents lstMemory6 As System.Windows.Forms.ListView
    Friend WithEvents fraProgressBar As System.Windows.Forms.Panel
    Friend WithEvents fraLoanAmort As System.Windows.Forms.Panel
    Friend WithEvents InvTimNewButton As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtPayment2 As System.Windows.Forms.TextBox
    Friend WithEvents fraRegister As System.Windows.Forms.Panel
    Friend WithEvents txtPayment As System.Windows.Forms.TextBox
    Friend WithEvents picReduceLoanParams As System.Windows.Forms.PictureBox
    Friend WithEvents fraLoanParameters As System.Windows.Forms.Panel
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents lstMemory5 As System.Windows.Forms.ListView
    Friend WithEvents picToolbar As System.Windows.Forms.PictureBox
    Friend WithEvents picType As System.Windows.Forms.PictureBox
    Friend WithEvents txtRegistrationCode As System.Windows.Forms.TextBox
    Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMemory6 As System.Windows.Forms.MenuItem
    Friend WithEvents lblSerialInstructions As System.Windows.Forms.Label
    Friend WithEvents mnuMemory5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMemory4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMemory3 As System.Windows.Forms.MenuItem
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents mnuMemory2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMemory1 As System.Windows.Forms.MenuItem
    Friend WithEvents lstMemory4 As System.Windows.Forms.ListView
    Friend WithEvents lstMemory1 As System.Windows.Forms.ListView
    Friend WithEvents lstAmort As System.Windows.Forms.ListView
    Friend WithEvents mnuCurrent As System.Windows.Forms.MenuItem
    Friend WithEvents picMemory As System.Windows.Forms.PictureBox
    Friend WithEvents fraMemory As System.Windows.Forms.Panel
    Friend WithEvents fraInvestChart As System.Windows.Forms.Panel
    Friend WithEvents picInvestGraph As System.Windows.Forms.PictureBox
    Friend WithEvents lstMemory2 As System.Windows.Forms.ListView
    Friend WithEvents fraInvestGraph As System.Windows.Forms.Panel
    Friend WithEvents picInvestChart As System.Windows.Forms.PictureBox
    Friend WithEvents lstInvestAmort As System.Windows.Forms.ListView
    Friend WithEvents fraInvestAmort As System.Windows.Forms.Panel
    Friend WithEvents lstMemory3 As System.Windows.Forms.ListView
    Friend WithEvents mnuMemory7 As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' Fields declared with Dim at class level are Private to Form1 and shared by all its methods,
    ''' so a value one handler leaves here is what the next handler reads. Integer and Double fields
    ''' start at 0, Boolean fields at False, and String and object fields at Nothing.
    ''' </summary>
    Dim intNoOfMemories As Integer
    Dim j() As String
    Dim strLblInvestAmount As String
    Dim strLblInvestTerm As String
    Dim strLblInvestRate As String
    Dim strLblInvestPayment As String
    ''' <summary>
    ''' A SqlCeDataReader yields no row until Read returns True, and it keeps its connection in use
    ''' until Close or Dispose. Held in a field, it stays reachable after the method that opened it
    ''' ends, so closing it falls to whichever code finishes with it.
    ''' </summary>
    Dim cmd As SqlCeCommand
    Dim dtr As SqlCeDataReader
    Dim strHelp As String
    Dim flgDisableEasyFinanceAsTrialExpired As Boolean
    Dim intInvestSelected As Integer
    Dim flgLblInvestPaymentEnabled As Boolean
    Dim flgInvestCanKeypadBePressed As Boolean
    Dim flgLblInvestTermEnabled As Boolean
    Dim flgLblInvestRateEnabled As Boolean
    Dim flgLblInvestAmountEnabled As Boolean
    Dim flgPoQuickIsRegistered As Boolean
    Dim sTemp As String
    Dim sDS As String
    Dim InvDecimal_Point As Boolean
    Dim SQL1 As String
    Dim flgDatabaseDidntExist As Boolean
    Dim intMemorySelected As Integer
    Dim intMemorisedDisplayType As Integer
    ''' <summary>
    ''' Enum members without explicit values are numbered from 0, so enumTab_Params is 0,
    ''' enumTab_Results 1, enumTab_Chart 2 and enumTab_Graph 3. Reordering the members changes the
    ''' number behind each one, including any number stored earlier.
    ''' </summary>
    Enum enumTab
        enumTab_Params
        enumTab_Results
        enumTab_Chart
        enumTab_Graph
    End Enum
    ''' <summary>
    ''' Boolean flags like this start False when the form is constructed, so any flag meant to begin
    ''' True has to be set before the code that first reads it runs.
    ''' </summary>
    Dim InvFlgEqualsWasLastButtonPressed As Boolean
    ''' <summary>
    ''' Double arithmetic never throws on division by zero: 1/0 gives Infinity and 0/0 gives NaN,
    ''' and NaN compares unequal even to itself. A zero divisor held in one of these fields
    ''' therefore passes silently into later results instead of raising an error.
    ''' </summary>
    Dim dblCost As Double
    Dim dblSalvage As Double
    Dim dblLife As Double
    Dim dblPeriod As Double
    Dim dblFactor As Double
    Dim InvflgPrintable As Boolean
    Dim flgInvestNewGreen As Boolean
    Dim intEasyFinanceFunctionSelected As Integer
    Dim dblResult As Double
    ''' <summary>
    ''' Each Bitmap holds GDI+ memory until Dispose. A Bitmap built from a Stream also needs that
    ''' stream left open for the bitmap's whole lifetime, so closing a stream a bitmap was made from
    ''' breaks later drawing of that bitmap.
    ''' </summary>
    Dim PERSISTENT_BITMAP_DDB As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FV As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_IPMT As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_IRR As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_MIRR As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_NPER As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_PPMT As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_NPV As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_PMT As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_PV As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_RATE As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_SLN As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_SYD As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinHelp As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_Invest As System.Drawing.Bitmap
    ''' <summary>
    ''' These Fin_ calculator fields parallel the unprefixed flgEqualsWasLastButtonPressed,
    ''' decimal_point, stroperator, strThisValue and strLastValue fields and the Inv prefixed set.
    ''' Three separate sets of keypad state therefore sit side by side, and a change to one set
    ''' never reaches the others.
    ''' </summary>
    Dim Fin_flgEqualsWasLastButtonPressed As Boolean
    Dim Fin_decimal_point As Boolean
    Dim Fin_stroperator As String
    Dim Fin_strThisValue As String
    Dim Fin_strLastValue As String
    Dim strLblVariable1 As String
    Dim strLblVariable2 As String
    Dim strLblVariable3 As String
    Dim strLblVariable4 As String
    Dim strLblVariable5 As String
    Dim intFunctionRef As Integer
    Dim strTempDesc As String
    Dim dblSCapital As Double
    ''' <summary>
    ''' Integer coordinates suit the Point structure and the drawing overloads that take Int32. A
    ''' Double assigned here is rounded, and a value beyond Integer range throws OverflowException
    ''' under default project settings.
    ''' </summary>
    Dim PreviousChartX2 As Integer
    Dim PreviousChartY2 As Integer
    Dim flgCanKeypadBePressed As Boolean
    Dim flgLblAmountEnabled As Boolean
    Dim flgLblRateEnabled As Boolean
    Dim flgLblPaymentEnabled As Boolean
    Dim flgLblTermEnabled As Boolean
    ''' <summary>
    ''' Holds a String, not a Boolean, so comparisons against it must use string values.
    ''' </summary>
    Dim flgType As String
    Dim strFinCalcBalance As String
    Dim InvStrOperator As String
    Dim InvStrThisValue As String
    Dim strLblVariable1Desc As String
    Dim strLblVariable2Desc As String
    Dim strLblVariable3Desc As String
    Dim strLblVariable4Desc As String
    Dim strLblVariable5Desc As String
    Dim flgNewGreen As Boolean
    Dim InvFlgGreen As Boolean
    Dim InvFlgNewGreen As Boolean
    Dim dblSInterest As Double
    Dim intGraphYModCounter As Integer
    Dim flgGreen As Boolean
    Dim iBC As Integer
    Dim dblSPayment As Double
    Dim dblRPayment As Double
    Dim iSC As Integer
    Dim iMS As Integer
    Dim intMod4Graph As Integer
    Dim intBarMonths As Integer
    Dim sEOSM As String
    Dim sMS As String
    Dim sME As String
    ''' <summary>
    ''' Declared String despite its d prefix. Date or numeric work on it needs conversion first.
    ''' </summary>
    Dim dDB4MS As String
    Dim dblProg As Double
    Dim intScaleY As Integer
    Dim strMoneyScale As String
    Dim dblRCapital As Double
    Dim dblRInterest As Double
    Dim iY0I As Integer
    ''' <summary>
    ''' Declared Double, so fractional values are kept here. Assigning it to an Integer rounds to
    ''' nearest even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim iG As Double
    Dim iSG As Double
    Dim dblYRange As Double
    Dim dBV As Double
    Dim dVM As Double
    Dim intPlot As Integer
    Dim dPT As Double
    Dim dMinV2P As Double
    Dim intCounterA As Integer
    Dim dMaxV2P As Double
    Dim iPCY As Integer
    Dim iPCY2 As Integer
    Dim iNOM As Integer
    ''' <summary>
    ''' objProgressBarBitmap is typed Image rather than Bitmap. Graphics.FromImage accepts it but
    ''' throws for an image with an indexed pixel format, and disposing the image while its Graphics
    ''' is still in use makes later drawing calls fail.
    ''' </summary>
    Dim objProgressBar As System.Drawing.Graphics
    Dim objProgressBarBitmap As System.Drawing.Image
    Dim intD As Integer
    Dim intCounterF As Integer
    Dim intLastIPB As Integer
    Dim PERSISTENT_BITMAP_Chart2 As System.Drawing.Bitmap
    Dim strFind As String
    Dim flgEqualsWasLastButtonPressed As Boolean
    Dim dblRate As Double
    Dim dblTerm As Double
    Dim dblPayment As Double
    Dim dblAmount As Double
    Dim strLblAmount As String
    Dim strLblRate As String
    Dim strLblTerm As String
    Dim strLblPAYMENT As String
    Dim flgAdjusted As Boolean
    Dim intSelected As Integer
    Dim F10 As Boolean
    Dim decimal_point As Boolean
    Dim stroperator As String
    Dim strThisValue As String
    Dim strLastValue As String
    Dim InvStrLastValue As String
    Dim flgPrintable As Boolean
    Dim intType As Integer
    ''' <summary>
    ''' A Stream keeps its underlying resource open until Close or Dispose is called. Reassigning
    ''' this field without closing the previous stream leaves that stream open.
    ''' </summary>
    Dim STREAM_GENERAL As IO.Stream
    Dim PERSISTENT_BITMAP_Type As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_Toolbar As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_Main As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_LoanParams As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_InvestParams As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_LoanTable As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_GoGreen As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_GoRed As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinCalc As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_NewGreen As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_NewRed As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_TableTitle As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinFunctions As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinKeypad As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinBefore As System.Drawing.Bitmap
    Dim PERSISTENT_BITMAP_FinAfter As System.Drawing.Bitmap
    ''' <summary>
    ''' SizeF is a structure holding Width and Height as Single, so this field always has a value,
    ''' starting at 0 by 0. It can take the result of Graphics.MeasureString directly, and both
    ''' dimensions are measured even though the name mentions only width.
    ''' </summary>
    Dim GeneralStringWidth As System.Drawing.SizeF
    Dim WELCOME_BITMAP As System.Drawing.Bitmap
    ''' <summary>
    ''' Each Graphics field here is declared beside a Bitmap field of matching name. A Graphics made
    ''' with Graphics.FromImage draws only into that one image, so replacing the Bitmap without
    ''' making a new Graphics keeps drawing into the old image. Both objects hold GDI+ resources
    ''' until Dispose.
    ''' </summary>
    Dim objDisplay_FinFunctionsObject As System.Drawing.Graphics
    Dim objDisplayBitmap_FinFunctionsObject As System.Drawing.Bitmap
    Dim objDisplay_FinKeypadObject As System.Drawing.Graphics
    Dim objDisplayBitmap_FinKeypadObject As System.Drawing.Bitmap
    Dim objDisplay_MEMORYObject As System.Drawing.Graphics
    Dim objDisplayBitmap_MEMORYObject As System.Drawing.Bitmap
    Dim objDisplay_TypeToolbarObject As System.Drawing.Graphics
    Dim objDisplayBitmap_TypeToolbarObject As System.Drawing.Bitmap
    Dim objDisplay_TableTitleObject As System.Drawing.Graphics
    Dim objDisplayBitmap_TableTitleObject As System.Drawing.Bitmap
    Dim objDisplay_ToolbarObject As System.Drawing.Graphics
    Dim objDisplayBitmap_ToolbarObject As System.Drawing.Bitmap
    Dim objDisplay_GraphObject As System.Drawing.Graphics
    Dim objDisplayBitmap_GraphObject As System.Drawing.Bitmap
    Dim objDisplay_Graph1Object As System.Drawing.Graphics
    Dim objDisplayBitmap_Graph1Object As System.Drawing.Bitmap
    Dim objDisplay_Graph2Object As System.Drawing.Graphics
    Dim objDisplayBitmap_Graph2Object As System.Drawing.Bitmap
    Dim objDisplay_LoanTableObject As System.Drawing.Graphics
    Dim objDisplayBitmap_LoanTableObject As System.Drawing.Bitmap
    Dim objDisplay_MainObject As System.Drawing.Graphics
    Dim objDisplayBitmap_MainObject As System.Drawing.Bitmap
    Dim objDisplay_LoanParamsObject As System.Drawing.Graphics
    Dim objDisplayBitmap_LoanParamsObject As System.Drawing.Bitmap
    Dim objDisplay_InvestParamsObject As System.Drawing.Graphics
    Dim objDisplayBitmap_InvestParamsObject As System.Drawing.Bitmap
    Dim objDisplay_Chart2Object As System.Drawing.Graphics
    Dim objDisplayBitmap_Chart2Object As System.Drawing.Bitmap
    Dim objDisplay_ChartObject As System.Drawing.Graphics
    Dim objDisplayBitmap_ChartObject As System.Drawing.Bitmap
    Dim objDisplay_ChartInvestObject As System.Drawing.Graphics
    Dim objDisplayBitmap_ChartInvestObject As System.Drawing.Bitmap
    Dim objDisplay_FinCalcObject As System.Drawing.Graphics
    Dim objDisplayBitmap_FinCalcObject As System.Drawing.Bitmap
    Dim objDisplay_InvestObject As System.Drawing.Graphics
    Dim objDisplayBitmap_InvestObject As System.Drawing.Bitmap

    Dim iPRY As Integer
    Dim iPCX As Integer
    Dim iPRX As Integer
    Dim intPieX As Integer
    Dim intPieY As Integer
    Dim dPSF As Double
    Dim iPRP As Integer
    Dim i4 As Integer
    Dim intB As Integer
    Dim i9 As Integer
    Dim dblThisCatTotal As Double
    Dim strLastLine As String
    Dim dblOTotal As Double
    ''' <summary>
    ''' Color is a structure, so colM starts as Color.Empty rather than black. Color.FromArgb throws
    ''' ArgumentException when any component is outside 0 to 255, which bounds what RGB_RED,
    ''' RGB_GREEN and RGB_BLUE may hold when passed to it.
    ''' </summary>
    Dim colM As System.Drawing.Color
    Dim RGB_RED As Integer
    Dim RGB_GREEN As Integer
    Dim RGB_BLUE As Integer
    Dim intcounterdispPos As Integer
    Dim F12 As Boolean
    Dim i6 As Integer
    Dim iLPX As Integer
    Dim iLPY As Integer
    Dim dblTemp As Double
    ''' <summary>
    ''' Declared String despite its col prefix, unlike colM, so turning it into a Color needs an
    ''' explicit conversion or parse.
    ''' </summary>
    Dim colS As String
    Dim RGB_R As Integer
    Dim RGB_G As Integer
    Dim RGB_B As Integer
    ''' <summary>
    ''' Math.Sin and Math.Cos take angles in radians, so an angle in degrees must first be
    ''' multiplied by PI/180. For example, 90 degrees is about 1.5708 radians, whose sine is 1 and
    ''' cosine is about 0.
    ''' </summary>
    Dim ChartRadAngle As Double
    ''' <summary>
    ''' In Visual Basic .NET a single As clause applies to every name before it, so ChartSinResult
    ''' is a Double as well as ChartCosResult.
    ''' </summary>
    Dim ChartSinResult, ChartCosResult As Double 'Sin and cos values.
    Dim PreviousChartX1 As Integer
    Dim PreviousChartY1 As Integer
    Dim ThisChartX1 As Integer
    Dim ThisChartY1 As Integer
    Dim ThisChartX2 As Integer
    Dim ThisChartY2 As Integer
    ''' <summary>
    ''' ChartBitmap1 and ChartBitmap1Display are separate images, each declared beside its own
    ''' Graphics field. A Graphics made from one image never changes the other, so the display
    ''' bitmap shows new drawing only after that drawing is copied onto it.
    ''' </summary>
    Dim ChartBitmap1 As System.Drawing.Bitmap
    Dim objDrawChartExpense As System.Drawing.Graphics
    Dim ChartBitmap1Display As System.Drawing.Bitmap
    Dim objDrawChartExpenseDisplay As System.Drawing.Graphics
    ''' <summary>
    ''' Date fields start at Date.MinValue. Subtracting one Date from another gives a TimeSpan whose
    ''' TotalSeconds is a Double, the type of dblSecondsDifference, and a start time still at its
    ''' default makes that difference enormous.
    ''' </summary>
    Dim datTimeNow As Date
    Dim datTimeBefore As Date
    Dim dblSecondsDifference As Double
    ''' <summary>
    ''' These Integer fields, like Box_Selected and Lastboxclicked below, start at 0. Until code
    ''' assigns them, that starting value can't be told apart from a real selection of 0.
    ''' </summary>
    Dim Fn_Variable_2_Pointer As Integer
    Dim Fn_Variable_7_Pointer As Integer
    Dim Fn_Variable_9_Pointer As Integer
    Dim Box_Selected As Integer
    Dim flgValues As Boolean
    Dim Lastboxclicked As Integer

End Class
