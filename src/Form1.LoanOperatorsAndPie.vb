' Implements a four-function calculator keypad, a loan-parameter label panel, a segmented progress
' bar and a two-slice capital/interest pie chart on shared form-level fields and bitmaps. Each
' operator method first folds the pending operator into strLastValue, taking txtPayment2 as the
' right operand, then records its own operator and zeroes both boxes; cmdEquals applies the
' pending operator, shows the result and clears the operator. InitPB must run before IPB and
' CloPB, since IPB draws through the Graphics object InitPB creates and CloPB disposes. The pie
' routines share the centre, radius, start-angle and colour fields, so Get_Pie_Slice_Color must
' set colM before each Draw_Pie_Slice2 call.
Option Strict Off
Option Explicit On
Imports System.Data.SqlServerCe


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Degrees-to-radians factor, approximately π/180, used to turn the 1-degree loop steps of
    ''' Draw_Pie_Slice2 into radians.
    ''' </summary>
    Private Const RADConv As Double = 0.01745

    ''' <summary>
    ''' Division key. Any pending operator is evaluated first, so the keys chain left to right with
    ''' no precedence: 2 + 3 / gives strLastValue 5 with "/" pending.
    ''' </summary>
    Private Sub cmdDiv()
        ' FormatNumber writes zero with the culture's decimal separator, so both "0.00" and "0,00"
        ' are treated as an untouched display and blanked for fresh typing.
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        ' An empty operator means this is the first operand, which is simply stored in
        ' strLastValue by the Else branch.
        If stroperator <> "" Then
            Select Case stroperator
                Case "+"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) + CDbl(strLastValue))
                    strThisValue = "0.00"

                Case "-"
                    strThisValue = txtPayment2.Text
                    ' Subtraction and division use strLastValue as the left operand; "+" and "*"
                    ' are symmetric, so their operand order does not matter.
                    strLastValue = CStr(CDbl(strLastValue) - CDbl(strThisValue))
                    strThisValue = "0.00"


                Case "*"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) * CDbl(strLastValue))
                    strThisValue = "0.00"


                Case "/"
                    strThisValue = txtPayment2.Text
                    ' A zero divisor leaves strLastValue unchanged, warns the user and hands over
                    ' to cmdClear.
                    If CDbl(strThisValue) <> 0 Then
                        strLastValue = CStr(CDbl(strLastValue) / CDbl(strThisValue))
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        cmdClear()
                    End If
                    strThisValue = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
            End Select
        Else
            strThisValue = txtPayment2.Text
            strLastValue = CStr(CDbl(strThisValue))
        End If

        stroperator = "/"

        ' Both boxes are reset with the culture-formatted zero so the blanking test above
        ' recognises them on the next key press.
        txtPayment.Text = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
        txtPayment2.Text = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)

        decimal_point = False

    End Sub


    ''' <summary>
    ''' Evaluates the pending operator and shows the result in both boxes. Example: 8, minus, 3,
    ''' equals gives strLastValue "8" after cmdMinus, then 8 - 3 = "5" here.
    ''' </summary>
    Private Sub cmdEquals()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        If stroperator <> "" Then
            Select Case stroperator
                Case "+"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) + CDbl(strLastValue))
                    strThisValue = strLastValue
                    txtPayment.Text = strLastValue
                    txtPayment2.Text = strLastValue
                Case "-"
                    strThisValue = txtPayment2.Text

                    strLastValue = CStr(CDbl(strLastValue) - CDbl(strThisValue))
                    strThisValue = strLastValue
                    txtPayment.Text = strLastValue
                    txtPayment2.Text = strLastValue
                Case "*"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) * CDbl(strLastValue))
                    strThisValue = strLastValue
                    txtPayment.Text = strLastValue
                    txtPayment2.Text = strLastValue
                Case "/"
                    strThisValue = txtPayment2.Text
                    If CDbl(strThisValue) <> 0 Then
                        strLastValue = CStr(CDbl(strLastValue) / CDbl(strThisValue))
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        cmdClear()
                    End If
                    ' This runs after the divide-by-zero branch too, so the boxes are then filled
                    ' from whatever strLastValue holds after cmdClear.
                    strThisValue = strLastValue
                    txtPayment.Text = strLastValue
                    txtPayment2.Text = strLastValue
            End Select
        End If
        ' With the operator cleared, the next operator key takes the displayed result as its first
        ' operand, and strLastValue is reloaded from txtPayment2 even when no operator was
        ' pending.
        stroperator = ""
        strThisValue = "0.00"
        strLastValue = txtPayment2.Text
        decimal_point = False

        ' The blanking step at the top can leave txtPayment empty when no operator was pending;
        ' "0" is restored before the display refresh.
        If RTrim(txtPayment.Text) = "" Then
            txtPayment.Text = "0"
        End If

        Call Update2()
        Call Update_Box()
        ' Records that equals was the last key, for code elsewhere that reads this flag.
        flgEqualsWasLastButtonPressed = True

    End Sub


    ''' <summary>
    ''' Subtraction key, with the same evaluate-then-store sequence as cmdDiv. It resets the boxes
    ''' with the literal "0.00" rather than the culture-formatted zero.
    ''' </summary>
    Private Sub cmdMinus()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        If stroperator <> "" Then

            Select Case stroperator
                Case "+"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) + CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "-"
                    strThisValue = txtPayment2.Text

                    strLastValue = CStr(CDbl(strLastValue) - CDbl(strThisValue))
                    strThisValue = "0.00"
                Case "*"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) * CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "/"
                    strThisValue = txtPayment2.Text
                    If CDbl(strThisValue) <> 0 Then
                        strLastValue = CStr(CDbl(strLastValue) / CDbl(strThisValue))
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        cmdClear()
                    End If
                    strThisValue = "0.00"
            End Select
        Else
            strThisValue = txtPayment2.Text
            strLastValue = CStr(CDbl(strThisValue))
        End If

        stroperator = "-"
        txtPayment.Text = "0.00"
        txtPayment2.Text = "0.00"
        decimal_point = False

    End Sub


    ''' <summary>
    ''' Multiplication key, identical to cmdMinus apart from the operator it stores.
    ''' </summary>
    Private Sub cmdMult()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        If stroperator <> "" Then

            Select Case stroperator
                Case "+"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) + CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "-"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strLastValue) - CDbl(strThisValue))
                    strThisValue = "0.00"
                Case "*"
                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) * CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "/"
                    strThisValue = txtPayment2.Text
                    If CDbl(strThisValue) <> 0 Then
                        strLastValue = CStr(CDbl(strLastValue) / CDbl(strThisValue))
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        cmdClear()
                    End If
                    strThisValue = "0.00"
            End Select
        Else
            strThisValue = txtPayment2.Text
            strLastValue = CStr(CDbl(strThisValue))
        End If

        stroperator = "*"
        txtPayment.Text = "0.00"
        txtPayment2.Text = "0.00"
        decimal_point = False

    End Sub


    ''' <summary>
    ''' Addition key, identical to cmdMinus apart from the operator it stores.
    ''' </summary>
    Private Sub cmdPlus()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        If stroperator <> "" Then

            Select Case stroperator
                Case "+"

                    strThisValue = txtPayment2.Text
                    strLastValue = CStr(CDbl(strThisValue) + CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "-"
                    strThisValue = txtPayment2.Text

                    strLastValue = CStr(CDbl(strLastValue) - CDbl(strThisValue))
                    strThisValue = "0.00"
                Case "*"
                    strThisValue = txtPayment2.Text

                    strLastValue = CStr(CDbl(strThisValue) * CDbl(strLastValue))
                    strThisValue = "0.00"
                Case "/"
                    strThisValue = txtPayment2.Text

                    If CDbl(strThisValue) <> 0 Then
                        strLastValue = CStr(CDbl(strLastValue) / CDbl(strThisValue))
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        cmdClear()
                    End If
                    strThisValue = "0.00"
            End Select
        Else
            strThisValue = txtPayment2.Text
            strLastValue = CStr(CDbl(strThisValue))
        End If

        stroperator = "+"
        txtPayment.Text = "0.00"
        txtPayment2.Text = "0.00"
        decimal_point = False

    End Sub


    ''' <summary>
    ''' Appends the culture's decimal separator once per number. decimal_point blocks a second
    ''' separator until an operator or equals key clears it.
    ''' </summary>
    Private Sub cmdPoint()
        If txtPayment.Text = "0.00" Or txtPayment.Text = "0,00" Then
            decimal_point = False
            txtPayment.Text = ""
        End If

        If decimal_point <> True Then
            ' The separator is found by formatting zero and reading its second character, for
            ' example "0.00" gives "." and "0,00" gives ",".
            If Mid(FormatNumber("0", 2, TriState.True, TriState.False, TriState.False), 2, 1) = "." Then
                txtPayment.Text = txtPayment.Text & "."
            Else
                txtPayment.Text = txtPayment.Text & ","
            End If
            decimal_point = True

            Call Update2()
            Call Update_Box()

        End If
    End Sub

    ''' <summary>
    ''' Redraws the loan-parameter panel: background first, then four bold labels, then the bitmap
    ''' is pushed to the picture box.
    ''' </summary>
    Private Sub UpdateLoanParams()
        Call LoanParams_CLS()
        ' Each label is centred in an 85-pixel column that starts at x 128. A 45-pixel-wide label
        ' lands at 128 + (85 - 45) / 2 = 148, and rows sit 29 pixels apart from y 29 to 116.
        GeneralStringWidth = objDisplay_LoanParamsObject.MeasureString(strLblAmount, GeneralFontBold8)
        objDisplay_LoanParamsObject.DrawString(strLblAmount, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 29)

        GeneralStringWidth = objDisplay_LoanParamsObject.MeasureString(strLblRate, GeneralFontBold8)
        objDisplay_LoanParamsObject.DrawString(strLblRate, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 58)

        GeneralStringWidth = objDisplay_LoanParamsObject.MeasureString(strLblTerm, GeneralFontBold8)
        objDisplay_LoanParamsObject.DrawString(strLblTerm, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 87)

        GeneralStringWidth = objDisplay_LoanParamsObject.MeasureString(strLblPAYMENT, GeneralFontBold8)
        objDisplay_LoanParamsObject.DrawString(strLblPAYMENT, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 116)

        Call Display_LoanParams()
    End Sub

    ''' <summary>
    ''' Erases earlier labels by painting the stored background bitmap over the whole drawing
    ''' surface.
    ''' </summary>
    Private Sub LoanParams_CLS()
        objDisplay_LoanParamsObject.DrawImage(PERSISTENT_BITMAP_LoanParams, 0, 0)
    End Sub

    Private Sub Display_LoanParams()
        picReduceLoanParams.Image = objDisplayBitmap_LoanParamsObject
    End Sub

    ''' <summary>
    ''' Fills segments 1 to intBar of the progress bar; segment i sits at x = 11i - 6, so segment 1
    ''' is at x 5 and segment 21 at x 225.
    ''' </summary>
    Private Sub IPB(ByVal intBar As Integer)
        ' Repeated calls with the same value return early and skip the redraw and Refresh.
        If intLastIPB = intBar Then Return
        ' Fills are never erased, so a smaller value leaves earlier segments blue, and an
        ' out-of-range value only refreshes the picture and records the value.
        If intBar >= 1 And intBar <= 21 Then
            For intCounterF = 1 To intBar
                objProgressBar.FillRectangle(BlueBrush, (-6 + (intCounterF * 11)), 4, 10, 8)
            Next
        End If
        picProgressBar.Image = objProgressBarBitmap
        picProgressBar.Refresh()
        ' intLastIPB is not reset by InitPB or CloPB, so after reopening, a first call with the
        ' previous last value is skipped.
        intLastIPB = intBar
    End Sub

    Private Sub InitPB()
        STREAM_GENERAL = ASM_GENERAL.GetManifestResourceStream("EasyFinance.pb02.gif")
        ' The bitmap is copied into a second Bitmap so the stream can be closed here, and so
        ' Graphics.FromImage gets a non-indexed image instead of the GIF's palette format.
        objProgressBarBitmap = New Bitmap(New Bitmap(STREAM_GENERAL))
        STREAM_GENERAL.Close()
        objProgressBar = Graphics.FromImage(objProgressBarBitmap)
        picProgressBar.Image = objProgressBarBitmap
        fraProgressBar.Visible = True
        fraProgressBar.BringToFront()
        fraProgressBar.Refresh()
        picProgressBar.Refresh()


    End Sub

    ''' <summary>
    ''' Hides the bar and disposes its Graphics, so IPB must not run again until InitPB has built a
    ''' new one.
    ''' </summary>
    Private Sub CloPB()
        fraProgressBar.Visible = False
        objProgressBar.Dispose()
        objProgressBarBitmap = Nothing

    End Sub

    ''' <summary>
    ''' Builds a two-slice chart from PiePV, with values in column 1 and percentages in column 2.
    ''' The ellipse is centred at (116, 51) with radii 114 by 50, and slices start at angle 0.
    ''' </summary>
    Private Sub Draw_Pie_Chart2()
        iPCY = 51
        iPCY2 = iPCY + 10
        iPRY = 50
        iPCX = 116
        iPRX = 114
        intPieX = iPCX
        intPieY = iPCY
        dPSF = 0
        dPT = 0
        dblThisCatTotal = 0
        i9 = 0
        intB = 0
        dblOTotal = 0
        PiePV(0, 0) = "Capital:"
        PiePV(1, 0) = "Interest:"

        Dim TotalFlag As Boolean = True
        ' Only positive values count toward the total; TotalFlag stays True when neither value is
        ' positive.
        For intD = 0 To 1
            If PiePV(intD, 1) > 0 Then
                dblOTotal = dblOTotal + PiePV(intD, 1)
                TotalFlag = False
            End If
        Next

        For intD = 0 To 1
            If PiePV(intD, 1) >= 0 Then
                If dblOTotal = 0 Then
                    PiePV(intD, 2) = 0
                Else
                    ' Percentages are truncated to two decimals. Capital 7500 and interest 2500
                    ' give 75 and 25; 1 and 2 give 33.33 and 66.66.
                    PiePV(intD, 2) = Int(PiePV(intD, 1) * 10000 / dblOTotal) / 100
                End If
            Else
                ' Negative values are copied through unchanged, and the positive-only checks below
                ' never draw them.
                PiePV(intD, 2) = PiePV(intD, 1)
            End If
        Next

        i4 = 1
        iPRP = 1

        If PiePV(0, 2) > 0 Then
            ' Capital always uses colour 4. Interest uses colour 1 when the selected function is
            ' 1, otherwise colour 8.
            Call Get_Pie_Slice_Color(4)
            VariableBrush.Color = colM
            Call Draw_Sub_PercentageExpense2(PiePV(0, 0), 0, 0)
            Call Draw_Pie_Slice2(PiePV(0, 2))
            i4 = i4 + 1
        End If

        If PiePV(1, 2) > 0 Then
            If intEasyFinanceFunctionSelected = 1 Then Call Get_Pie_Slice_Color(1) Else Call Get_Pie_Slice_Color(8)
            VariableBrush.Color = colM
            Call Draw_Sub_PercentageExpense2(PiePV(1, 0), 1, 1)
            Call Draw_Pie_Slice2(PiePV(1, 2))
            i4 = i4 + 1
        End If

        If TotalFlag = True Then Call Draw_Pie_NothingToDisplay2()
    End Sub

    ''' <summary>
    ''' Sweeps one slice from start angle dPSF across dPiePerc × 3.6 degrees in 1-degree steps, so
    ''' 25% covers 0 to 90 degrees with 91 triangles. dPSF then advances so the next slice continues
    ''' where this one ends.
    ''' </summary>
    Public Sub Draw_Pie_Slice2(ByVal dPiePerc As Double)
        PreviousChartX2 = iPCX
        PreviousChartY2 = iPCY
        For dblTemp = dPSF To dPSF + dPiePerc * 3.6 Step 1
            ChartRadAngle = RADConv * dblTemp
            ChartSinResult = Math.Sin(ChartRadAngle)
            ChartCosResult = Math.Cos(ChartRadAngle)
            ThisChartX1 = iPCX
            ThisChartY1 = iPCY
            ' The outer point is pushed 0.03 rad further round and 0.19 pixels further out, so
            ' each triangle overlaps its neighbour and leaves no gaps.
            ThisChartX2 = iPCX + (iPRX + 0.19) * Math.Cos(ChartRadAngle + 0.03)
            ThisChartY2 = iPCY + (iPRY + 0.19) * Math.Sin(ChartRadAngle + 0.03)

            ChartSlicePoints(0) = New Point(ThisChartX1, ThisChartY1)
            ChartSlicePoints(1) = New Point(ThisChartX2, ThisChartY2)
            ChartSlicePoints(2) = New Point(PreviousChartX2, PreviousChartY2)
            VariableBrush.Color = colM
            objDisplay_Chart2Object.FillPolygon(VariableBrush, ChartSlicePoints)

            PreviousChartX2 = iPCX + (iPRX + 0.19) * ChartCosResult
            PreviousChartY2 = iPCY + (iPRY + 0.19) * ChartSinResult
            ' Between 2 and 178 degrees the sine is positive, so this is the lower rim on screen;
            ' three stacked 2×16 strips draw a shaded edge below it.
            If dblTemp >= 2 And dblTemp <= 178 Then
                RGB_R = RGB_RED
                RGB_G = RGB_GREEN
                RGB_B = RGB_BLUE
                For intCounterA = 0 To 2
                    ' Each strip is darker by 11 per channel, and channels below 10 stay
                    ' unchanged. Red 255,0,0 gives strips of 244, 233 and 222 red.
                    If RGB_R >= 10 Then RGB_R = RGB_R - 11
                    If RGB_G >= 10 Then RGB_G = RGB_G - 11
                    If RGB_B >= 10 Then RGB_B = RGB_B - 11
                    VariableBrush.Color = Color.FromArgb(RGB_R, RGB_G, RGB_B)
                    objDisplay_Chart2Object.FillRectangle(VariableBrush, CInt(iPCX + iPRX * ChartCosResult) - 1, CInt(iPCY + iPRY * ChartSinResult + intCounterA), 2, 16)
                Next
            End If

        Next
        dPSF = dPSF + dPiePerc * 3.6
    End Sub


    ''' <summary>
    ''' Sets both the RGB_ fields, which Draw_Pie_Slice2 darkens for the rim, and colM. Slice
    ''' numbers n and n + 22 share a colour, and any other number leaves the previous colour in
    ''' place.
    ''' </summary>
    Public Sub Get_Pie_Slice_Color(ByVal intSlice As Integer)
        Select Case intSlice
            Case 1, 23
                RGB_RED = 255
                RGB_GREEN = 0
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 2, 24
                RGB_RED = 255
                RGB_GREEN = 130
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 3, 25
                RGB_RED = 255
                RGB_GREEN = 255
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 4, 26
                RGB_RED = 0
                RGB_GREEN = 227
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 5, 27
                RGB_RED = 0
                RGB_GREEN = 162
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 6, 28
                RGB_RED = 173
                RGB_GREEN = 166
                RGB_BLUE = 0
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 7, 29
                RGB_RED = 231
                RGB_GREEN = 227
                RGB_BLUE = 148
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
            Case 8, 30
                RGB_RED = 82
                RGB_GREEN = 105
                RGB_BLUE = 148
                colM = Color.FromArgb(RGB_RED, RGB_GREEN, RGB_BLUE)
        End Select
    End Sub

End Class
