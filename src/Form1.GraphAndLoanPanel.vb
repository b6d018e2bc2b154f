' Draws the loan bar graph and the pie-chart legend onto shared drawing surfaces, and turns mouse
' clicks on the main panel and the loan-parameter panel into actions by testing fixed pixel
' rectangles. Draw_Loan_Graph needs dMinV2P, dMaxV2P, iNOM and the PlV rows to be set first. It
' then derives the zero baseline iY0I and the pixels-per-unit factor dVM, and draws the frame, the
' gridlines, the zero plane and one pair of bars per row. Clearing a surface means copying a
' stored background bitmap over it; showing a surface means assigning its bitmap to a picture box.
' Keypad clicks first pass through Is_Keypad_Allowed, which blocks input when the selected field
' (0 amount, 1 rate, 2 term, 3 payment) is disabled.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Math
Imports System.Drawing.Brushes
Imports System.Data.SqlServerCe
Imports System.Security.Cryptography

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a grey ellipse from 361 thin triangles, each joining the centre to two neighbouring
    ''' rim points. Over 2 to 178 degrees it also paints a darker band below the rim, which gives
    ''' the disc depth. At the end it advances dPSF by a full circle.
    ''' </summary>
    Private Sub Draw_Pie_NothingToDisplay2()
        ' On the first pass the "previous" rim point is the centre itself, so the first triangle
        ' has no area and the fill really starts at 1 degree.
        PreviousChartX2 = iPCX
        PreviousChartY2 = iPCY

        For dblTemp = 0 To 360
            ChartRadAngle = RADConv * dblTemp

            ChartSinResult = Sin(ChartRadAngle)
            ChartCosResult = Cos(ChartRadAngle)

            ThisChartX1 = iPCX
            ThisChartY1 = iPCY
            ' The new rim point is placed 0.03 radians (about 1.7 degrees) ahead of the current
            ' angle, while the previous point lags one degree behind. Each triangle therefore
            ' overlaps its neighbours, so no gaps are left between slices.
            ThisChartX2 = iPCX + (iPRX + 0.19) * Cos(ChartRadAngle + 0.03)
            ThisChartY2 = iPCY + (iPRY + 0.19) * Sin(ChartRadAngle + 0.03)

            'Define the points for the current slice pie.
            ChartSlicePoints(0) = New Drawing.Point(ThisChartX1, ThisChartY1)
            ChartSlicePoints(1) = New Drawing.Point(ThisChartX2, ThisChartY2)
            ChartSlicePoints(2) = New Drawing.Point(PreviousChartX2, PreviousChartY2)

            VariableBrush.Color = Color.FromArgb(230, 230, 230)
            objDisplay_Chart2Object.FillPolygon(VariableBrush, ChartSlicePoints)

            ' The stored point has no 0.03 offset, so the next triangle starts exactly at this
            ' degree.
            PreviousChartX2 = iPCX + (iPRX + 0.19) * ChartCosResult
            PreviousChartY2 = iPCY + (iPRY + 0.19) * ChartSinResult

            ' Screen y grows downward, so sine is positive here and this range is the lower half
            ' of the ellipse, which is the side the rim band shows on.
            If dblTemp >= 2 And dblTemp <= 178 Then
                RGB_R = 230
                RGB_G = 230
                RGB_B = 230

                ' Three passes darken the colour by 8 each time (230 to 222, 214, 206). Each 2 by
                ' 16 strip is shifted one pixel lower, so the darkest strip ends lowest. The >= 8
                ' checks keep each channel from going negative.
                For intCounterA = 0 To 2
                    If RGB_R >= 8 Then
                        RGB_R = RGB_R - 8
                    End If
                    If RGB_G >= 8 Then
                        RGB_G = RGB_G - 8
                    End If
                    If RGB_B >= 8 Then
                        RGB_B = RGB_B - 8
                    End If
                    VariableBrush.Color = Color.FromArgb(RGB_R, RGB_G, RGB_B)
                    objDisplay_Chart2Object.FillRectangle(VariableBrush, CInt(iPCX + iPRX * ChartCosResult) - 1, CInt(iPCY + iPRY * ChartSinResult + intCounterA), 2, 16)
                Next intCounterA
            End If

        Next dblTemp

        ' 100 percent times 3.6 degrees per percent adds 360, one whole turn.
        dPSF = dPSF + 100 * 3.6

    End Sub

    Private Sub Chart2_CLS()

        objDisplay_Chart2Object.DrawImage(PERSISTENT_BITMAP_Chart2, 0, 0)

    End Sub

    ''' <summary>
    ''' Draws one legend entry: the caption, the percentage PiePV(intD, 2), a swatch filled with
    ''' whatever colour VariableBrush already holds, and the amount PiePV(intD, 1) on the line
    ''' below. intBut 0 places the entry at x=1 and intBut 1 at x=110, both at y=126; any other
    ''' value leaves both coordinates at 0.
    ''' </summary>
    Public Sub Draw_Sub_PercentageExpense2(ByVal sZ As String, ByVal intBut As Integer, ByVal intD As Integer)
        Dim intX As Integer
        Dim intY As Integer

        Select Case intBut
            Case 0
                intX = 1
                intY = 5 + 121
            Case 1
                intX = 110
                intY = 5 + 121
                ' This is set before the percentage is formatted, so the second entry always shows
                ' the complement of the first. For example, 37.5 in PiePV(0, 2) gives 62.5 here.
                PiePV(1, 2) = 100 - CDbl(PiePV(0, 2))
        End Select

        objDisplay_Chart2Object.DrawString(sZ, GeneralFont7, BlackBrush, intX + 16, intY)
        objDisplay_Chart2Object.DrawString(FormatNumber(PiePV(intD, 2), 2, TriState.True, TriState.False, TriState.False) & " %", GeneralFont7, BlackBrush, intX + 55, intY)

        objDisplay_Chart2Object.DrawRectangle(BlackPen, intX, intY, 10, 10)
        objDisplay_Chart2Object.FillRectangle(VariableBrush, intX + 1, intY + 1, 9, 9)

        objDisplay_Chart2Object.DrawString(FormatNumber(PiePV(intD, 1), 2, TriState.True, TriState.False, TriState.False), GeneralFont7, BlackBrush, intX + 55, intY + 10)

    End Sub

    Private Sub Hide_All_Frames()

        fraGraph.Visible = False
        fraLoanParameters.Visible = False
        fraLoanAmort.Visible = False
        fraChart.Visible = False
        fraHelp.Visible = False

        fraFinKeypad.Visible = False

    End Sub

    ''' <summary>
    ''' The order of calls matters. Calculate_Graph_Y sets dBV, dVM and iY0I, and the scale, the
    ''' gridlines and every bar depend on them. Get_Gap_Between_Bars sets iG and iSG, which give
    ''' each bar's x position. The loop continues from the current iBC, which
    ''' Initialise_Graph_Variables sets to 0.
    ''' </summary>
    Private Sub Draw_Loan_Graph()

        Calculate_Graph_Y()

        intGraphYModCounter = 0

        Draw_Axes_Frame()

        Calculate_And_Draw_Scale()

        Get_Gap_Between_Bars()
        Get_Modulus_For_Graph()

        Draw_YAxis(iY0I)

        Do Until iBC = iNOM
            ' When both values have the same sign, their bars overlap, so the one with the larger
            ' magnitude is drawn first and the smaller one is painted over it. For example, with
            ' 500 and 300 the first series is drawn first and the second series on top. Heights
            ' are multiplied by -dVM because screen y grows downward, so positive values rise
            ' above the baseline.
            If (CType(PlV(iBC, 1), Double) > 0 And CType(PlV(iBC, 2), Double) > 0) Or (CType(PlV(iBC, 1), Double) < 0 And CType(PlV(iBC, 2), Double) < 0) Then
                ' The magnitudes are compared after conversion to Integer, so values that round to
                ' the same whole number take the Else path.
                If Abs(CType(PlV(iBC, 1), Integer)) > Abs(CType(PlV(iBC, 2), Integer)) Then
                    Set_Income_Pens()
                    Draw_Bar3(iY0I, CType(PlV(iBC, 1), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 0)
                    ' The second series uses expense colours when intEasyFinanceFunctionSelected
                    ' is 1 and investment colours otherwise.
                    If intEasyFinanceFunctionSelected = 1 Then
                        Set_Expense_Pens()
                    Else
                        Set_Invest_Pens()
                    End If
                    Draw_Bar3(iY0I, CType(PlV(iBC, 2), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 1)
                Else
                    If intEasyFinanceFunctionSelected = 1 Then
                        Set_Expense_Pens()
                    Else
                        Set_Invest_Pens()
                    End If
                    Draw_Bar3(iY0I, CType(PlV(iBC, 2), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 1)
                    Set_Income_Pens()
                    Draw_Bar3(iY0I, CType(PlV(iBC, 1), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 0)
                End If
            Else
                ' Opposite signs, or a zero, put the bars on opposite sides of the baseline, so
                ' drawing order does not matter. This branch always uses expense colours for the
                ' second series.
                Set_Expense_Pens()
                Draw_Bar3(iY0I, CType(PlV(iBC, 2), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 1)
                Set_Income_Pens()
                Draw_Bar3(iY0I, CType(PlV(iBC, 1), Double) * -dVM, iSG + iG * iBC, PlV(iBC, 0), 0)
            End If
            intGraphYModCounter += 1
            iBC = iBC + 1
        Loop

    End Sub

    ''' <summary>
    ''' dMinV2P and dMaxV2P start at opposite extremes, plus and minus 100,000,000. If they are left
    ''' there, Calculate_Graph_Y matches none of its sign cases and iY0I and dVM stay 0.
    ''' </summary>
    Private Sub Initialise_Graph_Variables()

        iY0I = 0
        iMS = 0
        dBV = 0
        dVM = 0
        dblYRange = 0
        dPT = 0
        iG = 0
        iSC = 0
        iBC = 0
        iNOM = 0
        intPlot = 0
        dMinV2P = 100000000
        dMaxV2P = -100000000
        strLastLine = ""
        intBarMonths = 0
        sEOSM = ""
        sMS = ""
        sME = ""
        dDB4MS = ""
        dblProg = 0
        intScaleY = 0
        strMoneyScale = ""

    End Sub

    ''' <summary>
    ''' The plot area spans y = 20 to 152, which is 132 pixels. The baseline and the scale depend on
    ''' which side of zero the data falls. dBV receives the largest magnitude, which
    ''' Calculate_And_Draw_Scale uses to choose units.
    ''' </summary>
    Private Sub Calculate_Graph_Y()

        ' When every value is zero the baseline sits in the middle (20 + 66), and with dVM at 0
        ' the bars are flat and no gridlines are drawn.
        If dMinV2P = 0 And dMaxV2P = 0 Then
            iY0I = 86
            dVM = 0
        End If

        ' Worked example: min -100 and max 300 give a range of 400. iY0I = 20 + 132 - 33 = 119 and
        ' dVM = 0.33. The 300 bar then reaches y=20 and the -100 bar reaches y=152.
        If dMinV2P <= 0 And dMaxV2P > 0 Then
            dblYRange = dMaxV2P - dMinV2P
            iY0I = 20 + (132 - (132 * (-dMinV2P / dblYRange)))
            dVM = 132 / dblYRange
            If -dMinV2P > dMaxV2P Then
                dBV = -dMinV2P
            Else
                dBV = dMaxV2P
            End If
        ElseIf dMinV2P >= 0 And dMaxV2P > 0 Then
            dblYRange = dMaxV2P
            iY0I = 152
            dVM = 132 / dMaxV2P
            If dMinV2P > dMaxV2P Then
                dBV = dMinV2P
            Else
                dBV = dMaxV2P
            End If
        ElseIf dMinV2P < 0 And dMaxV2P <= 0 Then
            dblYRange = dMinV2P
            iY0I = 20
            dVM = 132 / -dMinV2P
            If dMinV2P < dMaxV2P Then
                dBV = -dMinV2P
            Else
                dBV = -dMaxV2P
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draw_Bar3 fills with GraphBrushMedium, so the green medium shade is the colour seen on the
    ''' bars. The dark and light shades are set here as well.
    ''' </summary>
    Private Sub Set_Income_Pens()

        GraphPenDark.Color = Color.FromArgb(105, 105, 105)
        GraphBrushDark.Color = Color.FromArgb(105, 105, 105)
        GraphPenMedium.Color = Color.FromArgb(0, 215, 0)
        GraphBrushMedium.Color = Color.FromArgb(0, 215, 0)
        GraphPenLight.Color = Color.FromArgb(185, 185, 185)
        GraphBrushLight.Color = Color.FromArgb(185, 185, 185)

    End Sub

    ''' <summary>
    ''' Draws a box sheared by 5 pixels to give depth. The grey back edges run from x 19 to 231 at y
    ''' 18 and 148, two diagonals join the front corners to the back, and the black front axis runs
    ''' at x=14.
    ''' </summary>
    Private Sub Draw_Axes_Frame()

        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 14, 152, 19, 147)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 14, 22, 19, 17)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 19, 148, 231, 148)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 19, 18, 231, 18)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 18, 18, 18, 148)
        objDisplay_GraphObject.DrawLine(BlackPen, 14, 22, 14, 152)

    End Sub

    ''' <summary>
    ''' The thresholds cascade, so each later If overrides the one before. iMS ends as the largest
    ''' power of ten strictly below dBV, from 1 up to 100,000,000. For example, dBV 2500 gives iMS
    ''' 1000 and a label of 1,000's in the local currency. When dBV is 0 or less, iMS and the label
    ''' keep their earlier values.
    ''' </summary>
    Private Sub Calculate_And_Draw_Scale()

        If dBV > 0 Then
            strMoneyScale = "Scale: " & FormatCurrency("1", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 1
        End If
        If dBV > 10 Then
            strMoneyScale = "Scale: " & FormatCurrency("10", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 10
        End If
        If dBV > 100 Then
            strMoneyScale = "Scale: " & FormatCurrency("100", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 100
        End If
        If dBV > 1000 Then
            strMoneyScale = "Scale: " & FormatCurrency("1000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 1000
        End If
        If dBV > 10000 Then
            strMoneyScale = "Scale: " & FormatCurrency("10000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 10000
        End If
        If dBV > 100000 Then
            strMoneyScale = "Scale: " & FormatCurrency("100000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 100000
        End If
        If dBV > 1000000 Then
            strMoneyScale = "Scale: " & FormatCurrency("1000000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 1000000
        End If
        If dBV > 10000000 Then
            strMoneyScale = "Scale: " & FormatCurrency("10000000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 10000000
        End If
        If dBV > 100000000 Then
            strMoneyScale = "Scale: " & FormatCurrency("100000000", 0, TriState.True, TriState.True, TriState.False) & "'s"
            iMS = 100000000
        End If

        ' Gridlines are drawn only where there is a vertical scale to space them by.
        If dVM <> 0 Then
            ' Gridlines go at multiples -10 to 10 of iMS, skipping 0, which Draw_YAxis draws. With
            ' baseline 119, dVM 0.33 and iMS 100, multiple 1 lands at 119 - 33 - 2 = 84. Only
            ' lines inside y 18 to 148 are drawn, and negative multiples are labelled in red
            ' without their sign.
            iSC = -10
            Do
                If iSC <> 0 Then
                    intScaleY = iY0I + iSC * iMS * -dVM - 2
                    If intScaleY > 17 And intScaleY < 149 Then
                        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 19, intScaleY, 231, intScaleY)
                        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 18, intScaleY, 14, intScaleY + 4)
                        objDisplay_GraphObject.DrawLine(BlackPen, 14, intScaleY + 3, 10, intScaleY + 3)
                        If iSC < 0 Then
                            objDisplay_GraphObject.DrawString(CStr(iSC * -1), GeneralFont7, RedBrush, 3, intScaleY - 1)
                        Else
                            objDisplay_GraphObject.DrawString(CStr(iSC), GeneralFont7, BlackBrush, 3, intScaleY - 1)
                        End If
                    End If
                End If
                iSC = iSC + 1
            Loop Until iSC > 10
        End If

    End Sub

    ''' <summary>
    ''' Maps the number of bars to intMod4Graph: up to 6 gives 1, 12 gives 3, 24 gives 6 and more
    ''' than 29 gives 12. For iNOM of 0 or less no branch matches and the previous value stays.
    ''' </summary>
    Public Sub Get_Modulus_For_Graph()

        If iNOM > 0 And iNOM <= 6 Then intMod4Graph = 1
        If iNOM > 6 And iNOM <= 11 Then intMod4Graph = 2
        If iNOM > 11 And iNOM <= 16 Then intMod4Graph = 3
        If iNOM > 16 And iNOM <= 21 Then intMod4Graph = 4
        If iNOM > 21 And iNOM <= 29 Then intMod4Graph = 6
        If iNOM > 29 Then intMod4Graph = 12

    End Sub

    ''' <summary>
    ''' Four grey lines, each shifted one pixel right and one up, follow the frame's slant to make
    ''' the zero level look like a plane. A black tick and a "0" label mark it on the front axis.
    ''' </summary>
    Public Sub Draw_YAxis(ByVal iY As Integer)

        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 15, iY, 228, iY)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 16, iY - 1, 229, iY - 1)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 17, iY - 2, 230, iY - 2)
        objDisplay_GraphObject.DrawLine(GraphPenDarkGray, 18, iY - 3, 231, iY - 3)

        objDisplay_GraphObject.DrawLine(BlackPen, 11, iY, 15, iY)

        objDisplay_GraphObject.DrawString("0", GeneralFont7, BlackBrush, 3, iY - 4)

    End Sub

    ''' <summary>
    ''' The bar is 6 pixels wide and starts one pixel below iY. Min picks the top edge both for
    ''' negative iYH (rising) and positive iYH (falling). For example, iY 119 and iYH -99 give a top
    ''' of 20 and a height of 99. A short tick at x + 3, centred under the bar, is drawn between y
    ''' 154 and 157.
    ''' </summary>
    Public Sub Draw_Bar3(ByVal iY As Integer, ByVal iYH As Integer, ByVal iXS As Integer, ByVal strLabel As String, ByVal intLabel As Integer)
        objDisplay_GraphObject.FillRectangle(GraphBrushMedium, iXS, Min(iY + 1, iY + 1 + iYH), 6, Abs(iYH))
        objDisplay_GraphObject.DrawLine(GraphPenGray, iXS + 3, 154, iXS + 3, 157)
    End Sub

    Private Sub GraphObject_CLS()

        objDisplay_GraphObject.DrawImage(PERSISTENT_BITMAP_Chart2, 1, 13)

    End Sub

    ''' <summary>
    ''' Resets the loan entry: the four captions, the amount field selected, all fields enabled and
    ''' printing off. It then clears both graph surfaces before assigning their bitmaps to the
    ''' picture boxes, and redraws the main panel with the red GO image at the spot the GO hit test
    ''' uses.
    ''' </summary>
    Private Sub New_Loan()

        fraMemory.Visible = False

        strLblRate = "RATE"
        strLblAmount = "AMOUNT"
        strLblTerm = "TERM"
        strLblPAYMENT = "PAYMENT"


        Timer1.Enabled = False

        intSelected = 0

        flgLblAmountEnabled = True
        flgLblRateEnabled = True
        flgLblPaymentEnabled = True
        flgLblTermEnabled = True

        flgPrintable = False

        UpdateLoanParams()

        GraphObject_CLS()
        Chart2_CLS()

        picGraph.Image = objDisplayBitmap_Graph1Object
        picChart.Image = objDisplayBitmap_Chart2Object

        Main_CLS()

        objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187)

        Display_Main()

    End Sub

    Private Sub Main_CLS()

        objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_Main, 0, 0)

    End Sub

    Private Sub Display_Main()

        picMain.Image = objDisplayBitmap_MainObject

    End Sub

    Private Sub Get_Gap_Between_Bars()

        ' This spreads the bars over 195 pixels, and iSG centres that span within 220 pixels
        ' starting at x=10. Example: iNOM = 12 gives a gap of about 17.7 and a start of 10 + 12.5.
        ' A single bar (iNOM = 1) stands in the middle, at x=120.
        iG = 195 / Max(iNOM - 1, 1)
        iSG = 10 + ((220 - iG * (iNOM - 1)) / 2)

    End Sub

    ''' <summary>
    ''' Four stacked hit boxes, each 13 pixels high at x 127 to 214 and spaced 29 pixels apart from
    ''' y=29, select amount (0), rate (1), term (2) and payment (3). For each one, a click on a
    ''' disabled field is ignored before the click sound. When F10 is set, only the trial message is
    ''' shown. A field whose caption reads "???" cannot be selected.
    ''' </summary>
    Private Sub picReduceLoanParams_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picReduceLoanParams.MouseDown

        If e.X >= 127 And e.X <= 214 And (e.Y >= 29 And e.Y <= 42) Then
            If Not flgLblAmountEnabled Then Exit Sub
            ClickItem()
            If F10 Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", 48, "Trial.")
                Exit Sub
            End If
            If strLblAmount = "???" Then Exit Sub
            intSelected = 0
            cmdClear()
            Selected_Three()
        ElseIf e.X >= 127 And e.X <= 214 And (e.Y >= 58 And e.Y <= 71) Then
            If Not flgLblRateEnabled Then Exit Sub
            ClickItem()
            If F10 Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", 48, "Trial.")
                Exit Sub
            End If
            If strLblRate = "???" Then Exit Sub
            intSelected = 1
            cmdClear()
            Selected_Three()
        ElseIf e.X >= 127 And e.X <= 214 And (e.Y >= 87 And e.Y <= 100) Then
            If Not flgLblTermEnabled Then Exit Sub
            ClickItem()
            If F10 Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", 48, "Trial.")
                Exit Sub
            End If
            If strLblTerm = "???" Then Exit Sub
            intSelected = 2
            cmdClear()
            Selected_Three()
        ElseIf e.X >= 127 And e.X <= 214 And (e.Y >= 116 And e.Y <= 129) Then
            ' The payment branch uses Else instead of Exit Sub after the message, with the same
            ' effect.
            If Not flgLblPaymentEnabled Then Exit Sub
            ClickItem()
            If F10 Then
                MsgBox("Trial period has finished. Please register to continue using Easyloan. Thank you.", 48, "Trial.")
            Else
                If strLblPAYMENT = "???" Then Exit Sub
                intSelected = 3
                cmdClear()
                Selected_Three()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The result goes into flgCanKeypadBePressed. It starts as True, so an intSelected outside 0
    ''' to 3 always permits input.
    ''' </summary>
    Private Sub Is_Keypad_Allowed()

        flgCanKeypadBePressed = True

        If intSelected = 3 And flgLblPaymentEnabled = False Then
            flgCanKeypadBePressed = False
        End If

        If intSelected = 2 And flgLblTermEnabled = False Then
            flgCanKeypadBePressed = False
        End If

        If intSelected = 1 And flgLblRateEnabled = False Then
            flgCanKeypadBePressed = False
        End If

        If intSelected = 0 And flgLblAmountEnabled = False Then
            flgCanKeypadBePressed = False
        End If

    End Sub


    ''' <summary>
    ''' The keypad keys are 18 pixels wide at a 21-pixel pitch from x=5. The first row (y 167 to
    ''' 185) holds 0 to 9 and the point; the second row (y 187 to 205) holds the operators, clear
    ''' and equals, followed by the wider New and GO areas. Only the digit, point, operator, clear
    ''' and equals keys are gated by Is_Keypad_Allowed.
    ''' </summary>
    Private Sub picMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseDown

        If e.X >= 88 And e.X <= 148 And (e.Y >= 122 And e.Y <= 135) Then
            If flgPoQuickIsRegistered Then Exit Sub
            ClickItem()
            ' The connection is opened and closed within this click. If the owner table has
            ' several rows, lblSerial ends up showing the last one read.
            cn.Open()
            cmd = New SqlCeCommand("SELECT * FROM owner", cn)
            dtr = cmd.ExecuteReader
            While dtr.Read
                lblSerial.Text = dtr.Item("SerialNo")
            End While
            dtr.Close()
            cmd.Dispose()
            cn.Close()
            fraRegister.Visible = True
            fraRegister.BringToFront()
        ElseIf e.X >= 5 And e.X <= 23 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd0()
        ElseIf e.X >= 26 And e.X <= 44 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd1()
        ElseIf e.X >= 47 And e.X <= 65 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd2()
        ElseIf e.X >= 68 And e.X <= 86 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd3()
        ElseIf e.X >= 89 And e.X <= 107 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd4()
        ElseIf e.X >= 110 And e.X <= 128 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd5()
        ElseIf e.X >= 131 And e.X <= 149 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd6()
        ElseIf e.X >= 152 And e.X <= 170 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd7()
        ElseIf e.X >= 173 And e.X <= 191 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd8()
        ElseIf e.X >= 194 And e.X <= 212 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmd9()
        ElseIf e.X >= 215 And e.X <= 233 And (e.Y >= 167 And e.Y <= 185) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdPoint()
        ElseIf e.X >= 5 And e.X <= 23 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdPlus()
        ElseIf e.X >= 26 And e.X <= 44 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdMinus()
        ElseIf e.X >= 47 And e.X <= 65 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdMult()
        ElseIf e.X >= 68 And e.X <= 86 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdDiv()
        ElseIf e.X >= 89 And e.X <= 107 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdClear()
        ElseIf e.X >= 110 And e.X <= 128 And (e.Y >= 187 And e.Y <= 205) Then
            Is_Keypad_Allowed()
            If Not flgCanKeypadBePressed Then Exit Sub
            ClickItem()
            cmdEquals()
        ElseIf e.X >= 131 And e.X <= 170 And (e.Y >= 187 And e.Y <= 205) Then
            ' New_Loan already redraws the main panel. Main_CLS then wipes it, and both red button
            ' images are drawn again before the panel is shown.
            timNewButton.Enabled = False
            ClickItem()
            cmdClear()
            New_Loan()
            Main_CLS()
            flgNewGreen = False
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_NewRed, 131, 187)
            objDisplay_MainObject.DrawImage(PERSISTENT_BITMAP_GoRed, 173, 187)
            Display_Main()
            Display_Loan_Frames()
            fraMemory.Visible = False
        ElseIf e.X >= 173 And e.X <= 233 And (e.Y >= 187 And e.Y <= 205) Then
            ClickItem()
            GO()
        End If

    End Sub

    ''' <summary>
    ''' Each _CLS method blanks a surface by copying its stored background bitmap over it at the
    ''' origin.
    ''' </summary>
    Private Sub FinFunctions_CLS()

        objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_FinFunctions, 0, 0)

    End Sub

    Private Sub StandardToolbar_CLS()

        objDisplay_ToolbarObject.DrawImage(PERSISTENT_BITMAP_Toolbar, 0, 0)

    End Sub

    ''' <summary>
    ''' UpdateFinParams runs before the frames are shown. The keypad is brought to the front last,
    ''' so it sits above the calculator frame.
    ''' </summary>
    Private Sub Display_Fin_Frames()

        UpdateFinParams()
        fraFinCalc.Visible = True
        fraFinCalc.BringToFront()
        fraFinKeypad.Visible = True
        fraFinKeypad.BringToFront()

    End Sub

    Private Sub GiveDescription(ByVal strString As String)

        txtHelp.Text = strString

    End Sub

    Private Sub FinCalc_CLS()

        objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinCalc, 0, 0)

    End Sub

    Private Sub Display_FinCalc()

        picFinCalc.Image = objDisplayBitmap_FinCalcObject

    End Sub

    ''' <summary>
    ''' Swaps the function strip for the standard toolbar: one picture box is hidden and the other
    ''' shown.
    ''' </summary>
    Private Sub Display_StandardToolbar()

        picToolbar.Image = objDisplayBitmap_ToolbarObject
        picFinFunctions.Visible = False
        picToolbar.Visible = True

    End Sub

End Class
