' Solves an investment for whichever of amount, rate, term or monthly payment is marked "???",
' then builds a month-by-month table, a line graph and a pie chart, and keeps a copy of the run in
' the next free memory slot. InvestGO reads and writes form-level string fields and Double fields,
' and calculates with the Visual Basic FV, Rate, NPer, Pmt and PPmt functions. It fills
' lstInvestAmort and also the lstMemory list picked by the current intNoOfMemories. Only after
' that does it call IncreaseNoOfMemories, which raises the count and copies the finished pictures
' into slot count-1, so list slot and picture slot share one index. CheckMemories then enables one
' menu item per stored memory, and mnuClear_Click sets the count back to zero.
Option Strict Off
Option Explicit On
Imports System.Data.SqlServerCe
Imports System.Data.Common

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one calculation. The table headers are rebuilt on every call, but the work goes on only
    ''' while InvTimer1 is enabled. Every exit path disables the timer, so a single timer tick
    ''' starts at most one run.
    ''' </summary>
    Private Sub InvestGO()

        ' These locals start at zero on each call. dblINTMD holds this month's capital increase,
        ' dblINCMD and dblSIPMD keep running sums of the increase and the interest, and sARR holds
        ' the eight column texts of one table row.
        Dim intCount As Integer
        Dim dblINTMD As Double
        Dim dblSIPMD As Double
        Dim dblINCMD As Double
        Dim sARR(7) As String


        ' The table is cleared before the timer check, so a call that exits early still leaves an
        ' empty table with headers and no stale rows.
        lstInvestAmort.Clear()
        lstInvestAmort.Columns.Add("Month", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("Payment", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("Increase", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("Interest", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("Investment", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
        lstInvestAmort.Columns.Add("RPayment", 70, HorizontalAlignment.Left)

        If InvTimer1.Enabled = False Then Exit Sub

        InitPB()
        IPB(1)

        ' Each later test overwrites strFind, so if several labels hold "???" the order Amount,
        ' Rate, Term, Pmt decides and Pmt wins. If none holds "???", strFind keeps whatever it
        ' held before this call.
        If strLblInvestAmount = "???" Then
            strFind = "Amount"
        End If
        If strLblInvestRate = "???" Then
            strFind = "Rate"
        End If
        If strLblInvestTerm = "???" Then
            strFind = "Term"
        End If
        If strLblInvestPayment = "???" Then
            strFind = "Pmt"
        End If
        InvTimer1.Enabled = False 'So we wont get multiple requests as a timer just keeps on ticking. 

        flgAdjusted = False 'will be set to true in the TERM CALC subroutine if any auto reduction is done.

        IPB(2)

        ' On Error Resume Next stays in force for the rest of this procedure. A failing call such
        ' as Rate that does not converge, or a CDbl on non-numeric text, leaves its target holding
        ' whatever it held before, and execution carries on. The check after the calculation
        ' rejects the run when any of them raised an error.
        On Error Resume Next 'To catch division by zero.
        ' In three cases the yearly percentage becomes a monthly fraction, for example 6 becomes
        ' 0.06 / 12 = 0.005. Payments passed in as negative cash flows give positive results.
        Select Case strFind
            Case "Amount"
                dblRate = CDbl(strLblInvestRate)
                dblRate = dblRate / 100 'strLblInvestRate holds the yearly rate percentage.
                dblRate = dblRate / 12 'dblRate now holds the monthly rate.
                dblTerm = CDbl(strLblInvestTerm)
                dblPayment = CDbl(strLblInvestPayment)
                ' With 0.005 a month, 12 months and 100 a month paid at the month end (last
                ' argument 0), FV = 100 * (1.005^12 - 1) / 0.005 = 1233.56.
                dblAmount = FV(dblRate, dblTerm, -(dblPayment), 0, 0)
                strLblInvestAmount = System.Math.Round(dblAmount, 2)
                ' FormatNumber keeps a leading zero, uses no brackets and no digit grouping, so
                ' the text has no thousands separators and converts back cleanly with CDbl on the
                ' next run.
                strLblInvestAmount = FormatNumber(strLblInvestAmount, 2, True, False, False)
            Case "Rate"
                dblAmount = CDbl(strLblInvestAmount)
                dblTerm = CDbl(strLblInvestTerm)
                dblPayment = CDbl(strLblInvestPayment)
                ' Rate solves for the monthly rate that turns the payments into dblAmount,
                ' starting its search from a guess of 0.1. The line below multiplies by 100 and by
                ' 12, so 0.005 is shown as 6.00.
                dblRate = Rate(dblTerm, -(dblPayment), 0, dblAmount, 0, 0.1)
                strLblInvestRate = FormatNumber(dblRate * 100 * 12, 2, True, False, False) 'To give the yearly rate percentage.

            Case "Term"
                dblAmount = CDbl(strLblInvestAmount)
                dblRate = CDbl(strLblInvestRate)
                dblRate = dblRate / 100 'strLblInvestRate holds the yearly rate percentage.
                dblRate = dblRate / 12 'dblRate now holds the monthly rate.
                dblPayment = CDbl(strLblInvestPayment)
                ' The payment goes in as negative and the amount comes back as positive, as in the
                ' FV and Pmt cases, so NPer returns the positive month count.
                dblTerm = NPer(dblRate, -dblPayment, 0, dblAmount)
                ' NPer rarely returns a whole number. The term is cut down to the whole months
                ' below it, and the payment is worked out again so that fewer months still reach
                ' the same amount. For example, 12.4 months becomes 12, with a slightly higher
                ' payment, and flgAdjusted turns on the notice shown at the end.
                If dblTerm <> Int(dblTerm) Then
                    dblTerm = Int(dblTerm)
                    dblPayment = Pmt(dblRate, dblTerm, 0, -dblAmount)
                    strLblInvestPayment = System.Math.Round(dblPayment, 2)
                    strLblInvestPayment = FormatNumber(strLblInvestPayment, 2, True, False, False)
                    flgAdjusted = True
                End If

                ' No decimals are shown, because by this point the term is a whole number.
                strLblInvestTerm = FormatNumber(dblTerm, 0, True, False, False)

            Case "Pmt"
                dblAmount = CDbl(strLblInvestAmount)
                dblRate = CDbl(strLblInvestRate)
                dblRate = dblRate / 100 'strLblInvestRate holds the yearly rate percentage.
                dblRate = dblRate / 12 'dblRate now holds the monthly rate.
                dblTerm = CDbl(strLblInvestTerm)
                ' Pmt with a positive future value returns a negative payment, so the sign is
                ' flipped to keep dblPayment positive for the checks and the table.
                dblPayment = -(Pmt(dblRate, dblTerm, 0, dblAmount))

                strLblInvestPayment = CStr((System.Math.Round(dblPayment, 2)))
                strLblInvestPayment = FormatNumber(strLblInvestPayment, 2, True, False, False)
        End Select

        IPB(3)

        ' Errors, negative results and terms under one month stop the run here. The inputs are then
        ' reset through New_Invest.
        If Err.Number <> 0 Or dblAmount < 0 Or dblRate < 0 Or dblPayment < 0 Or dblTerm < 1 Then
            CloPB()

            ' After a rejected run the four input flags are cleared before New_Invest resets the
            ' inputs.
            flgLblInvestAmountEnabled = False
            flgLblInvestRateEnabled = False
            flgLblInvestPaymentEnabled = False
            flgLblInvestTermEnabled = False

            InvTimer1.Enabled = False

            MsgBox("The results or parameters did not make sense. This could be caused by an impossible value, a zero value or a negative value. Easyloan was unable to continue analysing this loan.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Invalid data.")

            New_Invest()
            Exit Sub

        End If

        IPB(4)

        Initialise_Graph_Variables()


        ' Running totals start at zero and the remaining totals start at their full values. With
        ' 100 a month for 12 months, dblRPayment starts at 1200 and falls by one payment each
        ' month, reaching 0 after month 12.
        dblSCapital = 0 'Will show all payments added together.
        dblSInterest = 0
        dblSPayment = 0

        dblRPayment = dblPayment * dblTerm
        dblRCapital = dblAmount
        dblRInterest = (dblPayment * dblTerm) - dblAmount

        IPB(5)

        'Now generate the amortisation table.
        InvTimer1.Enabled = False
        ' The memory list is picked by the count before this run is added. Counts 0 to 6 pick
        ' lstMemory1 to lstMemory7. At 7 or more no case matches, so no memory list is cleared and
        ' the rows go only to lstInvestAmort.
        Select Case intNoOfMemories
            Case 0
                lstMemory1.Clear()
                lstMemory1.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 1
                lstMemory2.Clear()
                lstMemory2.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 2
                lstMemory3.Clear()
                lstMemory3.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 3
                lstMemory4.Clear()
                lstMemory4.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 4
                lstMemory5.Clear()
                lstMemory5.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 5
                lstMemory6.Clear()
                lstMemory6.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
            Case 6
                lstMemory7.Clear()
                lstMemory7.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Increase", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Investment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
        End Select
        ' One row is added per month. The error check guarantees at least one month. CInt rounds a
        ' fractional term typed by the user, so 12.5 becomes 12 under its round-half-to-even rule.
        For intCount = 1 To CInt(dblTerm)
            sARR(0) = CStr(intCount) 'Current month.
            sARR(1) = FormatNumber(dblPayment, 2, True, False, False) 'Monthly payment.

            dblSPayment = dblSPayment + dblPayment
            sARR(4) = FormatNumber(dblSPayment, 2, True, False, False) 'total of all payments added together.

            dblRPayment = dblRPayment - dblPayment
            sARR(7) = FormatNumber(dblRPayment, 2, True, False, False) 'RPayment is term times payment minus the sum of the payments.
            ' Row intPlot of PlV gets a marker, the payment and the running interest. intPlot goes
            ' up once per month, and its final value becomes iNOM.
            PlV(intPlot, 0) = "." 'intPlot holds the month - To be used for the graph.
            ' PPmt with the amount passed as negative gives the positive capital part of month
            ' intCount when dblAmount is spread over dblTerm months. In the 1233.56 example, month
            ' 1 gives 100.00 and month 12 gives about 100 * 1.005^11 = 105.64. Across all months
            ' these parts add up to dblAmount, so the Investment column ends at the full amount.
            dPT = PPmt(dblRate, CDbl(intCount), dblTerm, -(dblAmount), 0, 0)
            dblINTMD = dPT

            sARR(2) = FormatNumber(dblINTMD, 2, True, False, False)  'The increase in capital each month.
            dblINCMD = dblINCMD + dPT 'dblINCMD holds the TOTAL paid in capital
            dblSCapital = dblSCapital + dPT
            sARR(5) = FormatNumber(dblSCapital, 2, True, False, False)
            dblRCapital = dblRCapital - dPT

            PlV(intPlot, 1) = CStr(dblPayment)

            ' dMinV2P and dMaxV2P follow the lowest and highest value over both plotted series,
            ' the payment and the running interest.
            If dblPayment < dMinV2P Then
                dMinV2P = dblPayment
            End If
            If dblPayment > dMaxV2P Then
                dMaxV2P = dblPayment
            End If

            ' dPT is reused here for the month's interest, which is the increase minus the
            ' payment. In the example this is 0.00 in month 1 and 5.64 in month 12, and the
            ' running interest ends at 1233.56 - 1200 = 33.56.
            dPT = dblINTMD - dblPayment 'dPT holds the difference between the increase and the payment.
            sARR(3) = FormatNumber(dPT, 2, True, False, False) 'The difference between increase and payment.
            dblSIPMD = dblSIPMD + dPT 'Total of all interest.
            dblSInterest = dblSInterest + dPT
            sARR(6) = FormatNumber(dblSInterest, 2, True, False, False) 'Total of all interest added together.
            dblRInterest = dblRInterest - dPT

            'Calculate value to plot.
            PlV(intPlot, 2) = CStr(dblSInterest)

            If dblSInterest < dMinV2P Then
                dMinV2P = dblSInterest
            End If
            If dblSInterest > dMaxV2P Then
                dMaxV2P = dblSInterest
            End If

            intPlot = intPlot + 1

            ' The same sARR fills the main table and the selected memory list, so both show the
            ' same row.
            lstInvestAmort.Items.Add(New ListViewItem(sARR))

            Select Case intNoOfMemories
                Case 0
                    lstMemory1.Items.Add(New ListViewItem(sARR))
                Case 1
                    lstMemory2.Items.Add(New ListViewItem(sARR))
                Case 2
                    lstMemory3.Items.Add(New ListViewItem(sARR))
                Case 3
                    lstMemory4.Items.Add(New ListViewItem(sARR))
                Case 4
                    lstMemory5.Items.Add(New ListViewItem(sARR))
                Case 5
                    lstMemory6.Items.Add(New ListViewItem(sARR))
                Case 6
                    lstMemory7.Items.Add(New ListViewItem(sARR))
            End Select

        Next intCount

        IPB(9)

        IPB(10)

        ' iNOM tells the graph code how many points PlV holds.
        iNOM = intPlot


        GraphObject_CLS()

        Draw_Loan_Graph()

        ' The graph drawn by Draw_Loan_Graph is copied onto the Graph2 bitmap, and that bitmap
        ' becomes the picture shown.
        objDisplay_Graph2Object.DrawImage(objDisplayBitmap_GraphObject, 0, 0)
        Me.picInvestGraph.Image = objDisplayBitmap_Graph2Object

        IPB(11)

        ' Pie row 0 is the total paid and row 1 is the total interest. Column 2 is each share as a
        ' percentage, cut to two decimals by scaling by 10000, applying Int and dividing by 100.
        ' With 1200 and 33.56, 9727.94 becomes 97.27 and 272.06 becomes 2.72, so the shares can
        ' add up to slightly less than 100.
        PiePV(0, 1) = CStr(dblSPayment)
        PiePV(1, 1) = CStr(dblSIPMD)

        dblOTotal = dblSIPMD + dblSPayment

        ' dblOTotal is never zero here, because the loop ran at least once with a payment of zero
        ' or more; a zero payment, though, would make this a division of zero by zero.
        PiePV(0, 2) = CStr(Int((CDbl(PiePV(0, 1)) * 10000) / dblOTotal) / 100)
        PiePV(1, 2) = CStr(Int((CDbl(PiePV(1, 1)) * 10000) / dblOTotal) / 100)

        IPB(12)

        Chart2_CLS()

        IPB(13)

        Draw_Pie_Chart2()

        IPB(14)

        objDisplay_ChartInvestObject.DrawImage(objDisplayBitmap_Chart2Object, 0, 0)
        Me.picInvestChart.Image = objDisplayBitmap_ChartInvestObject

        IPB(15)

        IPB(18)

        IPB(20)

        ' After a good run the printable flag is set and the input flags are cleared, so the shown
        ' values stay fixed until a new investment is started.
        InvflgPrintable = True

        flgLblInvestAmountEnabled = False
        flgLblInvestRateEnabled = False
        flgLblInvestPaymentEnabled = False
        flgLblInvestTermEnabled = False

        IPB(21)


        UpdateInvestParams()
        InvestKeypad_CLS()
        ' The keypad is redrawn with the red Go image at 168, 20, which matches InvFlgGreen being
        ' set to False below.
        objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20)
        Display_InvestKeypad()

        InvFlgGreen = False

        CloPB()

        ' The adjustment notice waits until the progress bar has closed and every result has been
        ' drawn.
        If flgAdjusted = True Then
            MsgBox("The Term calculated was not a whole number but has now been adjusted with the effect that the payment will have changed slightly.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Auto adjust.")
        End If

        InvTimNewButton.Enabled = True

        ' Memory is taken last, so the pictures copied into the memory slot already hold this
        ' run's graph and chart.
        IncreaseNoOfMemories("Investment")
        CheckMemories()

    End Sub

    ''' <summary>
    ''' Raises the memory count and draws the current parameters, chart and graph pictures into slot
    ''' count-1 of the three memory drawing arrays. "Loan" picks the loan pictures and any other
    ''' value picks the investment pictures. Beyond 7 the count still rises, but nothing is drawn.
    ''' </summary>
    Private Sub IncreaseNoOfMemories(ByVal strType As String)
        intNoOfMemories = intNoOfMemories + 1

        Select Case intNoOfMemories
            Case 1
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(0).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(0).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(0).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(0).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(0).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(0).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 2
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(1).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(1).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(1).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(1).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(1).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(1).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 3
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(2).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(2).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(2).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(2).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(2).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(2).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 4
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(3).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(3).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(3).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(3).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(3).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(3).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 5
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(4).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(4).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(4).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(4).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(4).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(4).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 6
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(5).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(5).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(5).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(5).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(5).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(5).DrawImage(picInvestGraph.Image, 0, 0)
                End If

            Case 7
                If strType = "Loan" Then
                    objDisplay_ParamsMemoryObject(6).DrawImage(picReduceLoanParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(6).DrawImage(picChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(6).DrawImage(picGraph.Image, 0, 0)
                Else
                    objDisplay_ParamsMemoryObject(6).DrawImage(picReduceInvestParams.Image, 0, 0)
                    objDisplay_ChartMemoryObject(6).DrawImage(picInvestChart.Image, 0, 0)
                    objDisplay_GraphMemoryObject(6).DrawImage(picInvestGraph.Image, 0, 0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enables mnuMemory1 through mnuMemoryN for a count of N, and enables mnuCurrent and mnuClear
    ''' once at least one memory exists. A count outside 0 to 7 matches no case and leaves every
    ''' menu item as it was.
    ''' </summary>
    Private Sub CheckMemories()
        Select Case intNoOfMemories
            Case 0
                Me.mnuCurrent.Enabled = False
                Me.mnuMemory1.Enabled = False
                Me.mnuMemory2.Enabled = False
                Me.mnuMemory3.Enabled = False
                Me.mnuMemory4.Enabled = False
                Me.mnuMemory5.Enabled = False
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = False
            Case 1
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = False
                Me.mnuMemory3.Enabled = False
                Me.mnuMemory4.Enabled = False
                Me.mnuMemory5.Enabled = False
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 2
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = False
                Me.mnuMemory4.Enabled = False
                Me.mnuMemory5.Enabled = False
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 3
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = True
                Me.mnuMemory4.Enabled = False
                Me.mnuMemory5.Enabled = False
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 4
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = True
                Me.mnuMemory4.Enabled = True
                Me.mnuMemory5.Enabled = False
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 5
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = True
                Me.mnuMemory4.Enabled = True
                Me.mnuMemory5.Enabled = True
                Me.mnuMemory6.Enabled = False
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 6
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = True
                Me.mnuMemory4.Enabled = True
                Me.mnuMemory5.Enabled = True
                Me.mnuMemory6.Enabled = True
                Me.mnuMemory7.Enabled = False
                Me.mnuClear.Enabled = True
            Case 7
                Me.mnuCurrent.Enabled = True
                Me.mnuMemory1.Enabled = True
                Me.mnuMemory2.Enabled = True
                Me.mnuMemory3.Enabled = True
                Me.mnuMemory4.Enabled = True
                Me.mnuMemory5.Enabled = True
                Me.mnuMemory6.Enabled = True
                Me.mnuMemory7.Enabled = True
                Me.mnuClear.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Hides the memory frame and shows the parameter frame for the active function: 1 is loan and
    ''' 2 is investment. Function 3 only hides all frames. Any other value only hides the memory
    ''' frame and plays no sound.
    ''' </summary>
    Private Sub mnuCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCurrent.Click
        Me.fraMemory.Visible = False
        Select Case intEasyFinanceFunctionSelected
            Case 1
                PlaySound.MenuPop()
                Hide_All_Frames()
                Me.fraLoanParameters.Visible = True
                Me.fraLoanParameters.BringToFront()
            Case 2
                PlaySound.MenuPop()
                Hide_All_Frames()
                Me.fraInvestParams.Visible = True
                Me.fraInvestParams.BringToFront()
            Case 3
                PlaySound.MenuPop()
                Hide_All_Frames()
        End Select
    End Sub

    ''' <summary>
    ''' Only the counters are reset and the menus updated. The memory lists and pictures are left as
    ''' they are, and the next run clears lstMemory1 and draws into slot 0 again.
    ''' </summary>
    Private Sub mnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClear.Click
        intNoOfMemories = 0
        intMemorySelected = 0
        CheckMemories()
        Me.fraMemory.Visible = False
    End Sub


End Class
