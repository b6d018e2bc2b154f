Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 

		'1 = Declining Balance Depreciation function
		'2 = Net Present Value function
		'3 = Future Value function
		'4 = Payment function
		'5 = Interest Payment function
		'6 = Present Value function
		'7 = Internal Rate of Return
		'8 = Interest Rate function
		'9 = Modified Internal Rate of Return
		'10 = Straight line Depreciation
		'11 = Number of periods
		'12 = Sum-of-years' digits
		'13 = Principal Payment
	
	Private Sub FinCmdPoint()
        ' This checks to see if the decimal point entry
        ' is the first value inputted by the user.

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

		' This checks to see if the decimal point button has 
		' already been used.  Quite simply, it sees if the
		' value contains a decimal point already or not.

        If Fin_decimal_point = False Then

            ' This line is important because the Windows
            ' regional settings have an impact on how
            ' different countries use decimals and commas.
            ' If this region setting is changed, some
            ' problems can arise and this code will check
            ' for decimal and commas.

            If Mid(FormatNumber("0", 2, TriState.True, TriState.False, TriState.False), 2, 1) = "." Then
                ' This is the normal calculation if no change
                ' to the regional settings has been made.

                txtFinPayment.Text = txtFinPayment.Text & "."
            Else
                ' This is the calculation if you are using
                ' a different regional setting (e.g. Use 
                ' custom settings, not windows regional).

                txtFinPayment.Text = txtFinPayment.Text & ","

            End If

            ' Since there is a decimal point (as a result of the 
            ' code coming into this sub, Fin_decimal_point must
            ' be set to true.  Then, we must update the fields.

            Fin_decimal_point = True
            FinUpdate2()
            FinUpdate_Box()

        End If

	End Sub
	Private Sub FinCmdTimesMinusOne()
		' This sub changes negative to positive or vice-versa
		' We multiply by negative 1.

		If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
			Fin_decimal_point = False
			txtFinPayment.Text = ""
		End If
        ' We need to make sure that there is a value there
        ' to multiply, otherwise we will get a "Value can't
        ' be empty" error message.

		If (txtFinPayment.Text = "." Or txtFinPayment.Text = ",") Then Exit Sub
		
		If (RTrim(txtFinPayment.Text) = "") Then Exit Sub
        ' For the times -1 command to work effectively, we will
        ' need to convert the value into a positive or negative
        ' value and put it back into the text field.


		txtFinPayment.Text = CStr(CDbl(txtFinPayment.Text) * -1)
		
        ' We also need to update the txtFinPayment2 value, since
        '  this is used in the calculations and it eventually writes
        ' this value into the Fn_Variable_Values2 array.
        
		txtFinPayment2.Text = txtFinPayment.Text
		
		' Once we have made the change, we must update all associated
		' fields.

        FinUpdate2()
        FinUpdate_Box()

    End Sub
    ' FinUpdate2 uses the value in the txtFinPayment text
    ' box to set the value in txtFinPayment2, formatted to
    ' 6 decimal places.
    Sub FinUpdate2()
        ' Formats the text in the text box using the format function
        ' (which also rounds it to a certain number of decimal places)

        ' Firstly, it is best to check if any value exists to work 
        ' with.  An 'Illegal function call' error will pop up if
        ' the value is null (nothing).
        On Error Resume Next
        ' This is also important because the Windows
        ' regional settings have an impact on how
        ' different countries use decimals and commas.
        ' If this region setting is changed, some
        ' problems can arise and this code will check
        ' for decimal and commas.

        If (RTrim(txtFinPayment.Text) <> "") And (RTrim(txtFinPayment.Text) <> ".") Then

            ' The settings give six decimals, a leading zero, a minus sign rather than
            ' parentheses, and no digit grouping. For example, "1234.5" becomes "1234.500000" and
            ' "-.5" becomes "-0.500000".
            txtFinPayment2.Text = FormatNumber(txtFinPayment.Text, 6, TriState.True, TriState.False, TriState.False)
        Else
            ' Empty input, or a lone point, shows as zero with six decimals rather than being left
            ' blank.
            txtFinPayment2.Text = FormatNumber("0", 6, TriState.True, TriState.False, TriState.False)
        End If

    End Sub

    Private Sub FinUpdate_Box()

        ' Only boxes 1 to 5 receive the formatted text. Any other value writes nothing, but the
        ' parameters are still refreshed.
        Select Case Box_Selected
            Case 1
                strLblVariable1 = txtFinPayment2.Text
            Case 2
                strLblVariable2 = txtFinPayment2.Text
            Case 3
                strLblVariable3 = txtFinPayment2.Text
            Case 4
                strLblVariable4 = txtFinPayment2.Text
            Case 5
                strLblVariable5 = txtFinPayment2.Text
        End Select

        UpdateFinParams()


    End Sub

    Sub Fin_Variable1_Clicked()

        ' The box being left is stored before Box_Selected moves to the new box, so its typed
        ' value lands in its own slot. Swapping these two lines would file the value under the new
        ' box instead.
        StoreValue(Box_Selected)
        Box_Selected = 1
        Fin_decimal_point = False
        ' Both text boxes are cleared so the next keypad entry builds the new box's value from
        ' scratch.
        txtFinPayment.Text = ""
        txtFinPayment2.Text = ""

    End Sub
    Sub Fin_Variable2_Clicked()

        StoreValue(Box_Selected)
        Box_Selected = 2
        Fin_decimal_point = False
        txtFinPayment.Text = ""
        txtFinPayment2.Text = ""

    End Sub
    Sub Fin_Variable3_Clicked()

        StoreValue(Box_Selected)
        Box_Selected = 3
        Fin_decimal_point = False
        txtFinPayment.Text = ""
        txtFinPayment2.Text = ""

    End Sub
    Sub Fin_Variable4_Clicked()
  
        StoreValue(Box_Selected)
        Box_Selected = 4
        Fin_decimal_point = False
        txtFinPayment.Text = ""
        txtFinPayment2.Text = ""

    End Sub
    Sub Fin_Variable5_Clicked()

        StoreValue(Box_Selected)
        Box_Selected = 5
        Fin_decimal_point = False
        txtFinPayment.Text = ""
        txtFinPayment2.Text = ""

    End Sub
    Private Sub Calculate_Result()
        Err.Clear()
        ' Under Resume Next, a failed CDbl or financial call skips its whole assignment. The
        ' balance then goes back to zero and the error is shown, and UpdateFinParams still runs.
        On Error Resume Next
        Select Case intFunctionRef

            Case Is = 1 ' DDB() - Declining Balance Depreciation function
                dblCost = CDbl(strLblVariable1)
                dblSalvage = CDbl(strLblVariable2)
                dblLife = CDbl(strLblVariable3)
                dblPeriod = CDbl(strLblVariable4)
                dblFactor = CDbl(strLblVariable5)
                ' A zero factor falls back to 2, which is double-declining balance. For example,
                ' cost 1000, salvage 100, life 5, period 1 gives 1000 * 2 / 5 = 400.
                If dblFactor = 0 Then
                    dblResult = DDB(dblCost, dblSalvage, dblLife, dblPeriod, 2)
                Else
                    dblResult = DDB(dblCost, dblSalvage, dblLife, dblPeriod, dblFactor)
                End If
                strFinCalcBalance = FormatNumber(dblResult, 6, TriState.True, TriState.False, TriState.False)
            Case Is = 2 ' NPV() - Net Present Value function
                ' The first input is the discount rate, and the cash flows come from
                ' Fn_Variable_2_Values, not from the input boxes.
                strFinCalcBalance = FormatNumber(NPV(CDbl(strLblVariable1), Fn_Variable_2_Values), 6, TriState.True, TriState.False, TriState.False)
            Case Is = 3 ' FV() - Future Value function
                ' Any flgType other than "End" is treated as payments at the beginning of the
                ' period, passed as type 1.
                If flgType = "End" Then ' Payments at end of period
                    If CDbl(strLblVariable4) = 0 Then
                        strFinCalcBalance = FormatNumber(FV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0), 6, TriState.True, TriState.False, TriState.False)
                    Else
                        strFinCalcBalance = FormatNumber(FV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0), 6, TriState.True, TriState.False, TriState.False)
                    End If
                Else ' Payments at beginning of period
                    If CDbl(strLblVariable4) = 0 Then
                        strFinCalcBalance = FormatNumber(FV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1), 6, TriState.True, TriState.False, TriState.False)
                    Else
                        strFinCalcBalance = FormatNumber(FV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1), 6, TriState.True, TriState.False, TriState.False)
                    End If
                End If
            Case Is = 4 ' Pmt() - Payment function
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(Pmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(Pmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 5 ' IPmt() - Interest Payment function
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(IPmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), CDbl(strLblVariable5), 0), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(IPmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), CDbl(strLblVariable5), 1), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 6 ' PV - Present Value function
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(PV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(PV(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 7 ' IRR() - Internal Rate of Return
                ' A zero second input means no guess was given, so IRR starts its iteration from
                ' 0.1.
                If CDbl(strLblVariable2) = 0 Then
                    strFinCalcBalance = FormatNumber(IRR(Fn_Variable_7_Values, 0.1), 6, TriState.True, TriState.False, TriState.False)
                Else
                    strFinCalcBalance = FormatNumber(IRR(Fn_Variable_7_Values, CDbl(strLblVariable2)), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 8 ' Rate() - Interest Rate function
                If flgType = "End" Then ' Payments at end of period
                    ' Rate always starts from a fixed guess of 0.1. No input box supplies the
                    ' guess.
                    strFinCalcBalance = FormatNumber(Rate(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0, 0.1), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(Rate(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1, 0.1), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 9 ' MIRR() - Modified Internal Rate of Return
                ' Inputs one and three are the finance and reinvestment rates. The cash flows are
                ' the Fn_Variable_9_Pointer values that V+ added to Fn_Variable_9_Values.
                Dim Fn_Variable_9_Added(Fn_Variable_9_Pointer - 1) As Double
                Array.Copy(Fn_Variable_9_Values, Fn_Variable_9_Added, Fn_Variable_9_Pointer)
                strFinCalcBalance = FormatNumber(MIRR(Fn_Variable_9_Added, CDbl(strLblVariable1), CDbl(strLblVariable3)), 6, TriState.True, TriState.False, TriState.False)
            Case Is = 10 ' SLN() - Straight Line Depreciation function
                strFinCalcBalance = FormatNumber(SLN(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3)), 6, TriState.True, TriState.False, TriState.False)
            Case Is = 11 ' NPer() - Number of periods
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(NPer(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 0), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(NPer(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), 1), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 12 ' SYD() - Sum-of-years' digits Depreciation function
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(SYD(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4)), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(SYD(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4)), 6, TriState.True, TriState.False, TriState.False)
                End If
            Case Is = 13 ' PPmt() - Principal Payment
                If flgType = "End" Then ' Payments at end of period
                    strFinCalcBalance = FormatNumber(PPmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), CDbl(strLblVariable5), 0), 6, TriState.True, TriState.False, TriState.False)
                Else ' Payments at beginning of period
                    strFinCalcBalance = FormatNumber(PPmt(CDbl(strLblVariable1), CDbl(strLblVariable2), CDbl(strLblVariable3), CDbl(strLblVariable4), CDbl(strLblVariable5), 1), 6, TriState.True, TriState.False, TriState.False)
                End If

        End Select
        If Err.Number <> 0 Then
            strFinCalcBalance = FormatNumber(0, 6, TriState.True, TriState.False, TriState.False)
            MsgBox("Calculate_Result:The following Error occured: " & Err.Description & ".")
        End If
        UpdateFinParams()
    End Sub
    Private Sub picFinCalc_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFinCalc.MouseDown
        ' Each input row is a hit area 88 pixels wide and 16 high, with rows 18 pixels apart. A
        ' row with no description is inactive, and clicking it leaves the handler at once.
        If e.X >= 126 And e.X <= 213 And e.Y >= 16 And e.Y <= 31 Then ' I have clicked on variable one
            If RTrim(strLblVariable1Desc) = "" Then Exit Sub
            PlaySound.ClickItem()
            Fin_Variable1_Clicked()
            UpdateFinParams()
        End If
        If e.X >= 126 And e.X <= 213 And e.Y >= 34 And e.Y <= 49 Then ' I have clicked on variable two
            If RTrim(strLblVariable2Desc) = "" Then Exit Sub
            PlaySound.ClickItem()
            Fin_Variable2_Clicked()
            UpdateFinParams()
        End If
        If e.X >= 126 And e.X <= 213 And e.Y >= 52 And e.Y <= 67 Then ' I have clicked on variable three
            If RTrim(strLblVariable3Desc) = "" Then Exit Sub
            PlaySound.ClickItem()
            Fin_Variable3_Clicked()
            UpdateFinParams()
        End If
        If e.X >= 126 And e.X <= 213 And e.Y >= 70 And e.Y <= 85 Then ' I have clicked on variable four
            If RTrim(strLblVariable4Desc) = "" Then Exit Sub
            PlaySound.ClickItem()
            Fin_Variable4_Clicked()
            UpdateFinParams()
        End If
        If e.X >= 126 And e.X <= 213 And e.Y >= 88 And e.Y <= 103 Then ' I have clicked on variable five
            If RTrim(strLblVariable5Desc) = "" Then Exit Sub
            PlaySound.ClickItem()
            Fin_Variable5_Clicked()
            UpdateFinParams()
        End If
        ' The help icons sit to the right of the rows, 12 by 12 pixels each. Help is shown only
        ' for rows that have a description, and 64 selects the information icon.
        If e.X >= 217 And e.X <= 228 And e.Y >= 18 And e.Y <= 29 Then
            If (RTrim(strLblVariable1Desc) <> "") Then
                ' Variable_Help is read from index 1 to 5 to match the rows, so index 0 is never
                ' shown.
                MsgBox(Variable_Help(1), MsgBoxStyle.Information, "Variable Help.")
            End If
        End If
        If e.X >= 217 And e.X <= 228 And e.Y >= 36 And e.Y <= 47 Then
            If RTrim(strLblVariable2Desc) <> "" Then
                MsgBox(Variable_Help(2), MsgBoxStyle.Information, "Variable Help.")
            End If
        End If
        If e.X >= 217 And e.X <= 228 And e.Y >= 54 And e.Y <= 65 Then
            If RTrim(strLblVariable3Desc) <> "" Then
                MsgBox(Variable_Help(3), MsgBoxStyle.Information, "Variable Help.")
            End If
        End If
        If e.X >= 217 And e.X <= 228 And e.Y >= 72 And e.Y <= 83 Then
            If RTrim(strLblVariable4Desc) <> "" Then
                MsgBox(Variable_Help(4), MsgBoxStyle.Information, "Variable Help.")
            End If
        End If
        If e.X >= 217 And e.X <= 228 And e.Y >= 90 And e.Y <= 101 Then
            If RTrim(strLblVariable5Desc) <> "" Then
                MsgBox(Variable_Help(5), MsgBoxStyle.Information, "Variable Help.")
            End If
        End If
    End Sub
    Private Sub ClearStoreOfNumber()
        'This clears the store of a number (ie the result
        'of any calculation or entry.

        Try
            '1. Clear any previous entries into the system

            Box_Selected = 1
            Fin_decimal_point = False
            Fin_stroperator = ""
            Fin_strThisValue = "0"
            Fin_strLastValue = "0"
            txtFinPayment.Text = ""

        Catch oException As Exception
            'if an error occured
            MsgBox("ClearStoreOfNumber:The following Error occured: " _
                    + oException.Message + ".")
        End Try
    End Sub
    ''' <summary>
    ''' Any conversion failure is caught here and shown in a message box, so an empty label string
    ''' makes CDbl throw and nothing is stored for that call. An intBox outside 1 to 5 matches no
    ''' case but still stores the balance.
    ''' </summary>
    Private Sub StoreValue(ByVal intBox As Integer)
        ' This sub firstly stores the value into the 
        ' Fn_Variable_Values2 array based on the function
        ' and the variable in it, then stores the current
        ' balance of the function.
        Try

            Select Case intBox
                Case 1 ' Variable 1
                    Fn_Variable_Values2(intFunctionRef, intBox) = CDbl(strLblVariable1)
                Case 2 ' Variable 2
                    Fn_Variable_Values2(intFunctionRef, intBox) = CDbl(strLblVariable2)
                Case 3 ' Variable 3
                    Fn_Variable_Values2(intFunctionRef, intBox) = CDbl(strLblVariable3)
                Case 4 ' Variable 4
                    Fn_Variable_Values2(intFunctionRef, intBox) = CDbl(strLblVariable4)
                Case 5 ' Variable 5
                    Fn_Variable_Values2(intFunctionRef, intBox) = CDbl(strLblVariable5)
            End Select

            ' The balance is the six-decimal text from Calculate_Result turned back into a number,
            ' one slot per function reference.
            Fn_Variable_Values_Balance(intFunctionRef) = CDbl(strFinCalcBalance)

        Catch oException As Exception
            'if an error occured
            MsgBox("StoreValue:The following Error occured: " _
                    + oException.Message + ".")
        End Try
    End Sub
End Class
