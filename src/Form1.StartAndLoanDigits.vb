' Starts the finance calculator as a single instance, prepares its drawing surfaces at load time,
' and handles the loan keypad's digit and clear keys. Main either brings an existing window titled
' "Easy Finance" to the front or runs a new Form1, whose Load handler loads embedded GIFs into
' persistent bitmaps and composes them onto off-screen bitmaps that picture boxes display. Each
' key press edits the raw entry in txtPayment, Update2 formats it into txtPayment2, and Update_Box
' copies that into whichever loan parameter intSelected picks. Selected_Three then checks those
' four parameter strings, marking non-numeric ones as "???" and re-enabling Timer1 once at least
' three are numeric.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Shared Sub Main()
        ' FindWindow returns a nonzero handle when a top-level window already has this exact
        ' title, and VB treats any nonzero Integer as True in the If below.
        Dim hwnd As Integer = FindWindow(Nothing, "Easy Finance".ToCharArray)
        If hwnd Then
            SetForegroundWindow(hwnd)
        Else
            ' Application.Run blocks until the new form closes, so only this branch keeps the
            ' process alive; the other branch just returns and the process ends.
            System.Windows.Forms.Application.Run(New Form1)
        End If
    End Sub

#Region " Form Load "
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' IPB is called with rising numbers from 1 to 21 between loading stages, and CloPB is
        ' called once after Set_Up; InitPB must run first.
        InitPB()

        lblSerial.TextAlign = ContentAlignment.TopCenter
        lblSerialInstructions.TextAlign = ContentAlignment.TopCenter
        ' Detects the culture's date order by parsing an ambiguous date: a day-first culture reads
        ' "01/05/2001" as 1 May, so Month gives 5 and sDS becomes "UK"; a month-first culture
        ' reads it as 5 January, Month gives 1, and sDS becomes "US".
        If Month(CDate("01/05/2001")) = 5 Then
            sDS = "UK"
        Else
            sDS = "US"
        End If

        Initialise_Database()
        ' cn stays open from here until the cn.Close at the end of this handler, so
        ' Initialise_Storage, Set_Up and everything between them run with the connection open.
        cn.Open()
        ' The financial calculator's last and current values start as the string "0", not as empty
        ' strings.
        Fin_strLastValue = "0" : Fin_strThisValue = "0"

        ' Every image uses the same load pattern: the shared STREAM_GENERAL is reassigned to an
        ' embedded resource, and a Bitmap is built from it. Resource names must match the embedded
        ' names exactly, including the "EasyFinance." prefix, because GetManifestResourceStream
        ' returns Nothing for an unknown name and the Bitmap constructor then fails.
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.DDB.gif")
        PERSISTENT_BITMAP_DDB = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FV.gif")
        PERSISTENT_BITMAP_FV = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.IPMT.gif")
        PERSISTENT_BITMAP_IPMT = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FinHelp.gif")
        PERSISTENT_BITMAP_FinHelp = New Bitmap(STREAM_GENERAL)
        IPB(1)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.IRR.gif")
        PERSISTENT_BITMAP_IRR = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.MIRR.gif")
        PERSISTENT_BITMAP_MIRR = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.NPER.gif")
        PERSISTENT_BITMAP_NPER = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.PPMT.gif")
        PERSISTENT_BITMAP_PPMT = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.NPV.gif")
        PERSISTENT_BITMAP_NPV = New Bitmap(STREAM_GENERAL)
        IPB(2)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.PMT.gif")
        PERSISTENT_BITMAP_PMT = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.PV.gif")
        PERSISTENT_BITMAP_PV = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.Rate.gif")
        PERSISTENT_BITMAP_RATE = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.SLN.gif")
        PERSISTENT_BITMAP_SLN = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.SYD.gif")
        PERSISTENT_BITMAP_SYD = New Bitmap(STREAM_GENERAL)
        IPB(3)
        intFunctionRef = 1
        Box_Selected = 1

        ' FormatNumber with 2 decimals, a leading digit, no parentheses and no grouping gives
        ' "0.00", or "0,00" where the culture uses a comma as the decimal separator. The cmd digit
        ' handlers and cmdClear test for exactly these two strings.
        txtAmount.Text = FormatNumber("0", 2, True, False, False)
        txtPayment.Text = FormatNumber("0", 2, True, False, False)
        txtPayment2.Text = FormatNumber("0", 2, True, False, False)
        ' The financial-calculator fields use 6 decimals, so they start as "0.000000" rather than
        ' the two-decimal zero used by the loan fields.
        txtFinAmount.Text = FormatNumber("0", 6, True, False, False)
        txtFinPayment.Text = FormatNumber("0", 6, True, False, False)
        txtFinPayment2.Text = FormatNumber("0", 6, True, False, False)

        ' The parameter strings start as the non-numeric words "RATE", "AMOUNT", "TERM" and
        ' "PAYMENT". Selected_Three tests them with IsNumeric, so these placeholders count as
        ' blank until a number is typed.
        strLblRate = "RATE"
        strLblAmount = "AMOUNT"
        strLblTerm = "TERM"
        strLblPAYMENT = "PAYMENT"
        IPB(4)
        strLblInvestAmount = "AMOUNT"
        strLblInvestTerm = "TERM"
        strLblInvestRate = "RATE"
        strLblInvestPayment = "PAYMENT"

        ' All four loan and all four investment parameters start enabled; Selected_Three later
        ' clears a loan flag when its value is not numeric.
        flgLblAmountEnabled = True
        flgLblRateEnabled = True
        flgLblPaymentEnabled = True
        flgLblTermEnabled = True
        flgLblInvestAmountEnabled = True
        flgLblInvestRateEnabled = True
        flgLblInvestPaymentEnabled = True
        flgLblInvestTermEnabled = True

        intType = 0

        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FinBefore.gif")
        PERSISTENT_BITMAP_FinBefore = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FinAfter.gif")
        PERSISTENT_BITMAP_FinAfter = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.Blank.gif")
        PERSISTENT_BITMAP_Chart2 = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.GoGreen.gif")
        PERSISTENT_BITMAP_GoGreen = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.GoRed.gif")
        PERSISTENT_BITMAP_GoRed = New Bitmap(STREAM_GENERAL)
        IPB(5)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.NewGreen.gif")
        PERSISTENT_BITMAP_NewGreen = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.NewRed.gif")
        PERSISTENT_BITMAP_NewRed = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.ReduceFinCalc.gif")
        PERSISTENT_BITMAP_FinCalc = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FinKeypad.gif")
        PERSISTENT_BITMAP_FinKeypad = New Bitmap(STREAM_GENERAL)
        IPB(6)
        ' Each display surface pairs an off-screen Bitmap with a Graphics object made from it. The
        ' template is drawn at the origin, and the Bitmap becomes a picture box's Image, so later
        ' drawing through that Graphics changes what the box shows once it repaints.
        objDisplayBitmap_FinKeypadObject = New Bitmap(232, 147)
        objDisplay_FinKeypadObject = Graphics.FromImage(objDisplayBitmap_FinKeypadObject)
        objDisplay_FinKeypadObject.DrawImage(PERSISTENT_BITMAP_FinKeypad, 0, 0)
        picFinKeypad.Image = objDisplayBitmap_FinKeypadObject
        IPB(7)
        ' Chart2 holds Blank.gif and is reused as the empty background for picChart here and,
        ' shifted to (1,13), for picGraph.
        objDisplayBitmap_Chart2Object = New Bitmap(232, 147)
        objDisplay_Chart2Object = Graphics.FromImage(objDisplayBitmap_Chart2Object)
        objDisplay_Chart2Object.DrawImage(PERSISTENT_BITMAP_Chart2, 0, 0)
        picChart.Image = objDisplayBitmap_Chart2Object

        objDisplayBitmap_ChartObject = New Bitmap(232, 147)
        objDisplay_ChartObject = Graphics.FromImage(objDisplayBitmap_ChartObject)
        objDisplayBitmap_ChartInvestObject = New Bitmap(232, 147)
        objDisplay_ChartInvestObject = Graphics.FromImage(objDisplayBitmap_ChartInvestObject)

        objDisplayBitmap_MEMORYObject = New Bitmap(240, 180)
        objDisplay_MEMORYObject = Graphics.FromImage(objDisplayBitmap_MEMORYObject)
        ' Seven slots, indexes 0 to 6, each get a params, a chart and a graph surface, so these
        ' three arrays need an upper bound of at least 6.
        For i As Integer = 0 To 6
            objDisplayBitmap_ParamsMemoryObject(i) = New Bitmap(232, 147)
            objDisplay_ParamsMemoryObject(i) = Graphics.FromImage(objDisplayBitmap_ParamsMemoryObject(i))
            objDisplayBitmap_ChartMemoryObject(i) = New Bitmap(232, 147)
            objDisplay_ChartMemoryObject(i) = Graphics.FromImage(objDisplayBitmap_ChartMemoryObject(i))
            objDisplayBitmap_GraphMemoryObject(i) = New Bitmap(240, 180)
            objDisplay_GraphMemoryObject(i) = Graphics.FromImage(objDisplayBitmap_GraphMemoryObject(i))
        Next
        IPB(8)
        objDisplayBitmap_GraphObject = New Bitmap(240, 180)
        objDisplay_GraphObject = Graphics.FromImage(objDisplayBitmap_GraphObject)
        objDisplay_GraphObject.DrawImage(PERSISTENT_BITMAP_Chart2, 1, 13)
        picGraph.Image = objDisplayBitmap_GraphObject

        objDisplayBitmap_Graph1Object = New Bitmap(240, 180)
        objDisplay_Graph1Object = Graphics.FromImage(objDisplayBitmap_Graph1Object)
        objDisplayBitmap_Graph2Object = New Bitmap(240, 180)
        objDisplay_Graph2Object = Graphics.FromImage(objDisplayBitmap_Graph2Object)

        IPB(9)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.B0Blank.gif")
        PERSISTENT_BITMAP_Type = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.ReduceLoanParams.gif")
        PERSISTENT_BITMAP_LoanParams = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.ReduceInvestParams.gif")
        PERSISTENT_BITMAP_InvestParams = New Bitmap(STREAM_GENERAL)
        IPB(10)
        objDisplayBitmap_TypeToolbarObject = New Bitmap(240, 20)
        objDisplay_TypeToolbarObject = Graphics.FromImage(objDisplayBitmap_TypeToolbarObject)
        objDisplay_TypeToolbarObject.DrawImage(PERSISTENT_BITMAP_Type, 0, 0)
        picType.Image = objDisplayBitmap_TypeToolbarObject

        IPB(11)
        IPB(12)

        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.InvestKeypad.gif")
        PERSISTENT_BITMAP_Invest = New Bitmap(STREAM_GENERAL)
        ' The investment keypad is 229x39; the GoRed image is drawn at (168,20) over the template,
        ' so it appears on top of it.
        objDisplayBitmap_InvestObject = New Bitmap(229, 39)
        objDisplay_InvestObject = Graphics.FromImage(objDisplayBitmap_InvestObject)
        objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_Invest, 0, 0)
        objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20)
        picInvestKeypad.Image = objDisplayBitmap_InvestObject
        IPB(13)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.MainToolbar.gif")
        PERSISTENT_BITMAP_Toolbar = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.FinFunctions.gif")
        PERSISTENT_BITMAP_FinFunctions = New Bitmap(STREAM_GENERAL)
        IPB(14)
        ' The functions strip is composed here, but this handler attaches no picture box to it.
        objDisplayBitmap_FinFunctionsObject = New Bitmap(240, 37)
        objDisplay_FinFunctionsObject = Graphics.FromImage(objDisplayBitmap_FinFunctionsObject)
        objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_FinFunctions, 0, 0)

        IPB(15)
        objDisplayBitmap_ToolbarObject = New Bitmap(240, 37)
        objDisplay_ToolbarObject = Graphics.FromImage(objDisplayBitmap_ToolbarObject)
        objDisplay_ToolbarObject.DrawImage(PERSISTENT_BITMAP_Toolbar, 0, 0)
        picToolbar.Image = objDisplayBitmap_ToolbarObject

        IPB(16)

        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.Main.gif")
        PERSISTENT_BITMAP_Main = New Bitmap(STREAM_GENERAL)
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.Welcome.gif")
        WELCOME_BITMAP = New Bitmap(STREAM_GENERAL)
        objDisplayBitmap_MainObject = New Bitmap(240, 212)
        objDisplay_MainObject = Graphics.FromImage(objDisplayBitmap_MainObject)
        ' Draw order matters because later images cover earlier ones: the main template goes
        ' first, then GoRed at (173,187), then the welcome image at (4,11). Selected_Three draws
        ' GoGreen at the same (173,187) spot to swap that indicator.
        objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_Main, 0, 0)
        objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187)
        objDisplay_MainObject.DrawImage(WELCOME_BITMAP, 4, 11)

        IPB(17)

        Is_Registered()

        ' picMain receives the composed main bitmap only after Is_Registered has run.
        picMain.Image = objDisplayBitmap_MainObject

        IPB(18)

        objDisplayBitmap_LoanParamsObject = New Bitmap(232, 147)
        objDisplay_LoanParamsObject = Graphics.FromImage(objDisplayBitmap_LoanParamsObject)
        objDisplayBitmap_InvestParamsObject = New Bitmap(232, 147)
        objDisplay_InvestParamsObject = Graphics.FromImage(objDisplayBitmap_InvestParamsObject)

        IPB(19)

        objDisplayBitmap_FinCalcObject = New Bitmap(232, 147)
        objDisplay_FinCalcObject = Graphics.FromImage(objDisplayBitmap_FinCalcObject)

        IPB(20)

        ' Initialise_Storage and Set_Up run after every surface above exists, so they can draw on
        ' any of them.
        Initialise_Storage()

        IPB(21)

        Set_Up()
        CloPB()
        cn.Close()
    End Sub
#End Region

#Region " Calculator Code "


    ' Happens when the CLEAR button is pressed
    Private Sub cmdClear()
        ' When the entry still shows the formatted zero, it is emptied first; the unconditional
        ' reset below then does the same, so the result is identical either way.
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        decimal_point = False
        ' Clearing drops the pending operator and both operands, so no half-finished calculation
        ' survives CLEAR.
        stroperator = "" : strThisValue = "0" : strLastValue = "0"
        ' With txtPayment empty, Update2 writes the formatted zero into txtPayment2, and
        ' Update_Box copies it into the selected parameter. For example, with intSelected 2,
        ' strLblTerm becomes "0".
        txtPayment.Text = "" : Update2() : Update_Box()
    End Sub

    Public Sub Update2()
        ' FormatNumber throws on text that is not numeric; with Resume Next, txtPayment2 then
        ' keeps its previous value instead of raising an error.
        On Error Resume Next
        ' An empty or lone "." entry is shown as zero. Otherwise the raw digits are formatted to
        ' two decimals, so "12" shows as "12.00".
        If RTrim(txtPayment.Text) <> "" And RTrim(txtPayment.Text) <> "." Then
            txtPayment2.Text = FormatNumber(txtPayment.Text, 2, True, False, False)
        Else
            txtPayment2.Text = FormatNumber("0", 2, True, False, False)
        End If
    End Sub

    Private Sub Update_Box()
        ' intSelected chooses the target: 0 is amount, 1 is rate, 2 is term and 3 is payment.
        ' Every case also mirrors the formatted value into txtAmount. Any other value changes no
        ' parameter, but UpdateLoanParams still runs.
        Select Case intSelected
            Case 0
                txtAmount.Text = txtPayment2.Text
                strLblAmount = txtPayment2.Text
            Case 1
                txtAmount.Text = txtPayment2.Text
                strLblRate = txtPayment2.Text
            Case 2
                txtAmount.Text = txtPayment2.Text
                ' The term is stored without decimals, so a formatted "12.00" becomes "12".
                strLblTerm = FormatNumber(txtPayment2.Text, 0, True, False, False)
            Case 3
                txtAmount.Text = txtPayment2.Text
                strLblPAYMENT = txtPayment2.Text
        End Select
        UpdateLoanParams()
    End Sub

    Private Sub Selected_Three()
        ' Nothing is validated or redrawn while flgPrintable is set.
        If flgPrintable Then Exit Sub
        ' Validation runs only when at least three of the four parameters are numeric; with two or
        ' fewer, the method changes nothing, Timer1 included.
        If (IsNumeric(strLblAmount) And IsNumeric(strLblRate) And IsNumeric(strLblTerm)) Or _
        (IsNumeric(strLblAmount) And IsNumeric(strLblRate) And IsNumeric(strLblPAYMENT)) Or _
        (IsNumeric(strLblAmount) And IsNumeric(strLblPAYMENT) And IsNumeric(strLblTerm)) Or _
        (IsNumeric(strLblPAYMENT) And IsNumeric(strLblRate) And IsNumeric(strLblTerm)) Then
            Dim flg As Boolean

            ' Avoid divide by zero errors
            If IsNumeric(strLblAmount) Then
                ' A zero or negative value is still numeric, so it does not become "???". Instead,
                ' the main display is redrawn with the green indicator, and its enabled flag is
                ' set back to True.
                If CDbl(strLblAmount) <= 0 Then
                    Timer1.Enabled = False
                    Main_CLS()
                    objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                    Display_Main()
                    flgLblAmountEnabled = True
                    flg = True
                End If
            End If
            If IsNumeric(strLblRate) Then
                If CDbl(strLblRate) <= 0 Then
                    Timer1.Enabled = False
                    Main_CLS()
                    objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                    Display_Main()
                    flgLblRateEnabled = True
                    flg = True
                End If
            End If
            If IsNumeric(strLblTerm) Then
                If CDbl(strLblTerm) <= 0 Then
                    Timer1.Enabled = False
                    Main_CLS()
                    objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                    Display_Main()
                    flgLblTermEnabled = True
                    flg = True
                End If
            End If
            If IsNumeric(strLblPAYMENT) Then
                If CDbl(strLblPAYMENT) <= 0 Then
                    Timer1.Enabled = False
                    Main_CLS()
                    objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                    Display_Main()
                    flgLblPaymentEnabled = True
                    flg = True
                End If
            End If

            ' IF A PARAMETER IS BLANK (???), THEN DON'T TRY AND CALCULATE IT     
            If Not IsNumeric(strLblAmount) Then
                flgLblAmountEnabled = False
                strLblAmount = "???"
                UpdateLoanParams()
                Main_CLS()
                objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                Display_Main()
            End If
            If Not IsNumeric(strLblRate) Then
                flgLblRateEnabled = False
                strLblRate = "???"
                UpdateLoanParams()
                Main_CLS()
                objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                Display_Main()
            End If
            If Not IsNumeric(strLblTerm) Then
                flgLblTermEnabled = False
                strLblTerm = "???"
                UpdateLoanParams()
                Main_CLS()
                objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                Display_Main()
            End If
            If Not IsNumeric(strLblPAYMENT) Then
                flgLblPaymentEnabled = False
                strLblPAYMENT = "???"
                UpdateLoanParams()
                Main_CLS()
                objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187)
                Display_Main()
            End If

            ' Timer1 ends enabled whenever the three-of-four condition held, even if a zero or
            ' negative check above disabled it.
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub cmd0()
        ' A freshly cleared entry shows the formatted zero; emptying it makes the pressed digit
        ' replace the zero instead of being appended after "0.00".
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' txtPayment keeps only raw typed characters; formatting is done into txtPayment2 by
        ' Update2.
        txtPayment.Text = txtPayment.Text & "0"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd1()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Digits accumulate left to right: pressing 1 then 2 gives "12", which Update2 shows as
        ' "12.00" and Update_Box stores in the selected parameter.
        txtPayment.Text = txtPayment.Text & "1"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd2()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' With the term selected, the stored value loses its decimals in Update_Box, so typing 2
        ' stores "2".
        txtPayment.Text = txtPayment.Text & "2"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd3()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Every key press pushes the value straight into the selected parameter and refreshes the
        ' parameter display; no separate confirm step exists.
        txtPayment.Text = txtPayment.Text & "3"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd4()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Digit keys only append and never set decimal_point; they clear it only when they replace
        ' the formatted zero.
        txtPayment.Text = txtPayment.Text & "4"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd5()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Each of these digit handlers differs only in the character it appends; a change to the
        ' zero-replacement rule has to be made in all ten.
        txtPayment.Text = txtPayment.Text & "5"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd6()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' When the entry reads "0,00" in a comma-decimal culture, it is replaced just as "0.00"
        ' is.
        txtPayment.Text = txtPayment.Text & "6"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd7()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' An entry such as "." followed by 7 becomes ".7", which Update2 formats as "0.70".
        txtPayment.Text = txtPayment.Text & "7"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd8()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Leading zeros stay in the raw text, as in "08", but formatting removes them from the
        ' shown value, giving "8.00".
        txtPayment.Text = txtPayment.Text & "8"
        Update2()
        Update_Box()
    End Sub

    Private Sub cmd9()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If
        ' Update2 runs before Update_Box because Update_Box reads the formatted txtPayment2, not
        ' the raw entry.
        txtPayment.Text = txtPayment.Text & "9"
        Update2()
        Update_Box()
    End Sub

#End Region

End Class
