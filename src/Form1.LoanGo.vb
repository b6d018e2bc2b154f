' Solves a loan for whichever of amount, annual rate, term in months or monthly payment is marked
' "???", using the Visual Basic financial functions on the other three form-level text values, and
' then builds a month-by-month amortization schedule. GO does its work only while Timer1 is
' enabled and disables it before solving, so a repeat call does nothing until the timer is enabled
' again. Each schedule row goes to lstAmort and to the memory list chosen by intNoOfMemories. PlV
' and PiePV collect each month's capital and interest split and the whole-loan totals for the
' graph and pie routines called afterwards. Input that fails or gives an impossible result ends in
' New_Loan instead of a schedule.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub GO()
        ' The table is emptied and its ten headers rebuilt before the Timer1 check, so even a call
        ' that returns early leaves lstAmort empty with headers. The column order matches the
        ' strArray slots filled in the loop: 0 is the month, 1 to 3 are this month's payment,
        ' capital and interest, 4 to 6 are running sums and 7 to 9 are remaining totals.
        lstAmort.Clear()
        lstAmort.Columns.Add("Month", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("Payment", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("Capital", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("Interest", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
        lstAmort.Columns.Add("RInterest", 70, HorizontalAlignment.Left)

        Dim Month As Integer
        Dim CPmt, TotIPmt, TotCPmt As Double
        ' Ten slots, one per column; the same array is refilled for every month before each row is
        ' added.
        Dim strArray(9) As String

        ' Timer1 being enabled is the precondition for solving, and it is switched off further
        ' down.
        If Timer1.Enabled = False Then Exit Sub
        InitPB()
        IPB(1)
        ' Each test overwrites strFind, so if several labels hold "???" the last in the order
        ' Amount, Rate, Term, Pmt is solved; if none does, strFind keeps whatever value it already
        ' had.
        If strLblAmount = "???" Then
            strFind = "Amount"
        End If
        If strLblRate = "???" Then
            strFind = "Rate"
        End If
        If strLblTerm = "???" Then
            strFind = "Term"
        End If
        If strLblPAYMENT = "???" Then
            strFind = "Pmt"
        End If
        Timer1.Enabled = False
        flgAdjusted = False
        IPB(2)
        'We must get 3 values before we can get the 4th.

        On Error Resume Next
        ' With errors resumed, a failed CDbl (such as "???" left in an input) or a financial
        ' function that raises skips its assignment and sets Err.Number, which the check after
        ' IPB(3) catches.
        Select Case strFind
            Case "Amount"
                ' Rates are entered as an annual percentage and used as a monthly fraction, so 6
                ' becomes 0.06 and then 0.005.
                dblRate = CDbl(strLblRate)
                dblRate = dblRate / 100 'convert to decimalpercentage.
                dblRate = dblRate / 12 'convert to monthlypercentage.
                dblTerm = CDbl(strLblTerm)
                dblPayment = CDbl(strLblPAYMENT)
                ' The payment is negated as money paid out, so PV returns a positive amount; for
                ' 0.005 a month, 12 months and 100 a month, PV gives about 1,161.89.
                dblAmount = PV(dblRate, dblTerm, (-dblPayment))
                strLblAmount = FormatNumber(dblAmount, 2, TriState.True, TriState.False, TriState.False)
            Case "Rate"
                dblAmount = CDbl(strLblAmount)
                dblTerm = CDbl(strLblTerm)
                dblPayment = CDbl(strLblPAYMENT)
                ' Rate searches from the guess 0.1 and returns the monthly rate, which stays in
                ' dblRate for the schedule; only the label is turned back into an annual
                ' percentage, so 0.005 shows as 6.00.
                dblRate = Rate(dblTerm, (-dblPayment), dblAmount, , , 0.1)
                strLblRate = FormatNumber((dblRate * 100) * 12, 2, TriState.True, TriState.False, TriState.False)
            Case "Term"
                dblAmount = CDbl(strLblAmount)
                dblRate = CDbl(strLblRate)
                dblRate = dblRate / 100 'convert to decimalpercentage.
                dblRate = dblRate / 12 'convert to monthlypercentage.
                dblPayment = CDbl(strLblPAYMENT)
                ' The payment is passed as money out and the amount as money received, as in the
                ' PV and Pmt cases, so NPer returns the positive number of months.
                dblTerm = NPer(dblRate, -dblPayment, dblAmount)
                ' A fractional term is cut down to whole months and the payment recomputed to
                ' clear the loan in that shorter time, so the payment rises. For 1,000 at 12
                ' percent (0.01 a month) and 100 a month, NPer gives about 10.59, the term becomes
                ' 10 and the payment about 105.58. A result under one month becomes 0 and is
                ' rejected by the check below.
                If dblTerm <> Int(dblTerm) Then
                    dblTerm = Int(dblTerm)
                    dblPayment = Pmt(dblRate, dblTerm, -dblAmount)
                    strLblPAYMENT = FormatNumber(dblPayment, 2, TriState.True, TriState.False, TriState.False)
                    flgAdjusted = True
                End If
                strLblTerm = FormatNumber(dblTerm, 0, TriState.True, TriState.False, TriState.False)
            Case "Pmt"
                dblAmount = CDbl(strLblAmount)
                dblRate = CDbl(strLblRate)
                dblRate = dblRate / 100 'convert to decimalpercentage.
                dblRate = dblRate / 12 'convert to monthlypercentage.
                dblTerm = CDbl(strLblTerm)
                ' Negating the amount makes Pmt return a positive payment; 1,161.89 at 0.005 over
                ' 12 months gives 100.00.
                dblPayment = Pmt(dblRate, dblTerm, -dblAmount)
                strLblPAYMENT = FormatNumber(dblPayment, 2, TriState.True, TriState.False, TriState.False)
        End Select

        IPB(3)
        ' This rejects a calculation that raised an error, a negative amount, rate or payment and
        ' any term under one month, including zero. On failure the editable flags are cleared,
        ' New_Loan resets the form, and no schedule, graph or memory is produced.
        If Err.Number <> 0 Or dblAmount < 0 Or dblRate < 0 Or dblPayment < 0 Or dblTerm < 1 Then
            CloPB()
            flgLblAmountEnabled = False
            flgLblRateEnabled = False
            flgLblPaymentEnabled = False
            flgLblTermEnabled = False
            Timer1.Enabled = False
            MsgBox("The results or parameters did not make sense. This could be caused by an impossible value, a zero value or a negative value. Easyloan was unable to continue analysing this loan.", MsgBoxStyle.Exclamation, "Invalid data.")
            New_Loan()
            Exit Sub
        End If
        IPB(4)
        Initialise_Graph_Variables()
        dblSCapital = 0
        dblSInterest = 0
        dblSPayment = 0
        ' The remaining totals start from the whole loan and are counted down each month: total
        ' paid is payment times term and total interest is that minus the amount, so 100 a month
        ' for 12 months on 1,161.89 starts at 1,200.00 and 38.11.
        dblRPayment = (dblPayment * dblTerm)
        dblRCapital = dblAmount
        dblRInterest = (dblPayment * dblTerm) - dblAmount
        IPB(5)
        Timer1.Enabled = False
        ' intNoOfMemories picks which of the seven memory lists, for values 0 to 6, gets a fresh
        ' copy of the schedule with the same columns as lstAmort; any other value leaves every
        ' memory list untouched.
        Select Case intNoOfMemories
            Case 0
                lstMemory1.Clear()
                lstMemory1.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory1.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 1
                lstMemory2.Clear()
                lstMemory2.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory2.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 2
                lstMemory3.Clear()
                lstMemory3.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory3.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 3
                lstMemory4.Clear()
                lstMemory4.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory4.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 4
                lstMemory5.Clear()
                lstMemory5.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory5.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 5
                lstMemory6.Clear()
                lstMemory6.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory6.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
            Case 6
                lstMemory7.Clear()
                lstMemory7.Columns.Add("Month", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Payment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Capital", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("Interest", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("SPayment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("SCapital", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("SInterest", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("RPayment", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("RCapital", 70, HorizontalAlignment.Left)
                lstMemory7.Columns.Add("RInterest", 70, HorizontalAlignment.Left)
        End Select
        ' CInt rounds a fractional term typed by the user to the nearest whole month, halves to
        ' even, while the Term case has already made it whole.
        For Month = 1 To CInt(dblTerm)
            strArray(0) = CStr(Month)
            strArray(1) = FormatNumber(dblPayment, 2, TriState.True, TriState.False, TriState.False)
            dblSPayment = dblSPayment + dblPayment
            strArray(4) = FormatNumber(dblSPayment, 2, TriState.True, TriState.False, TriState.False)
            dblRPayment = dblRPayment - dblPayment
            strArray(7) = FormatNumber(dblRPayment, 2, TriState.True, TriState.False, TriState.False)
            ' Each PlV row at index intPlot holds a marker in slot 0, then this month's capital
            ' and interest as text for the loan graph.
            PlV(intPlot, 0) = "."
            ' PPmt gives the capital part of this month's fixed payment, and the interest is
            ' whatever of the payment is left. In month 1 of the 1,161.89 example the interest is
            ' about 5.81 and the capital about 94.19; capital grows and interest shrinks in later
            ' months.
            dPT = PPmt(dblRate, CDbl(Month), dblTerm, -dblAmount)
            CPmt = dPT
            strArray(2) = FormatNumber(CPmt, 2, TriState.True, TriState.False, TriState.False)
            PlV(intPlot, 1) = CStr(dPT)
            TotCPmt = TotCPmt + dPT
            dblSCapital = dblSCapital + dPT
            strArray(5) = FormatNumber(dblSCapital, 2, TriState.True, TriState.False, TriState.False)
            dblRCapital = dblRCapital - dPT
            strArray(8) = FormatNumber(dblRCapital, 2, TriState.True, TriState.False, TriState.False)
            ' dMinV2P and dMaxV2P track the smallest and largest value across both capital and
            ' interest, updated here for capital and again below for interest.
            If dPT < dMinV2P Then dMinV2P = dPT
            If dPT > dMaxV2P Then dMaxV2P = dPT
            dPT = dblPayment - CPmt
            PlV(intPlot, 2) = CStr(dPT)
            strArray(3) = FormatNumber(dPT, 2, TriState.True, TriState.False, TriState.False)
            TotIPmt = TotIPmt + dPT
            dblSInterest = dblSInterest + dPT
            strArray(6) = FormatNumber(dblSInterest, 2, TriState.True, TriState.False, TriState.False)
            dblRInterest = dblRInterest - dPT
            strArray(9) = FormatNumber(dblRInterest, 2, TriState.True, TriState.False, TriState.False)
            If dPT < dMinV2P Then dMinV2P = dPT
            If dPT > dMaxV2P Then dMaxV2P = dPT
            intPlot = intPlot + 1 'needed because subs called by here are not called for a number of loops.
            lstAmort.Items.Add(New ListViewItem(strArray))
            Select Case intNoOfMemories
                Case 0
                    lstMemory1.Items.Add(New ListViewItem(strArray))
                Case 1
                    lstMemory2.Items.Add(New ListViewItem(strArray))
                Case 2
                    lstMemory3.Items.Add(New ListViewItem(strArray))
                Case 3
                    lstMemory4.Items.Add(New ListViewItem(strArray))
                Case 4
                    lstMemory5.Items.Add(New ListViewItem(strArray))
                Case 5
                    lstMemory6.Items.Add(New ListViewItem(strArray))
                Case 6
                    lstMemory7.Items.Add(New ListViewItem(strArray))
            End Select
        Next
        IPB(9)
        IPB(10)
        ' iNOM takes the index just past the last PlV row written by the loop.
        iNOM = intPlot

        GraphObject_CLS()
        Draw_Loan_Graph()
        ' The loan graph is drawn into objDisplayBitmap_GraphObject and copied onto the Graph1
        ' surface at the origin, and picGraph then shows objDisplayBitmap_Graph1Object.
        objDisplay_Graph1Object.DrawImage(objDisplayBitmap_GraphObject, 0, 0)
        picGraph.Image = objDisplayBitmap_Graph1Object
        IPB(11)

        ' TotCPmt is the sum of every month's capital, and TotIPmt is the sum of every month's
        ' interest.
        PiePV(0, 1) = CStr(TotCPmt)
        PiePV(1, 1) = CStr(TotIPmt)
        dblOTotal = TotIPmt + TotCPmt
        ' Shares are truncated, not rounded, to two decimals by taking the integer part of the
        ' value times 10000 over the total and dividing by 100. With 1,161.89 capital and 38.11
        ' interest out of 1,200, this gives 96.82 and 3.17, so the two shares can sum to slightly
        ' under 100.
        PiePV(0, 2) = CStr(Int(CDbl(PiePV(0, 1)) * 10000 / dblOTotal) / 100)
        PiePV(1, 2) = CStr(Int(CDbl(PiePV(1, 1)) * 10000 / dblOTotal) / 100)
        IPB(12)

        Chart2_CLS()
        IPB(13)
        Draw_Pie_Chart2()
        IPB(14)
        ' The pie is drawn into objDisplayBitmap_Chart2Object and copied onto the chart surface at
        ' the origin before picChart shows objDisplayBitmap_ChartObject.
        objDisplay_ChartObject.DrawImage(objDisplayBitmap_Chart2Object, 0, 0)
        picChart.Image = objDisplayBitmap_ChartObject
        IPB(15)

        IPB(18)
        IPB(20)
        ' After a successful run the loan is marked printable and all four inputs lose their
        ' editable flag, matching the failure path above.
        flgPrintable = True
        flgLblAmountEnabled = False
        flgLblRateEnabled = False
        flgLblPaymentEnabled = False
        flgLblTermEnabled = False
        IPB(21)
        UpdateLoanParams()
        Main_CLS()
        ' The main surface is cleared and redrawn with the PERSISTENT_BITMAP_GoRed image at (173,
        ' 187), and flgGreen is cleared to match, before Display_Main shows it.
        objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187)
        flgGreen = False
        Display_Main()
        CloPB()
        ' The adjustment notice comes only after the display and the schedule are complete, so the
        ' raised payment is already shown when the message appears.
        If flgAdjusted = True Then MsgBox("The Term calculated was not a whole number but has now been adjusted with the effect that the payment will have changed slightly.", MsgBoxStyle.Information, "Auto adjust.")
        timNewButton.Enabled = True
        ' The memory count is raised only after this run's schedule was written to the list it
        ' selected, so the next successful run fills the following memory list.
        IncreaseNoOfMemories("Loan")
        CheckMemories()
    End Sub

End Class
