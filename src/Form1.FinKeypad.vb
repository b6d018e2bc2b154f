' Implements the financial keypad on the form. A mouse-down on the function strip is matched
' against fixed pixel rectangles, and a hit plays a click, redraws the strip with that key's
' pressed bitmap and runs the matching function handler. Digit keys append to txtFinPayment and
' then refresh through FinUpdate2 and FinUpdate_Box. The operator keys form a chained calculator
' that shares state across calls: Fin_strLastValue holds the running total, Fin_stroperator holds
' the pending operator and Fin_decimal_point tracks decimal entry. Each operator key folds
' txtFinPayment2 into the total with the previous operator before recording its own, and equals
' applies the pending operator and clears it.
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


''' <summary>
''' Hit-tests the click against two rows of inclusive rectangles, y 5–17 and y 19–31, with columns
''' roughly 32 pixels wide separated by one-pixel gaps. The rectangles do not overlap, so at most
''' one branch runs per click, and a click in a gap does nothing. Each branch works in the same
''' order: click sound, FinFunctions_CLS, draw the key's pressed bitmap at the cell's top-left
''' corner, Display_FinFunctions, then the function's handler.
''' </summary>
Private Sub picFinFunctions_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFinFunctions.MouseDown

        ' Because VB's And does not short-circuit, every comparison is evaluated, but the result
        ' is the same as with AndAlso.
        If (e.X >= 5 And e.X <= 36) And (e.Y >= 5 And e.Y <= 17) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_DDB, 5, 5)
           Display_FinFunctions()
            DDB_Pressed()
      End If

        If (e.X >= 38 And e.X <= 69) And (e.Y >= 5 And e.Y <= 17) Then
             PlaySound.ClickItem()
             FinFunctions_CLS()
             objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_FV, 38, 5)
             Display_FinFunctions()
            FV_Pressed()
      End If

        If (e.X >= 71 And e.X <= 103) And (e.Y >= 5 And e.Y <= 17) Then
            PlaySound.ClickItem()
            FinFunctions_CLS()
            objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_IPMT, 71, 5)
            Display_FinFunctions()
            IPMT_Pressed()
      End If

        If (e.X >= 105 And e.X <= 135) And (e.Y >= 5 And e.Y <= 17) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_IRR, 105, 5)
           Display_FinFunctions()
            IRR_Pressed()
      End If

        If (e.X >= 137 And e.X <= 168) And (e.Y >= 5 And e.Y <= 17) Then
             PlaySound.ClickItem()
              FinFunctions_CLS()
             objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_MIRR, 137, 5)
             Display_FinFunctions()
            MIRR_Pressed()
      End If

        If (e.X >= 170 And e.X <= 201) And (e.Y >= 5 And e.Y <= 17) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_NPER, 170, 5)
           Display_FinFunctions()
            NPER_Pressed()
      End If

        If (e.X >= 203 And e.X <= 234) And (e.Y >= 5 And e.Y <= 17) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_PPMT, 203, 5)
           Display_FinFunctions()
            PPMT_Pressed()
        End If

        ' The second row has no cell for x 105–135, so a click at (120, 25) matches no branch and
        ' nothing is drawn or run.
        If (e.X >= 5 And e.X <= 36) And (e.Y >= 19 And e.Y <= 31) Then
            PlaySound.ClickItem()
            FinFunctions_CLS()
            objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_NPV, 5, 19)
            Display_FinFunctions()
            NPV_Pressed()
      End If

        If (e.X >= 38 And e.X <= 69) And (e.Y >= 19 And e.Y <= 31) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_PMT, 38, 19)
           Display_FinFunctions()
            PMT_Pressed()
      End If

        If (e.X >= 71 And e.X <= 103) And (e.Y >= 19 And e.Y <= 31) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_PV, 71, 19)
           Display_FinFunctions()
            PV_Pressed()
      End If

        If (e.X >= 137 And e.X <= 168) And (e.Y >= 19 And e.Y <= 31) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_RATE, 137, 19)
           Display_FinFunctions()
            Rate_Pressed()
      End If

        If (e.X >= 170 And e.X <= 201) And (e.Y >= 19 And e.Y <= 31) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_SLN, 170, 19)
           Display_FinFunctions()
            SLN_Pressed()
      End If

        If (e.X >= 203 And e.X <= 234) And (e.Y >= 19 And e.Y <= 31) Then
           PlaySound.ClickItem()
           FinFunctions_CLS()
           objDisplay_FinFunctionsObject.DrawImage(PERSISTENT_BITMAP_SYD, 203, 19)
           Display_FinFunctions()
            SYD_Pressed()
      End If

  End Sub


   ''' <summary>
   ''' Empties the five label strings and the balance string that hold the financial-function inputs
   ''' and result.
   ''' </summary>
   Private Sub Clear_Text_Boxes()
      Try

          strLblVariable1 = ""
          strLblVariable2 = ""
          strLblVariable3 = ""
          strLblVariable4 = ""
          strLblVariable5 = ""
          strFinCalcBalance = ""

      Catch exp As Exception
         MsgBox("Clear_Text_Boxes:The following Error occured: " & exp.Message & ".")
      End Try
   End Sub

   ''' <summary>
   ''' A key's digit replaces the "0.000000" placeholder, which the operator keys leave in the
   ''' field. The comma form covers cultures that use a comma as the decimal separator. Clearing the
   ''' placeholder also resets Fin_decimal_point so a new decimal point can be typed. Example:
   ''' "0.000000" then 5 gives "5", while "12" then 5 gives "125".
   ''' </summary>
   Private Sub FinCmd0()
        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If
      txtFinPayment.Text = txtFinPayment.Text + "0"
      FinUpdate2()
      FinUpdate_Box()
   End Sub


   ''' <summary>
   ''' Same pattern as FinCmd0, for the digit 1: drop the placeholder, append the digit, then
   ''' refresh.
   ''' </summary>
   Private Sub FinCmd1()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

      txtFinPayment.Text = txtFinPayment.Text + "1"

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   Private Sub FinCmd2()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

      txtFinPayment.Text = txtFinPayment.Text + "2"

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   Private Sub FinCmd3()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "3"

      FinUpdate2()

      FinUpdate_Box()

   End Sub


   ''' <summary>
   ''' Same pattern, for the digit 4: the placeholder check must come before the append, or the
   ''' digit would land after "0.000000".
   ''' </summary>
   Private Sub FinCmd4()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "4"

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   Private Sub FinCmd5()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "5"

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   Private Sub FinCmd6()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "6"

      FinUpdate2()

      FinUpdate_Box()

   End Sub


   Private Sub FinCmd7()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "7"

      FinUpdate2()

      FinUpdate_Box()

   End Sub


   Private Sub FinCmd8()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "8"

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   Private Sub FinCmd9()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        txtFinPayment.Text = txtFinPayment.Text + "9"

      FinUpdate2()

      FinUpdate_Box()

   End Sub


   ''' <summary>
   ''' Resets the whole calculator state: no pending operator, running total and current value both
   ''' "0", an empty entry field and the decimal flag off. After this, the next operator key starts
   ''' a new chain, because the empty operator sends it down its Else branch.
   ''' </summary>
   Private Sub FinCmdClear()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        Fin_decimal_point = False

      Fin_stroperator = ""
      Fin_strThisValue = "0"
      Fin_strLastValue = "0"
      txtFinPayment.Text = ""

      FinUpdate2()

      FinUpdate_Box()

   End Sub

   ''' <summary>
   ''' Folds the current entry into the running total using the operator pressed before this one,
   ''' then makes "/" the pending operator. For "-" and "/", Fin_strLastValue is the left operand.
   ''' Example: 8, minus, 3, divide gives Fin_strLastValue = "5" with "/" pending.
   ''' </summary>
   Private Sub FinCmdDiv()

        ' The placeholder check here reads txtPayment while clearing txtFinPayment.
        If txtPayment.Text = "0.000000" Or txtPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If


        ' If Fin_stroperator has text other than the four listed operators, no case matches and
        ' the running total is left unchanged.
        If Fin_stroperator <> "" Then

         Select Case Fin_stroperator
            Case "+"
               Fin_strThisValue = txtFinPayment2.Text
               ' CDbl throws on text that is not numeric in the current culture, and this handler
               ' has no Try block to catch it.
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) + CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "-"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) - CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
            Case "*"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) * CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "/"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) / CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
         End Select

         Else

            ' With no pending operator, the entry becomes the start of a new chain.
            Fin_strThisValue = txtFinPayment2.Text
            Fin_strLastValue = CStr(CDbl(Fin_strThisValue))

        End If

      Fin_stroperator = "/"
      ' Both fields get the placeholder so that the next digit key replaces it rather than
      ' appending to it.
      txtFinPayment.Text = "0.000000"
      txtFinPayment2.Text = "0.000000"

      Fin_decimal_point = False

   End Sub


   ''' <summary>
   ''' Applies the pending operator to the running total and shows the result in both entry fields.
   ''' The result is also kept as Fin_strLastValue, so a following operator key continues from it.
   ''' Example: 8, times, 3, equals sets both fields and Fin_strLastValue to "24" and clears the
   ''' operator. With no pending operator, the fields keep their text, apart from the placeholder
   ''' being cleared.
   ''' </summary>
   Private Sub FinCmdEquals()


        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        If Fin_stroperator <> "" Then

         Select Case Fin_stroperator
            Case "+"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) + CDbl(Fin_strLastValue))
               ' The current value is set to the result so that later steps see the answer, not
               ' the operand that was typed.
               Fin_strThisValue = Fin_strLastValue
               txtFinPayment.Text = Fin_strLastValue
               txtFinPayment2.Text = Fin_strLastValue
            Case "-"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) - CDbl(Fin_strThisValue))
               Fin_strThisValue = Fin_strLastValue
               txtFinPayment.Text = Fin_strLastValue
               txtFinPayment2.Text = Fin_strLastValue
            Case "*"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) * CDbl(Fin_strLastValue))
               Fin_strThisValue = Fin_strLastValue
               txtFinPayment.Text = Fin_strLastValue
               txtFinPayment2.Text = Fin_strLastValue
            Case "/"
               Fin_strThisValue = txtFinPayment2.Text
               ' A divisor of zero does not throw for Double division, which yields infinity or
               ' NaN, and that result is then stored as text by CStr.
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) / CDbl(Fin_strThisValue))
               Fin_strThisValue = Fin_strLastValue
               txtFinPayment.Text = Fin_strLastValue
               txtFinPayment2.Text = Fin_strLastValue
         End Select

      End If

      Fin_stroperator = ""
      Fin_strThisValue = "0.000000"
      ' Fin_strLastValue is read from txtFinPayment2 after the Select, so it holds the result when
      ' an operator applied. When none was pending, it holds whatever txtFinPayment2 already
      ' showed.
      Fin_strLastValue = txtFinPayment2.Text
      Fin_decimal_point = False


        ' Clearing the placeholder above can leave the field empty when no operator was pending,
        ' so "0" is shown instead of a blank field.
        If RTrim(txtFinPayment.Text) = "" Then
            txtFinPayment.Text = "0"
        End If

      FinUpdate2()
      FinUpdate_Box()
      ' The flag is set last, after the refresh calls, and records that equals was the most recent
      ' key pressed.
      Fin_flgEqualsWasLastButtonPressed = True

   End Sub

   ''' <summary>
   ''' Same fold as FinCmdDiv, then records "-" as the pending operator. Example: 10, plus, 4, minus
   ''' gives a running total of "14" with "-" pending.
   ''' </summary>
   Private Sub FinCmdMinus()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

        If Fin_stroperator <> "" Then

         Select Case Fin_stroperator
            Case "+"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) + CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "-"
               Fin_strThisValue = txtFinPayment2.Text
               ' The earlier total minus the new entry, so the order of operands matters here, as
               ' it does for division.
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) - CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
            Case "*"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) * CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "/"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) / CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
         End Select

      Else


         Fin_strThisValue = txtFinPayment2.Text
         Fin_strLastValue = CStr(CDbl(Fin_strThisValue))

        End If

      Fin_stroperator = "-"
      txtFinPayment.Text = "0.000000"
      txtFinPayment2.Text = "0.000000"
      Fin_decimal_point = False

   End Sub


   ''' <summary>
   ''' Same fold as the other operator keys, then records "*" as pending. Example: 6, times, 7,
   ''' times gives a running total of "42".
   ''' </summary>
   Private Sub FinCmdMult()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If


        If Fin_stroperator <> "" Then

         Select Case Fin_stroperator
            Case "+"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) + CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "-"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) - CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
            Case "*"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) * CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "/"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) / CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
         End Select

      Else


         Fin_strThisValue = txtFinPayment2.Text
         Fin_strLastValue = CStr(CDbl(Fin_strThisValue))

        End If

      Fin_stroperator = "*"
      txtFinPayment.Text = "0.000000"
      txtFinPayment2.Text = "0.000000"
      Fin_decimal_point = False

   End Sub


   ''' <summary>
   ''' Same fold as the other operator keys, then records "+" as pending. Pressing plus twice in a
   ''' row folds in the second time whatever txtFinPayment2 shows, placeholder "0.000000" included,
   ''' which adds zero.
   ''' </summary>
   Private Sub FinCmdPlus()

        If txtFinPayment.Text = "0.000000" Or txtFinPayment.Text = "0,000000" Then
            Fin_decimal_point = False
            txtFinPayment.Text = ""
        End If

      If Fin_stroperator <> "" Then

         Select Case Fin_stroperator
            Case "+"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strThisValue) + CDbl(Fin_strLastValue))
               Fin_strThisValue = "0.000000"
            Case "-"
               Fin_strThisValue = txtFinPayment2.Text
               Fin_strLastValue = CStr(CDbl(Fin_strLastValue) - CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
         Case "*"
            Fin_strThisValue = txtFinPayment2.Text
            Fin_strLastValue = CStr(CDbl(Fin_strThisValue) * CDbl(Fin_strLastValue))
            Fin_strThisValue = "0.000000"
         Case "/"
            Fin_strThisValue = txtFinPayment2.Text
            Fin_strLastValue = CStr(CDbl(Fin_strLastValue) / CDbl(Fin_strThisValue))
               Fin_strThisValue = "0.000000"
         End Select

      Else


         Fin_strThisValue = txtFinPayment2.Text
         ' Round-tripping through CDbl and CStr normalises the entry's text, for example "007"
         ' becomes "7".
         Fin_strLastValue = CStr(CDbl(Fin_strThisValue))

      End If

      ' The pending operator is recorded only after the fold, so the fold always uses the previous
      ' key's operator.
      Fin_stroperator = "+"
      txtFinPayment.Text = "0.000000"
      txtFinPayment2.Text = "0.000000"
      Fin_decimal_point = False

   End Sub

End Class
