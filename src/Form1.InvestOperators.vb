' Implements a four-function calculator keypad for entering investment figures, drawn as one
' picture box whose clicks are mapped to keys by pixel position. The raw entry is built in
' txtInvPayment. InvUpdate2 mirrors it as a two-decimal value in txtInvPayment2, and InvUpdate_Box
' copies that value into the investment field named by intInvestSelected before calling
' UpdateInvestParams. The operator keys share InvStrOperator (the pending operator),
' InvStrLastValue (the running total) and InvDecimal_Point. Each operator key first applies the
' pending operator, then stores its own and resets the entry, so chains evaluate strictly left to
' right. Equals applies the last pending operator, shows the result and pushes it through
' InvUpdate2 and InvUpdate_Box.
Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Imports System.Data.SqlServerCe
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles the divide key with the same settle-then-store sequence as the other operator keys,
    ''' so 8 + 2 / 5 = gives (8 + 2) / 5 = 2, not 8 + 0.4. Unlike Plus, Minus and Mult, it writes
    ''' its zero resets through FormatNumber, so in a culture using a comma the boxes read "0,00"
    ''' rather than the literal "0.00".
    ''' </summary>
    Private Sub InvCmdDiv()
        '... Has Point been pressed ?

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If


        ' With no operator pending, the entry simply becomes the running total; otherwise the
        ' pending operator combines the total with the entry.
        If Not InvStrOperator = "" Then
            Select Case InvStrOperator
                Case "+"
                    '... Plus
                    InvStrThisValue = txtInvPayment2.Text
                    ' Addition and multiplication put the entry first, while subtraction and
                    ' division put the running total first, so only the latter two depend on the
                    ' order. With a total of 10 and an entry of 3.00, the four operators give 13,
                    ' 7, 30 and 3.333…
                    InvStrLastValue = CDbl(InvStrThisValue) + CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "-"
                    '... Minus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrLastValue) - CDbl(InvStrThisValue)
                    InvStrThisValue = "0.00"

                Case "*"
                    '... Multiply
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) * CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "/"
                    '... Divide
                    InvStrThisValue = txtInvPayment2.Text
                    ' Only the divisor is checked. On zero the accumulator is not divided, the
                    ' warning is shown and InvCmdClear is called, and the key still finishes by
                    ' storing "/".
                    If Not CDbl(InvStrThisValue) = 0 Then
                        InvStrLastValue = CDbl(InvStrLastValue) / CDbl(InvStrThisValue)
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        InvCmdClear()
                    End If
                    InvStrThisValue = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
            End Select

        Else
            ' First operator of a chain: the formatted entry, for example "12.50", is parsed with
            ' CDbl and becomes the running total.
            InvStrThisValue = txtInvPayment2.Text
            InvStrLastValue = CDbl(InvStrThisValue)

        End If

        ' The new operator is stored only after the pending one has been applied; the next
        ' operator key or equals reads it.
        InvStrOperator = "/"
        ' Both boxes are reset so that the following digits start a new operand.
        txtInvPayment.Text = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
        txtInvPayment2.Text = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
        InvDecimal_Point = False


    End Sub

    ''' <summary>
    ''' Handles the equals key. It applies the pending operator, writes the unformatted result into
    ''' both boxes, clears the operator and keeps the result as the running total, so a following
    ''' operator key starts from it. For example, a total of 10, operator "/" and entry 4.00 put 2.5
    ''' in both boxes (in a culture using a point), and InvUpdate2 then shows 2.50 in
    ''' txtInvPayment2.
    ''' </summary>
    Private Sub InvCmdEquals()

        '... Has Point been pressed ?

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If

        If Not InvStrOperator = "" Then
            Select Case InvStrOperator
                Case "+"
                    '... Plus
                    InvStrThisValue = txtInvPayment2.Text
                    ' Each branch writes the raw Double result into both boxes; the two-decimal
                    ' formatting comes only later, from InvUpdate2.
                    InvStrLastValue = CDbl(InvStrThisValue) + CDbl(InvStrLastValue)
                    InvStrThisValue = InvStrLastValue
                    txtInvPayment.Text = InvStrLastValue
                    txtInvPayment2.Text = InvStrLastValue

                Case "-"
                    '... Minus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrLastValue) - CDbl(InvStrThisValue)
                    InvStrThisValue = InvStrLastValue
                    txtInvPayment.Text = InvStrLastValue
                    txtInvPayment2.Text = InvStrLastValue


                Case "*"
                    '... Multiply
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) * CDbl(InvStrLastValue)
                    InvStrThisValue = InvStrLastValue
                    txtInvPayment.Text = InvStrLastValue
                    txtInvPayment2.Text = InvStrLastValue

                Case "/"
                    '... Divide
                    InvStrThisValue = txtInvPayment2.Text
                    ' After a zero divisor the boxes below show InvStrLastValue as it stands after
                    ' InvCmdClear, not a quotient.
                    If Not CDbl(InvStrThisValue) = 0 Then
                        InvStrLastValue = CDbl(InvStrLastValue) / CDbl(InvStrThisValue)
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        InvCmdClear()
                    End If
                    InvStrThisValue = InvStrLastValue
                    txtInvPayment.Text = InvStrLastValue
                    txtInvPayment2.Text = InvStrLastValue
            End Select


        End If
        ' Clearing the operator makes the next operator key take the shown result as its starting
        ' total instead of applying a second operation.
        InvStrOperator = ""
        InvStrThisValue = "0.00"
        ' At this point txtInvPayment2 still holds the unrounded result, so 10 / 3 keeps
        ' 3.3333333333333335 as the total even though the box then shows 3.33.
        InvStrLastValue = txtInvPayment2.Text
        InvDecimal_Point = False
        ' Reached when the entry was emptied above and no operator overwrote it, so that
        ' InvUpdate2 has a digit to format.
        If RTrim(txtInvPayment.Text) = "" Then
            txtInvPayment.Text = "0"
        End If
        ' Order matters: InvUpdate2 must format txtInvPayment2 before InvUpdate_Box copies it into
        ' the selected investment field.
        InvUpdate2()
        InvUpdate_Box()
        ' Set last, after the field has been updated, for code that reads this flag.
        InvFlgEqualsWasLastButtonPressed = True
    End Sub

    ''' <summary>
    ''' Handles the minus key with the settle-then-store sequence, resetting both boxes to the
    ''' literal "0.00". For example, 10 - 3 - 2 leaves a total of 7 when the second minus is pressed
    ''' and 5 after equals.
    ''' </summary>
    Private Sub InvCmdMinus()
        '... Has Point been pressed ?
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If
        ' ... If operator Is defined, execute operation.

        If Not InvStrOperator = "" Then
            Select Case InvStrOperator
                Case "+"
                    '... Plus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) + CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "-"
                    '... Minus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrLastValue) - CDbl(InvStrThisValue)
                    InvStrThisValue = "0.00"

                Case "*"
                    '... Multiply
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) * CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "/"
                    '... Divide
                    InvStrThisValue = txtInvPayment2.Text
                    ' A zero divisor shows the warning and calls InvCmdClear instead of dividing;
                    ' this key then still stores "-" as the pending operator.
                    If Not CDbl(InvStrThisValue) = 0 Then
                        InvStrLastValue = CDbl(InvStrLastValue) / CDbl(InvStrThisValue)
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        InvCmdClear()
                    End If
                    InvStrThisValue = "0.00"
            End Select
        Else
            InvStrThisValue = txtInvPayment2.Text
            InvStrLastValue = CDbl(InvStrThisValue)

        End If

        InvStrOperator = "-"
        txtInvPayment.Text = "0.00"
        txtInvPayment2.Text = "0.00"
        InvDecimal_Point = False


    End Sub

    ''' <summary>
    ''' Handles the multiply key with the same sequence, storing "*". For example, 2 + 3 * 4 = gives
    ''' 20, because the plus is applied when multiply is pressed. Pressing multiply twice in a row
    ''' multiplies the total by the 0.00 entry, which gives 0.
    ''' </summary>
    Private Sub InvCmdMult()

        '... Has Point been pressed ?

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If
        '... If operator Is defined, execute operation.

        If Not InvStrOperator = "" Then
            Select Case InvStrOperator
                Case "+"
                    '... Plus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) + CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "-"
                    '... Minus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrLastValue) - CDbl(InvStrThisValue)
                    InvStrThisValue = "0.00"

                Case "*"
                    '... Multiply
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) * CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "/"
                    '... Divide
                    InvStrThisValue = txtInvPayment2.Text
                    If Not CDbl(InvStrThisValue) = 0 Then
                        InvStrLastValue = CDbl(InvStrLastValue) / CDbl(InvStrThisValue)
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        InvCmdClear()
                    End If
                    InvStrThisValue = "0.00"
            End Select
        Else
            InvStrThisValue = txtInvPayment2.Text
            InvStrLastValue = CDbl(InvStrThisValue)
        End If
        InvStrOperator = "*"

        txtInvPayment.Text = "0.00"
        txtInvPayment2.Text = "0.00"
        InvDecimal_Point = False

    End Sub

    ''' <summary>
    ''' Handles the plus key with the same sequence, storing "+". Pressing plus twice with no new
    ''' digits adds the 0.00 entry, so the total is unchanged.
    ''' </summary>
    Private Sub InvCmdPlus()

        '... Has Point been pressed ?

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            txtInvPayment.Text = ""
        End If

        ' ... If operator Is defined, execute operation.

        If Not InvStrOperator = "" Then
            Select Case InvStrOperator
                Case "+"
                    '... Plus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) + CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "-"
                    '... Minus
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrLastValue) - CDbl(InvStrThisValue)
                    InvStrThisValue = "0.00"

                Case "*"
                    '... Multiply
                    InvStrThisValue = txtInvPayment2.Text
                    InvStrLastValue = CDbl(InvStrThisValue) * CDbl(InvStrLastValue)
                    InvStrThisValue = "0.00"

                Case "/"
                    '... Divide
                    InvStrThisValue = txtInvPayment2.Text
                    If Not CDbl(InvStrThisValue) = 0 Then
                        InvStrLastValue = CDbl(InvStrLastValue) / CDbl(InvStrThisValue)
                    Else
                        MsgBox("Cannot divide by zero !", MsgBoxStyle.Exclamation, "EasyFinance")
                        InvCmdClear()
                    End If
                    InvStrThisValue = "0.00"
            End Select
        Else
            InvStrThisValue = txtInvPayment2.Text
            InvStrLastValue = CDbl(InvStrThisValue)
        End If
        InvStrOperator = "+"

        txtInvPayment.Text = "0.00"
        txtInvPayment2.Text = "0.00"
        InvDecimal_Point = False

    End Sub
    ''' <summary>
    ''' Appends the current culture's decimal separator at most once per number; InvDecimal_Point
    ''' blocks repeats until an operator or equals clears it.
    ''' </summary>
    Private Sub InvCmdPoint()
        '... Has Point been pressed ?

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False
            ' A zero entry is emptied first, so the point starts a fresh number rather than being
            ' appended to "0.00".
            txtInvPayment.Text = ""
        End If

        ' ... If already pressed once Then exit.

        If Not InvDecimal_Point Then
            ' Formatting zero with two decimals and a leading digit yields "0.00" or "0,00", so
            ' its second character is the culture's decimal separator.
            If Mid(FormatNumber("0", 2, TriState.True, TriState.False, TriState.False), 2, 1) = "." Then
                txtInvPayment.Text = txtInvPayment.Text + "."
            Else
                txtInvPayment.Text = txtInvPayment.Text + ","
            End If
            InvDecimal_Point = True
            InvUpdate2()
            InvUpdate_Box()
        End If
    End Sub
    ''' <summary>
    ''' Reformats the raw entry with two decimals, a leading digit and no grouping, so "1234.5"
    ''' becomes "1234.50". An empty entry or a lone "." shows as 0.00. Under On Error Resume Next,
    ''' text that FormatNumber cannot convert leaves txtInvPayment2 as it was.
    ''' </summary>
    Public Sub InvUpdate2()
        '... Update the textbox control based on contents of the txtPayment.Text variable

        On Error Resume Next

        If Not RTrim(txtInvPayment.Text) = "" And Not RTrim(txtInvPayment.Text) = "." Then
            txtInvPayment2.Text = FormatNumber(txtInvPayment.Text, 2, TriState.True, TriState.False, TriState.False)
        Else
            txtInvPayment2.Text = FormatNumber("0", 2, TriState.True, TriState.False, TriState.False)
        End If

    End Sub
    ''' <summary>
    ''' Copies the formatted value into txtInvAmount and into one label string chosen by
    ''' intInvestSelected: 0 strLblInvestAmount, 1 strLblInvestRate, 2 strLblInvestTerm, 3
    ''' strLblInvestPayment. It then calls UpdateInvestParams, which runs for any other value too.
    ''' </summary>
    Private Sub InvUpdate_Box()

        Select Case intInvestSelected
            Case 0
                txtInvAmount.Text = txtInvPayment2.Text
                strLblInvestAmount = txtInvPayment2.Text
            Case 1
                txtInvAmount.Text = txtInvPayment2.Text
                strLblInvestRate = txtInvPayment2.Text
            Case 2
                txtInvAmount.Text = txtInvPayment2.Text
                ' The term is kept as a whole number, so "12.40" is stored as "12" and "12.60" as
                ' "13".
                strLblInvestTerm = FormatNumber(txtInvPayment2.Text, 0, TriState.True, TriState.False, TriState.False)
            Case 3
                txtInvAmount.Text = txtInvPayment2.Text
                strLblInvestPayment = txtInvPayment2.Text
        End Select


        UpdateInvestParams()

    End Sub


    'INVESTMENT KEYPAD **********************************************************************************
    Private Sub picInvestKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picInvestKeypad.MouseDown
        'purpose to check return from mouse click and process.

        If (e.X >= 0 And e.X <= 18) And (e.Y >= 0 And e.Y <= 18) Then
            'number0
            PlaySound.ClickItem()
            ' Each key first calls Invest_Is_Keypad_Allowed, which sets
            ' flgInvestCanKeypadBePressed; when that flag is False the handler exits without
            ' acting. Keys are 19-pixel cells every 21 pixels, so column n spans x = 21n to 21n +
            ' 18, with the first row at y 0–18 and the second at y 20–38. Clicks in the 2-pixel
            ' gaps hit no key, and because the areas never overlap, at most one key acts per
            ' click.
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd0()
            Else
                Exit Sub
            End If

        End If

        If (e.X >= 21 And e.X <= 39) And (e.Y >= 0 And e.Y <= 18) Then
            'number1
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd1()
            Else
                Exit Sub
            End If

        End If

        ' For example, a click at x = 50 falls in 42–60, which is column 2: digit 2 in the first
        ' row and multiply in the second.
        If (e.X >= 42 And e.X <= 60) And (e.Y >= 0 And e.Y <= 18) Then
            'number2
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd2()
            Else
                Exit Sub
            End If

        End If

        If (e.X >= 63 And e.X <= 81) And (e.Y >= 0 And e.Y <= 18) Then
            'number3
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd3()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 84 And e.X <= 102) And (e.Y >= 0 And e.Y <= 18) Then
            'number4
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd4()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 105 And e.X <= 123) And (e.Y >= 0 And e.Y <= 18) Then
            'number5
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd5()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 126 And e.X <= 144) And (e.Y >= 0 And e.Y <= 18) Then
            'number6
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd6()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 147 And e.X <= 165) And (e.Y >= 0 And e.Y <= 18) Then
            'number7
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd7()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 168 And e.X <= 186) And (e.Y >= 0 And e.Y <= 18) Then
            'number8
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd8()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 189 And e.X <= 207) And (e.Y >= 0 And e.Y <= 18) Then
            'number9
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmd9()
            Else
                Exit Sub
            End If

        End If
        ' Column 10, x 210–228, is the point key and the last cell of the first row.
        If (e.X >= 210 And e.X <= 228) And (e.Y >= 0 And e.Y <= 18) Then
            'numberpoint
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdPoint()
            Else
                Exit Sub
            End If

        End If
        'second line
        If (e.X >= 0 And e.X <= 18) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol plus
            PlaySound.ClickItem()
            ' The second row holds plus, minus, multiply, divide, clear and equals in columns 0–5,
            ' followed by the wider New and Go areas.
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdPlus()
            Else
                Exit Sub
            End If
        End If

        If (e.X >= 21 And e.X <= 39) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol minus       
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdMinus()
            Else
                Exit Sub
            End If
        End If

        If (e.X >= 42 And e.X <= 60) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol multiply     
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdMult()
            Else
                Exit Sub
            End If
        End If
        If (e.X >= 63 And e.X <= 81) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol divide       
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdDiv()
            Else
                Exit Sub
            End If

        End If
        If (e.X >= 84 And e.X <= 102) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol clear
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()
            If flgInvestCanKeypadBePressed = True Then
                InvCmdClear()
            Else
                Exit Sub
            End If

        End If
        'equals will hidden behind the go text on the display
        If (e.X >= 105 And e.X <= 123) And (e.Y >= 20 And e.Y <= 38) Then
            'symbol equals
            PlaySound.ClickItem()
            Invest_Is_Keypad_Allowed()

            If flgInvestCanKeypadBePressed = True Then
                InvCmdEquals()
            Else
                Exit Sub
            End If

        End If
        ' New spans two cells (126–165) and Go three (168–228). Neither calls
        ' Invest_Is_Keypad_Allowed, so both respond even when the other keys are blocked.
        If (e.X >= 126 And e.X <= 165) And (e.Y >= 20 And e.Y <= 38) Then
            'new
            PlaySound.ClickItem()
            ' Starting a new investment stops InvTimNewButton, clears the calculator and redraws
            ' the New and Go images in red at offsets 126 and 168 on row 20. These offsets match
            ' the areas' hit rectangles, and the drawing happens before the keypad and frames are
            ' redisplayed.
            InvTimNewButton.Enabled = False
            InvCmdClear()
            New_Invest()
            InvestKeypad_CLS()
            flgInvestNewGreen = False
            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_NewRed, 126, 20)

            objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_GoRed, 168, 20)
            Display_InvestKeypad()
            Display_Invest_Frames()
            fraMemory.Visible = False

        End If
        If (e.X >= 168 And e.X <= 228) And (e.Y >= 20 And e.Y <= 38) Then
            'go
            PlaySound.ClickItem()

            ' Go performs no calculator step here; all of its work is in InvestGO.
            InvestGO()

        End If

    End Sub 'MouseDown

End Class
