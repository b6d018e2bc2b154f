Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports System.Threading
Imports System.Reflection


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Code "
    'User Clicks on the Reduce button: Need to work out which value to reduce

    '- When they click the textbox to reduce or expand the on-screen keypad we will encase this sub in such a way
    'that if the textbox in question is enabled AND its not '???' THEN we can expand/reduce the keypad.
    Private Sub picReduceInvestParams_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picReduceInvestParams.MouseDown
        'INVEST
        If e.X >= 127 And e.X <= 214 And e.Y >= 116 And e.Y <= 129 Then 'end-invest amount
            ' The four hit areas share the x range 127-214 and differ by y: payment 29-42, rate
            ' 58-71, term 87-100, amount 116-129. A disabled field ignores the click before any
            ' sound plays.
            If flgLblInvestAmountEnabled = False Then Exit Sub
            PlaySound.ClickItem()
            If F10 = True Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", MsgBoxStyle.Exclamation, "Trial.")
                Exit Sub
            Else
                ' A field shown as "???" is the one being calculated, so it can't be picked for
                ' entry.
                If strLblInvestAmount = "???" Then Exit Sub

                ' intInvestSelected records the clicked field: 0 amount, 1 rate, 2 term, 3
                ' payment.
                intInvestSelected = 0
                ' The entry buffers are reset before InvSelected_Three checks again which fields
                ' hold numbers.
                InvCmdClear()
                InvSelected_Three()
            End If
        End If
        If e.X >= 127 And e.X <= 214 And e.Y >= 58 And e.Y <= 71 Then 'end-invest rate
            If flgLblInvestRateEnabled = False Then Exit Sub
            PlaySound.ClickItem()
            If F10 = True Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", MsgBoxStyle.Exclamation, "Trial.")
                Exit Sub
            Else
                If strLblInvestRate = "???" Then Exit Sub

                intInvestSelected = 1
                InvCmdClear()
                InvSelected_Three()
            End If
        End If
        If e.X >= 127 And e.X <= 214 And e.Y >= 87 And e.Y <= 100 Then 'end-invest term
            If flgLblInvestTermEnabled = False Then Exit Sub
            PlaySound.ClickItem()
            If F10 = True Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", MsgBoxStyle.Exclamation, "Trial.")
                Exit Sub
            Else
                If strLblInvestTerm = "???" Then Exit Sub

                intInvestSelected = 2
                InvCmdClear()
                InvSelected_Three()
            End If
        End If
        If e.X >= 127 And e.X <= 214 And e.Y >= 29 And e.Y <= 42 Then 'end-invest payment
            If flgLblInvestPaymentEnabled = False Then Exit Sub
            PlaySound.ClickItem()
            If F10 = True Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", MsgBoxStyle.Exclamation, "Trial.")
            Else
                If strLblInvestPayment = "???" Then Exit Sub

                intInvestSelected = 3
                InvCmdClear()
                InvSelected_Three()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resets keypad entry: decimal-point flag off, no pending operator, both operands "0" and an
    ''' empty text box, then refreshes through InvUpdate2 and InvUpdate_Box. Both "0.00" and "0,00"
    ''' are matched so a zero in either decimal-separator style is treated alike.
    ''' </summary>
    Private Sub InvCmdClear()
        'Need to clear the text box as well here
        'To clear the text box when user redefines it

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If

        InvDecimal_Point = False

        InvStrOperator = ""
        InvStrThisValue = "0"
        InvStrLastValue = "0"

        txtInvPayment.Text = ""


        InvUpdate2()

        InvUpdate_Box()

    End Sub

    'Its a valid combination of three - therefore calculate
    Private Sub InvSelected_Three()

        ' Nothing changes while printing. Past this point the work runs only when at least three
        ' of the four fields parse as numbers. Placeholders like "AMOUNT" from New_Invest and
        ' "???" never do, so at most one field stays unknown.
        If InvflgPrintable = True Then
            Exit Sub        'if the app is printing it
        End If
        '===================================================

        If (IsNumeric(strLblInvestAmount) = True And IsNumeric(strLblInvestRate) = True And IsNumeric(strLblInvestTerm) = True) Or (IsNumeric(strLblInvestAmount) = True And IsNumeric(strLblInvestRate) = True And IsNumeric(strLblInvestPayment) = True) Or (IsNumeric(strLblInvestAmount) = True And IsNumeric(strLblInvestPayment) = True And IsNumeric(strLblInvestTerm) = True) Or (IsNumeric(strLblInvestPayment) = True And IsNumeric(strLblInvestRate) = True And IsNumeric(strLblInvestTerm) = True) Then
            'Now can specify which one we are calculating - Valid combinations of 3

            'If a value is not numeric then it is '???' as it cannot be anything else.

            Dim flgReturn As Boolean

            'User has selected a number - work out which one it was and inform user how to proceed
            '- stop the timer - as they can choose any 3 - to give the missing figure....


            If IsNumeric(strLblInvestAmount) = True Then
                ' A value of zero or less counts as not yet given: the field stays enabled so it
                ' can be entered again, and GO is drawn green while the flashing stops. CDbl is
                ' only reached after IsNumeric has passed.
                If CDbl(strLblInvestAmount) <= 0 Then
                    '- stop the timer - as they can choose any 3 - to give the missing figure....
                    'Could be Amount...
                    InvTimer1.Enabled = False
                    InvestKeypad_CLS()
                    objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                    Display_InvestKeypad()
                    flgLblInvestAmountEnabled = True
                    flgReturn = True
                End If
            End If

            If IsNumeric(strLblInvestRate) = True Then
                If CDbl(strLblInvestRate) <= 0 Then
                    'Could be Rate...
                    '- stop the timer - as they can choose any 3 - to give the missing figure....
                    InvTimer1.Enabled = False
                    InvestKeypad_CLS()
                    objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                    Display_InvestKeypad()
                    flgLblInvestRateEnabled = True
                    flgReturn = True
                End If
            End If

            If IsNumeric(strLblInvestTerm) = True Then
                If CDbl(strLblInvestTerm) <= 0 Then
                    'Could be Term...
                    '- stop the timer - as they can choose any 3 - to give the missing figure....
                    InvTimer1.Enabled = False
                    InvestKeypad_CLS()
                    objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                    Display_InvestKeypad()
                    flgLblInvestTermEnabled = True
                    flgReturn = True
                End If
            End If

            If IsNumeric(strLblInvestPayment) = True Then
                If CDbl(strLblInvestPayment) <= 0 Then
                    'Could be Payment... ??
                    '- stop the timer - as they can choose any 3 - to give the missing figure....
                    InvTimer1.Enabled = False
                    InvestKeypad_CLS()
                    objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                    Display_InvestKeypad()
                    flgLblInvestPaymentEnabled = True
                    flgReturn = True
                End If
            End If

            '-----------------------------------------

            If IsNumeric(strLblInvestAmount) = False Then
                'Could be Amount...
                flgLblInvestAmountEnabled = False
                ' The one non-numeric field is the value to be worked out. It is shown as "???"
                ' and disabled so picReduceInvestParams_MouseDown ignores clicks on it. At most
                ' one field can get here, since three passed IsNumeric.
                strLblInvestAmount = "???"
                UpdateInvestParams()
                InvestKeypad_CLS()
                objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                Display_InvestKeypad()
            End If

            If IsNumeric(strLblInvestRate) = False Then
                'Could be Rate...
                flgLblInvestRateEnabled = False
                strLblInvestRate = "???"
                UpdateInvestParams()
                InvestKeypad_CLS()
                objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                Display_InvestKeypad()
            End If

            If IsNumeric(strLblInvestTerm) = False Then
                'Could be Term...
                flgLblInvestTermEnabled = False
                strLblInvestTerm = "???"
                UpdateInvestParams()
                InvestKeypad_CLS()
                objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                Display_InvestKeypad()
            End If

            If IsNumeric(strLblInvestPayment) = False Then
                'Could be Payment... ??
                flgLblInvestPaymentEnabled = False
                strLblInvestPayment = "???"
                UpdateInvestParams()
                InvestKeypad_CLS()
                objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
                Display_InvestKeypad()
            End If

            ' Reached on every valid combination of three, so the GO button flashes again even
            ' when a zero or negative value above stopped the timer within this same call.
            InvTimer1.Enabled = True

        End If      'END OF VALID INVEST COMBINATIONS OF 3

    End Sub


#End Region

#Region " Front Page Subs & Functions "
    'This flashes the GO button - Pressing it will do a calculation

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Each tick clears the main display and redraws it with GO in the other colour, so
        ' flgGreen names the colour drawn on the previous tick.
        If flgGreen = True Then
            Main_CLS()
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187) 'DRAW NEW GO BUTTON - red
            Display_Main()      'Can have the display here as- the picturebox is always enabled - just the timer is disabled - at present.

            flgGreen = False
        Else
            Main_CLS()
            'Standard Toolbar buttons - not function select toolbar buttons.
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 173, 187) 'DRAW NEW GO BUTTON - green
            Display_Main()

            flgGreen = True
        End If
    End Sub

    'This flashes the NEW button - unused
    Private Sub timNewButton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timNewButton.Tick

        ' While NEW flashes, GO is drawn red on both ticks.
        If flgNewGreen = True Then
            Main_CLS()
            'Draw NEW button red
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_NewRed, 131, 187)     'Draw new button red
            'Draw GO button red
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187) 'DRAW NEW GO BUTTON - red
            Display_Main()      'Can have the display here as- the picturebox is always enabled - just the timer is disabled - at present.
            flgNewGreen = False
        Else
            Main_CLS()
            'Draw NEW button green
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_NewGreen, 131, 187)   'Draw new button green 
            'Draw GO button red
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187) 'DRAW NEW GO BUTTON - red
            Display_Main()
            flgNewGreen = True
        End If
    End Sub


    Private Sub InvTimer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvTimer1.Tick


        ' Same toggle as Timer1_Tick, for the invest keypad with GO at 168,20.
        If InvFlgGreen = True Then
            InvestKeypad_CLS()
            'Dont draw NEW button red
            'Draw GO button red
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20) 'DRAW NEW GO BUTTON - red
            Display_InvestKeypad()      'Can have the display here as the picturebox is always enabled - just the timer is disabled - at present.
            InvFlgGreen = False
        Else
            InvestKeypad_CLS()
            'Dont draw NEW button green
            'Draw GO button green
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoGreen, 168, 20) 'DRAW NEW GO BUTTON - green
            Display_InvestKeypad()
            InvFlgGreen = True
        End If
    End Sub

    ''' <summary>
    ''' NEW sits at 126,20, left of GO; GO stays red on both ticks.
    ''' </summary>
    Private Sub InvTimNewButton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvTimNewButton.Tick
        'unused
        If InvFlgNewGreen = True Then
            InvestKeypad_CLS()
            'Draw NEW button red
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_NewRed, 126, 20)     'Draw new button red
            'Draw GO button red
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20) 'DRAW NEW GO BUTTON - red
            Display_InvestKeypad() 'Can have the display here as- the picturebox is always enabled - just the timer is disabled - at present.
            InvFlgNewGreen = False
        Else
            InvestKeypad_CLS()
            'Draw NEW button green
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_NewGreen, 126, 20)   'Draw new button green 
            'Draw GO button red
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20) 'DRAW NEW GO BUTTON - red
            Display_InvestKeypad()
            InvFlgNewGreen = True
        End If
    End Sub

#Region " New Forms "
    'Each new form sets up variables and resets the display.

    '======================NEW INVEST FORM============================
    'Runs every time we select INVEST and DDB (the default starting templates)
    Private Sub New_Invest()
        'reset all to EasyInvest Default Setup
        fraMemory.Visible = False  'Hide SDD (Memory)
        ' The placeholder captions aren't numeric, so InvSelected_Three does nothing until three
        ' fields hold numbers.
        strLblInvestRate = "RATE"
        strLblInvestAmount = "AMOUNT"
        strLblInvestTerm = "TERM"
        strLblInvestPayment = "PAYMENT"
        ' With the timer off, GO stays red as drawn below until a valid combination restarts the
        ' flashing.
        InvTimer1.Enabled = False      'Disable the CALC Timer for EasyInvest
        intInvestSelected = 0         'Default - none selected.
        'Since invest is now DDB then all four fields are 'enabled'
        flgLblInvestAmountEnabled = True
        flgLblInvestRateEnabled = True
        flgLblInvestPaymentEnabled = True
        flgLblInvestTermEnabled = True

        InvflgPrintable = False             'Reset to false

        UpdateInvestParams()
        GraphObject_CLS()
        Chart2_CLS()
        ' The cleared graph and chart bitmaps are assigned to their picture boxes so the previous
        ' investment's drawing doesn't stay on screen.
        picInvestGraph.Image = objDisplayBitmap_Graph2Object
        picInvestChart.Image = objDisplayBitmap_Chart2Object
        InvestKeypad_CLS()
        'Dont draw NEW button green / red - makes no sense
        objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20) 'DRAW NEW GO BUTTON - red
        Display_InvestKeypad()
    End Sub
    'EXPENSE PENS (Red)
    Private Sub Set_Expense_Pens()
        ' These change the shared Public pens and brushes in place, so everything drawn afterwards
        ' is red until Set_Invest_Pens sets them to blue. Shades run dark 175, medium 215, light
        ' 255.
        GraphPenDark.Color = Color.FromArgb(175, 0, 0)   'Red  'These are the Dark, Medium, Light for loan repayment (part of amounts to pay - as loan repayments are payments in my opinion)
        GraphBrushDark.Color = Color.FromArgb(175, 0, 0)
        GraphPenMedium.Color = Color.FromArgb(215, 0, 0)   'Red
        GraphBrushMedium.Color = Color.FromArgb(215, 0, 0) 'Red
        GraphPenLight.Color = Color.FromArgb(255, 0, 0)   'Red
        GraphBrushLight.Color = Color.FromArgb(255, 0, 0)  'Red
    End Sub

    'INVEST PENS(BLUE)
    Private Sub Set_Invest_Pens()
        ' Same three shades as Set_Expense_Pens, in blue.
        GraphPenDark.Color = Color.FromArgb(0, 0, 175)   'Blue  'These are the Dark, Medium, Light for investments
        GraphBrushDark.Color = Color.FromArgb(0, 0, 175)
        GraphPenMedium.Color = Color.FromArgb(0, 0, 215)   'Blue
        GraphBrushMedium.Color = Color.FromArgb(0, 0, 215) 'Blue
        GraphPenLight.Color = Color.FromArgb(0, 0, 255)   'Blue
        GraphBrushLight.Color = Color.FromArgb(0, 0, 255) 'Blue
    End Sub
#End Region
#End Region

#Region " Type Subs & Functions "
    'User has pressed the picture box of "Type"
    ' we have to determine which picture he has pressed on

    'when user presses the picturebox / image type we have to determine which of the three 
    ' he has selected, then draw the slected one in memory and replace the picturebox.image
    '(Loan / Invest / Finance Calculator )

    Private Sub picType_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picType.MouseDown

        ' The type toolbar has three bands: 0-79 loan, 80-159 invest, 160-238 finance calculator.
        ' A click outside them does nothing. In each band the trial check comes first, so an
        ' expired trial leaves the current mode untouched.
        If e.X >= 0 And e.X <= 79 Then
            'EasyLoan
            'End the Trial Subroutine with a MSG BOX and DISABLE EasyFinance.
            If flgDisableEasyFinanceAsTrialExpired = True Then
                MsgBox("Trial has now expired. Please purchase.", MsgBoxStyle.Information, "Trial.")     'MsgBox Displays a message
                Exit Sub            'Prevent the action of selecting easyloan when Trial has expired.
            End If

            intEasyFinanceFunctionSelected = 1
            PlaySound.MenuPop()

            ' The name must match the embedded resource exactly. GetManifestResourceStream returns
            ' Nothing for an unknown name, and the Bitmap constructor then throws.
            STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.B1Loan.gif")
            PERSISTENT_BITMAP_Type = New Bitmap(STREAM_GENERAL)
            ' The chosen image is painted into the toolbar's backing bitmap, and that bitmap is
            ' assigned again so the picture box shows the new drawing.
            objDisplay_TypeToolbarObject.DrawImage(PERSISTENT_BITMAP_Type, 0, 0)
            picType.Image = objDisplayBitmap_TypeToolbarObject
            ' intType uses the same 1, 2, 3 numbering as intEasyFinanceFunctionSelected.
            intType = 1

            ' Every frame is hidden before the mode's own frames are shown, so no frame from the
            ' previous mode stays visible.
            Hide_All_Frames()
            StandardToolbar_CLS()
            Display_StandardToolbar()
            Display_Loan_Frames()
            fraInvestKeypad.Visible = False
            'Setup HELP for EasyLoan here
            strHelp = "Visual Loan Analyser"
            ' Lines are joined with CR LF, the line break a multiline TextBox shows.
            strHelp = strHelp + vbCrLf + "============="
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Select any three values then"
            strHelp = strHelp + vbCrLf + "click GO to calculate the"
            strHelp = strHelp + vbCrLf + "missing value."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Chart"
            strHelp = strHelp + vbCrLf + "===="
            strHelp = strHelp + vbCrLf + "This shows how much of the total"
            strHelp = strHelp + vbCrLf + "to be repaid is capital and how"
            strHelp = strHelp + vbCrLf + "much is interest."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Graph"
            strHelp = strHelp + vbCrLf + "===="
            strHelp = strHelp + vbCrLf + "The graph shows how much of the"
            strHelp = strHelp + vbCrLf + "monthly monthly payment is"
            strHelp = strHelp + vbCrLf + "interest and how much is"
            strHelp = strHelp + vbCrLf + "capital."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Toolbar"
            strHelp = strHelp + vbCrLf + "====="
            strHelp = strHelp + vbCrLf + "Each time you calculate a loan"
            strHelp = strHelp + vbCrLf + "or an investment a record is"
            strHelp = strHelp + vbCrLf + "kept (up to 7 of them). This"
            strHelp = strHelp + vbCrLf + "enables you to compare"
            strHelp = strHelp + vbCrLf + "different results at the"
            strHelp = strHelp + vbCrLf + "click of a button. Click the"
            strHelp = strHelp + vbCrLf + "* to go back to the current"
            strHelp = strHelp + vbCrLf + "calculation. Click the C "
            strHelp = strHelp + vbCrLf + "button to clear the memorised"
            strHelp = strHelp + vbCrLf + "results."
            txtHelp.Text = strHelp
        End If

        If e.X >= 80 And e.X <= 159 Then
            'EasyInvest
            'ELIMINATED / END the Trial Subroutine with a MSG BOX and DISABLE EasyFinance.
            If flgDisableEasyFinanceAsTrialExpired = True Then
                MsgBox("Trial has now expired. Please purchase.", MsgBoxStyle.Information, "Trial.")     'MsgBox Displays a message
                Exit Sub            'Prevent the action of selecting easyinvest when Trial has expired.
            End If

            intEasyFinanceFunctionSelected = 2
            PlaySound.MenuPop()

            STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.B2Invest.gif")
            PERSISTENT_BITMAP_Type = New Bitmap(STREAM_GENERAL)
            objDisplay_TypeToolbarObject.DrawImage(PERSISTENT_BITMAP_Type, 0, 0)
            picType.Image = objDisplayBitmap_TypeToolbarObject

            intType = 2
            Hide_All_Frames()
            StandardToolbar_CLS()
            Display_StandardToolbar()
            Display_Invest_Frames()
            fraInvestKeypad.Visible = True
            'Setup HELP for EasyInvest here
            strHelp = "Visual Investment Analyser"
            strHelp = strHelp + vbCrLf + "================"
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Select any three values then"
            strHelp = strHelp + vbCrLf + "click GO to calculate the"
            strHelp = strHelp + vbCrLf + "missing value."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Chart"
            strHelp = strHelp + vbCrLf + "===="
            strHelp = strHelp + vbCrLf + "Here the chart shows what proportion"
            strHelp = strHelp + vbCrLf + "of the reulting investment is the"
            strHelp = strHelp + vbCrLf + "original capital and what proportion"
            strHelp = strHelp + vbCrLf + "is the interest earned on the capital."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Graph"
            strHelp = strHelp + vbCrLf + "===="
            strHelp = strHelp + vbCrLf + "The graph shows the static monthly"
            strHelp = strHelp + vbCrLf + "investment contribution and the"
            strHelp = strHelp + vbCrLf + "sum of interest."
            strHelp = strHelp + vbCrLf + ""
            strHelp = strHelp + vbCrLf + "Toolbar"
            strHelp = strHelp + vbCrLf + "====="
            strHelp = strHelp + vbCrLf + "Each time you calculate a loan"
            strHelp = strHelp + vbCrLf + "or an investment a record is"
            strHelp = strHelp + vbCrLf + "kept (up to 7 of them). This"
            strHelp = strHelp + vbCrLf + "enables you to compare"
            strHelp = strHelp + vbCrLf + "different results at the"
            strHelp = strHelp + vbCrLf + "click of a button. Click the"
            strHelp = strHelp + vbCrLf + "* to go back to the current"
            strHelp = strHelp + vbCrLf + "calculation. Click the C "
            strHelp = strHelp + vbCrLf + "button to clear the memorised"
            strHelp = strHelp + vbCrLf + "results."
            strHelp = strHelp + vbCrLf + ""
            txtHelp.Text = strHelp
        End If


        If e.X >= 160 And e.X <= 238 Then
            'Finance Calculator
            'ELIMINATED / END the Trial Subroutine with a MSG BOX and DISABLE EasyFinance.
            If flgDisableEasyFinanceAsTrialExpired = True Then
                MsgBox("Trial has now expired. Please purchase.", MsgBoxStyle.Information, "Trial.")     'MsgBox Displays a message
                Exit Sub            'Prevent the action of selecting the finance calculator when Trial has expired.
            End If


            fraMemory.Visible = False  'Hide SDD (Memory)
            intEasyFinanceFunctionSelected = 3
            PlaySound.MenuPop()

            STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.B3Fincalc.gif")
            PERSISTENT_BITMAP_Type = New Bitmap(STREAM_GENERAL)
            objDisplay_TypeToolbarObject.DrawImage(PERSISTENT_BITMAP_Type, 0, 0)
            picType.Image = objDisplayBitmap_TypeToolbarObject

            intType = 3
            Hide_All_Frames()
            FinFunctions_CLS()
            ' The DDB background goes onto the functions toolbar before Display_FinFunctions, so
            ' it is part of what gets displayed.
            objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_DDB, 5, 5) 'Draw the DDB alpha background
            Display_FinFunctions()
            Display_Fin_Frames()
            ' DDB becomes the selected function every time the finance calculator is chosen.
            DDB_Pressed()   'Simulate DDB user pressing on the a# picturebox - therefore drawing the selected
            fraInvestKeypad.Visible = False
        End If
    End Sub


#End Region

#Region " Close and Exit "
    'Closes the application.
    Private Sub Close_EasyFinance()

        'Exit Application
        System.Windows.Forms.Application.Exit()
    End Sub

#End Region

#Region " Functions to reformat/store Dates"

    ''' <summary>
    ''' Turns a calendar date into "yyyy-mm-dd 00:00:00" text for the database. The date must split
    ''' into at least three parts on "/" after normalising, or reading j(2) fails. Parts are not
    ''' zero-padded: with sDS = "US", "2/8/2009" gives "2009-2-8 00:00:00".
    ''' </summary>
    Private Function ConvertDateToDBFormat(ByVal strDate As String)
        'This function will take the date from the calendar and convert it to the date format in the DB i.e: 2009-02-28 00:00:00 and then we can write it as a string to the DB
        'It will need to accept / and - and . as the date breaker.

        strDate = ReFormatDateCharacters(strDate)

        'Now split it into ints...

        j = Split(strDate, "/", -1, CompareMethod.Text)

        'Fix if the year is only two numbers..
        If Len(RTrim(j(2))) = 2 Then
            ' A two-digit year is replaced by what Get4DigitDate returns; a year of any other
            ' length is kept as typed.
            j(2) = Get4DigitDate(RTrim(j(2)))
        End If

        'sDS holds the date style - US is month/day/year
        If sDS = "US" Then
            'j(0) = month
            'j(1) = date
            'j(2) = year
            'Now we reform the date according to the db
            'Remove the trailing spaces so the database can handle it.
            Return RTrim(j(2)) & "-" & RTrim(j(0)) & "-" & RTrim(j(1)) & " 00:00:00"
        Else
            ' Any sDS other than "US" is read as day first: "28.02.2009" becomes "28/02/2009" and
            ' then "2009-02-28 00:00:00".
            Return RTrim(j(2)) & "-" & RTrim(j(1)) & "-" & RTrim(j(0)) & " 00:00:00"
        End If

    End Function

    'this function takes a date from the calendar box and removes unwanted chars and
    'replaces them with a standard chr - for manipulation.
    Private Function ReFormatDateCharacters(ByVal strDate As String)
        ' Spaces become zeros before the separators are swapped, so a padded part such as " 8"
        ' turns into "08". Apostrophes, dots and hyphens all become "/", the only separator
        ' ConvertDateToDBFormat splits on.
        strDate = Replace(strDate, Chr(32), Chr(48))      'Change all spaces (Chr(32)) for zero (Chr(48))
        strDate = Replace(strDate, Chr(39), Chr(47))      'Change all 's  (Chr(39)) for /  (Chr(47))
        strDate = Replace(strDate, Chr(46), Chr(47))      'Change all .'s  (Chr(46)) for /  (Chr(47))
        strDate = Replace(strDate, Chr(45), Chr(47))      'Change all -'s  (Chr(45)) for /  (Chr(47))
        Return strDate
    End Function

#End Region


End Class
