' Drives the finance-function mode of the calculator form. Each _Pressed routine first saves the
' value in the selected input box. It then records the active function in intFunctionRef, sets the
' timing flag flgType and the list-entry state, and resets and rebuilds the inputs through
' Clear_All and Set_Up. UpdateFinParams repaints the five parameter rows, the result and the
' timing key. picFinKeypad_MouseDown maps click coordinates on a fixed key grid to the digit,
' operator and function handlers. For functions 2, 7 and 9 the Add_ and Clear_ routines keep a
' list of entered values, with each pointer acting as both the next free slot and the count shown
' in lblV1 or lblV2.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''
    ' ***************************************************************************
    ' * Finance Calculations
    ' *
    ' *
    ' ***************************************************************************
    ''
    Private Sub Clear_All()

        ' Only the text boxes are reset here; every pressed handler calls this just before Set_Up,
        ' so the new function starts from empty inputs.
        Call Clear_Text_Boxes()


    End Sub

    ''' <summary>
    ''' Selects function 1 with "Blank" timing. fraFinHideBegEnd is made visible,
    ''' fraFinHideAddValues stays visible, flgValues is False and both counter labels are emptied
    ''' and hidden.
    ''' </summary>
    Public Sub DDB_Pressed()

        ' The selected box is stored while intFunctionRef still holds the previous function;
        ' ClearStoreOfNumber then resets the number being entered.
        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 1
        ' UpdateFinParams draws the FinBefore image for any flgType other than "End", so "Blank"
        ' shows the same key image as "Beg".
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 2 keeps a value list: flgValues is True, the add-values frame is hidden and lblV2
    ''' shows the stored count. The pointer is not reset here, so an earlier count carries over
    ''' until Clear_2 runs.
    ''' </summary>
    Public Sub NPV_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()


        ' intFunctionRef drives the Select Case blocks in picFinKeypad_MouseDown, so only the
        ' values 2, 7 and 9 make the list clear and add keys do anything.
        intFunctionRef = 2
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = True
        fraFinHideAddValues.Visible = False
        lblV1.Text = ""
        lblV2.Text = "(" & Fn_Variable_2_Pointer & ")"
        lblV1.Visible = False
        lblV2.Visible = True

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 3 starts in "End" timing with fraFinHideBegEnd hidden. Functions 4, 5, 6, 8, 11 and
    ''' 13 below use the same settings.
    ''' </summary>
    Public Sub FV_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 3
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Public Sub PMT_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 4
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Public Sub IPMT_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 5
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Public Sub PV_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 6
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 7 is the list function whose count appears in lblV1 rather than lblV2, matching
    ''' Add_7 and Clear_7, which work on the first parameter row.
    ''' </summary>
    Public Sub IRR_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 7
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = True
        fraFinHideAddValues.Visible = False
        lblV2.Text = ""
        lblV1.Text = "(" & Fn_Variable_7_Pointer & ")"
        lblV1.Visible = True
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Public Sub Rate_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 8
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 9 shares lblV2 with function 2, but the label is rewritten here from function 9's
    ''' own pointer, so it shows this list's count.
    ''' </summary>
    Public Sub MIRR_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 9
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = True
        fraFinHideAddValues.Visible = False
        lblV1.Text = ""
        lblV2.Text = "(" & Fn_Variable_9_Pointer & ")"
        lblV1.Visible = False
        lblV2.Visible = True

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 10 uses the same settings as function 1: "Blank" timing and no value list.
    ''' </summary>
    Public Sub SLN_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 10
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Public Sub NPER_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 11
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Function 12 also follows the function 1 settings.
    ''' </summary>
    Private Sub SYD_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 12
        flgType = "Blank"
        fraFinHideBegEnd.Visible = True
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    Private Sub PPMT_Pressed()

        Call StoreValue(Box_Selected)
        Call ClearStoreOfNumber()

        intFunctionRef = 13
        flgType = "End"
        fraFinHideBegEnd.Visible = False
        flgValues = False
        fraFinHideAddValues.Visible = True
        lblV1.Text = ""
        lblV2.Text = ""
        lblV1.Visible = False
        lblV2.Visible = False

        Call Clear_All()
        Call Set_Up()

    End Sub
    ''' <summary>
    ''' Clears the finance display and redraws the five rows on an 18-pixel rhythm (y = 17, 35, 53,
    ''' 71, 89), the Result row at 116, and the timing key. The Add_ routines call it so a row reset
    ''' to "0.000000" shows at once.
    ''' </summary>
    Private Sub UpdateFinParams()
        Call FinCalc_CLS()

        ' The help image at x 217 appears only for rows whose description is not blank after
        ' trailing spaces are trimmed.
        If RTrim(strLblVariable1Desc) <> "" Then objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinHelp, 217, 18)

        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strLblVariable1, GeneralFontBold8)
        ' The row matching Box_Selected is drawn with the blue brush to mark the active input;
        ' every other row uses black.
        If Box_Selected = 1 Then
            objDisplay_FinCalcObject.DrawString(strLblVariable1Desc, GeneralFontBold8, BlueBrush, 6, 17)
            ' Values are centred in an 85-pixel column that starts at x 128. A string measuring 45
            ' pixels wide lands at 128 + (85 - 45) / 2 = 148.
            objDisplay_FinCalcObject.DrawString(strLblVariable1, GeneralFontBold8, BlueBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 17)
        Else
            objDisplay_FinCalcObject.DrawString(strLblVariable1Desc, GeneralFontBold8, BlackBrush, 6, 17)
            objDisplay_FinCalcObject.DrawString(strLblVariable1, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 17)
        End If

        If RTrim(strLblVariable2Desc) <> "" Then objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinHelp, 217, 36)

        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strLblVariable2, GeneralFontBold8)
        If Box_Selected = 2 Then
            objDisplay_FinCalcObject.DrawString(strLblVariable2Desc, GeneralFontBold8, BlueBrush, 6, 35)
            objDisplay_FinCalcObject.DrawString(strLblVariable2, GeneralFontBold8, BlueBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 35)
        Else
            objDisplay_FinCalcObject.DrawString(strLblVariable2Desc, GeneralFontBold8, BlackBrush, 6, 35)
            objDisplay_FinCalcObject.DrawString(strLblVariable2, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 35)
        End If

        If RTrim(strLblVariable3Desc) <> "" Then objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinHelp, 217, 54)

        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strLblVariable3, GeneralFontBold8)
        If Box_Selected = 3 Then
            objDisplay_FinCalcObject.DrawString(strLblVariable3Desc, GeneralFontBold8, BlueBrush, 6, 53)
            objDisplay_FinCalcObject.DrawString(strLblVariable3, GeneralFontBold8, BlueBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 53)
        Else
            objDisplay_FinCalcObject.DrawString(strLblVariable3Desc, GeneralFontBold8, BlackBrush, 6, 53)
            objDisplay_FinCalcObject.DrawString(strLblVariable3, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 53)
        End If

        If RTrim(strLblVariable4Desc) <> "" Then objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinHelp, 217, 72)

        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strLblVariable4, GeneralFontBold8)
        If Box_Selected = 4 Then
            objDisplay_FinCalcObject.DrawString(strLblVariable4Desc, GeneralFontBold8, BlueBrush, 6, 71)
            objDisplay_FinCalcObject.DrawString(strLblVariable4, GeneralFontBold8, BlueBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 71)
        Else
            objDisplay_FinCalcObject.DrawString(strLblVariable4Desc, GeneralFontBold8, BlackBrush, 6, 71)
            objDisplay_FinCalcObject.DrawString(strLblVariable4, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 71)
        End If

        If RTrim(strLblVariable5Desc) <> "" Then objDisplay_FinCalcObject.DrawImage(PERSISTENT_BITMAP_FinHelp, 217, 90)

        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strLblVariable5, GeneralFontBold8)
        If Box_Selected = 5 Then
            objDisplay_FinCalcObject.DrawString(strLblVariable5Desc, GeneralFontBold8, BlueBrush, 6, 89)
            objDisplay_FinCalcObject.DrawString(strLblVariable5, GeneralFontBold8, BlueBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 89)
        Else
            objDisplay_FinCalcObject.DrawString(strLblVariable5Desc, GeneralFontBold8, BlackBrush, 6, 89)
            objDisplay_FinCalcObject.DrawString(strLblVariable5, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 89)
        End If

        ' The result row has a fixed caption and no Box_Selected test, so it is always drawn in
        ' black.
        GeneralStringWidth = objDisplay_FinCalcObject.MeasureString(strFinCalcBalance, GeneralFontBold8)
        objDisplay_FinCalcObject.DrawString("Result", GeneralFontBold8, BlackBrush, 6, 116)
        objDisplay_FinCalcObject.DrawString(strFinCalcBalance, GeneralFontBold8, BlackBrush, 128.0F + (85.0F - GeneralStringWidth.Width) / 2.0F, 116)

        ' Any flgType other than "End", including "Blank" and "Beg", draws FinBefore at the timing
        ' key position 189, 20.
        If flgType = "End" Then
            objDisplay_FinKeypadObject.DrawImage(PERSISTENT_BITMAP_FinAfter, 189, 20)
        Else
            objDisplay_FinKeypadObject.DrawImage(PERSISTENT_BITMAP_FinBefore, 189, 20)
        End If

        ' Reassigning Image pushes the redrawn keypad bitmap to the picture box before
        ' Display_FinCalc refreshes the display.
        picFinKeypad.Image = objDisplayBitmap_FinKeypadObject

        Call Display_FinCalc()
    End Sub

    ''' <summary>
    ''' Shows the functions picture in place of the toolbar, using the already drawn functions
    ''' bitmap.
    ''' </summary>
    Private Sub Display_FinFunctions()

        picFinFunctions.Image = objDisplayBitmap_FinFunctionsObject
        picToolbar.Visible = False
        picFinFunctions.Visible = True

    End Sub
    ''' <summary>
    ''' Keys are 19-pixel squares (0 to 18 inclusive) on a 21-pixel pitch, in two rows at y 0-18 and
    ''' 20-38. Clicks in the gaps match nothing. The tests are separate Ifs, but the ranges never
    ''' overlap, so at most one handler runs. Example: a click at (50, 25) falls in column 42-60 of
    ''' the second row and calls FinCmdMult.
    ''' </summary>
    Private Sub picFinKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFinKeypad.MouseDown

        If ((e.X >= 0) And (e.X <= 18) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 0
            PlaySound.ClickItem()
            Call FinCmd0()
        End If

        If ((e.X >= 21) And (e.X <= 39) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 1
            PlaySound.ClickItem()
            Call FinCmd1()
        End If

        If ((e.X >= 42) And (e.X <= 60) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 2
            PlaySound.ClickItem()
            Call FinCmd2()
        End If

        If ((e.X >= 63) And (e.X <= 81) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 3
            PlaySound.ClickItem()
            Call FinCmd3()
        End If

        If ((e.X >= 84) And (e.X <= 102) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 4
            PlaySound.ClickItem()
            Call FinCmd4()
        End If

        If ((e.X >= 105) And (e.X <= 123) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 5
            PlaySound.ClickItem()
            Call FinCmd5()
        End If

        If ((e.X >= 126) And (e.X <= 144) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 6
            PlaySound.ClickItem()
            Call FinCmd6()
        End If

        If ((e.X >= 147) And (e.X <= 165) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 7
            PlaySound.ClickItem()
            Call FinCmd7()
        End If

        If ((e.X >= 168) And (e.X <= 186) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 8
            PlaySound.ClickItem()
            Call FinCmd8()
        End If

        If ((e.X >= 189) And (e.X <= 207) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 9
            PlaySound.ClickItem()
            Call FinCmd9()
        End If

        If ((e.X >= 210) And (e.X <= 228) And (e.Y >= 0) And (e.Y <= 18)) Then 'index 10  .
            PlaySound.ClickItem()
            Call FinCmdPoint()
        End If

        If ((e.X >= 0) And (e.X <= 18) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 11  +
            PlaySound.ClickItem()
            Call FinCmdPlus()
        End If

        If ((e.X >= 21) And (e.X <= 39) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 12   -
            PlaySound.ClickItem()
            Call FinCmdMinus()
        End If

        If ((e.X >= 42) And (e.X <= 60) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 13 *
            PlaySound.ClickItem()
            Call FinCmdMult()
        End If

        If ((e.X >= 63) And (e.X <= 81) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 14 /
            PlaySound.ClickItem()
            Call FinCmdDiv()
        End If

        If ((e.X >= 84) And (e.X <= 102) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 15 c
            PlaySound.ClickItem()
            Call FinCmdClear()
        End If

        If ((e.X >= 105) And (e.X <= 123) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 16 =
            PlaySound.ClickItem()
            Call FinCmdEquals()
        End If

        If ((e.X >= 126) And (e.X <= 144) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 17 +/-
            PlaySound.ClickItem()
            Call FinCmdTimesMinusOne()
        End If

        ' List clearing acts only for functions 2, 7 and 9; for any other function the click just
        ' plays the sound.
        If ((e.X >= 147) And (e.X <= 165) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 18 clear

            PlaySound.ClickItem()

            Select Case intFunctionRef
                Case 2
                    Call Clear_2()
                Case 7
                    Call Clear_7()
                Case 9
                    Call Clear_9()
            End Select


        End If

        ' Adding a value likewise works only for functions 2, 7 and 9, each with its own array and
        ' pointer.
        If ((e.X >= 168) And (e.X <= 186) And (e.Y >= 20) And (e.Y <= 38)) Then ' add variable

            PlaySound.ClickItem()

            Select Case intFunctionRef
                Case 2
                    Call Add_2()
                Case 7
                    Call Add_7()
                Case 9
                    Call Add_9()
            End Select

        End If

        ' Toggles timing: "End" becomes "Beg" with the FinBefore image, and any other value, "Beg"
        ' or "Blank", becomes "End". Only the keypad is redrawn, not the parameter rows.
        If ((e.X >= 189) And (e.X <= 207) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 20
            PlaySound.ClickItem()

            If flgType = "End" Then
                flgType = "Beg"
                objDisplay_FinKeypadObject.DrawImage(PERSISTENT_BITMAP_FinBefore, 189, 20)
            Else
                flgType = "End"
                objDisplay_FinKeypadObject.DrawImage(PERSISTENT_BITMAP_FinAfter, 189, 20)
            End If

            picFinKeypad.Image = objDisplayBitmap_FinKeypadObject
            Call Display_FinCalc()
        End If

        If ((e.X >= 210) And (e.X <= 228) And (e.Y >= 20) And (e.Y <= 38)) Then 'index 21 
            PlaySound.ClickItem()

            ' Hands off to Calculate_Result with whatever intFunctionRef, flgType and stored
            ' values are current at click time.
            Call Calculate_Result()
        End If

    End Sub

    ''' <summary>
    ''' Resets the count to zero, zeroes slots 0 through 150 and refreshes the counter label to
    ''' "(0)".
    ''' </summary>
    Private Sub Clear_2()
        Dim intCount As Integer

        Fn_Variable_2_Pointer = 0

        For intCount = 0 To 150
            Fn_Variable_2_Values(intCount) = 0
        Next intCount

        lblV2.Text = "(" & Fn_Variable_2_Pointer & ")"
    End Sub
    ''' <summary>
    ''' Mirrors Clear_2 for function 7 but refreshes lblV1, the label IRR_Pressed shows.
    ''' </summary>
    Private Sub Clear_7()
        Dim intCount As Integer

        Fn_Variable_7_Pointer = 0

        For intCount = 0 To 150
            Fn_Variable_7_Values(intCount) = 0
        Next intCount

        lblV1.Text = "(" & Fn_Variable_7_Pointer & ")"
    End Sub
    ''' <summary>
    ''' Only slots 0 through 50 are zeroed for function 9, a smaller range than the 151 slots
    ''' cleared for functions 2 and 7.
    ''' </summary>
    Private Sub Clear_9()

        Dim intCount As Integer

        Fn_Variable_9_Pointer = 0

        For intCount = 0 To 50
            Fn_Variable_9_Values(intCount) = 0
        Next intCount

        lblV2.Text = "(" & Fn_Variable_9_Pointer & ")"
    End Sub
    Private Sub Initialise_Storage()
        Fn_Variable_Values2(1, 5) = 2
    End Sub
    ''' <summary>
    ''' Appends the current second-row value at the pointer, which is both the next free slot and
    ''' the count. After three adds, slots 0 to 2 are filled and lblV2 shows "(3)". The entry fields
    ''' and strLblVariable2 are then reset to "0.000000" so the next value starts fresh.
    ''' </summary>
    Private Sub Add_2()
        Fn_Variable_2_Values(Fn_Variable_2_Pointer) = strLblVariable2
        Fn_Variable_2_Pointer = Fn_Variable_2_Pointer + 1
        txtFinPayment.Text = "0.000000"
        txtFinPayment2.Text = "0.000000"
        strLblVariable2 = "0.000000"
        lblV2.Text = "(" & Fn_Variable_2_Pointer & ")"
        Call UpdateFinParams()
    End Sub
    ''' <summary>
    ''' Same steps as Add_2, but it takes the first-row value and updates lblV1, the label
    ''' IRR_Pressed shows.
    ''' </summary>
    Private Sub Add_7()
        Fn_Variable_7_Values(Fn_Variable_7_Pointer) = strLblVariable1
        Fn_Variable_7_Pointer = Fn_Variable_7_Pointer + 1
        txtFinPayment.Text = "0.000000"
        txtFinPayment2.Text = "0.000000"
        strLblVariable1 = "0.000000"
        lblV1.Text = "(" & Fn_Variable_7_Pointer & ")"
        Call UpdateFinParams()
    End Sub
    ''' <summary>
    ''' Shares the second row and lblV2 with Add_2 but writes its own pointer and array, so the
    ''' function 2 and function 9 lists stay separate.
    ''' </summary>
    Private Sub Add_9()
        Fn_Variable_9_Values(Fn_Variable_9_Pointer) = strLblVariable2
        Fn_Variable_9_Pointer = Fn_Variable_9_Pointer + 1
        txtFinPayment.Text = "0.000000"
        txtFinPayment2.Text = "0.000000"
        strLblVariable2 = "0.000000"
        lblV2.Text = "(" & Fn_Variable_9_Pointer & ")"
        Call UpdateFinParams()
    End Sub
End Class
