' Handles clicks on a drawn toolbar strip and redraws the invest parameters panel. The click's X
' coordinate picks a key. In normal mode the key swaps which frame is visible for the current
' function. While the memory frame is visible, the key instead shows one of seven stored snapshots
' as a bitmap or a list. Panel redraws always go in the same order: restore a persistent
' background bitmap, draw the text onto it, then assign it to a PictureBox. The digit handlers
' append one character to txtInvPayment, then call InvUpdate2 and InvUpdate_Box in that order.
Imports System.Data.SqlServerCe
Imports System.Drawing.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keys are hit-tested on e.X alone, in bands about 37 px wide with 3 px gaps: 1-37, 41-77,
    ''' 81-117, 121-158, 162-198 and 202-238. A click in a gap (e.X = 39, say) or beyond 238 matches
    ''' no band and does nothing. The bands do not overlap, so at most one key block acts on a
    ''' click. Handled cases leave early through Exit Sub.
    ''' </summary>
    Private Sub picToolbar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picToolbar.MouseDown

        ' Default key: in normal mode it shows the parameters frame for the selected function; in
        ' memory mode it shows the snapshot's parameters bitmap.
        If e.X >= 1 And e.X <= 37 Then ' "Default" key
            If fraMemory.Visible = False Then
                ' Per the case comments, 1 is Loan, 2 is Invest and 3 is Live. Any other value
                ' matches no case, and the click changes nothing.
                Select Case intEasyFinanceFunctionSelected
                    Case Is = 1 'Loan

                        PlaySound.MenuPop()

                        ' Hide_All_Frames runs before the target frame is shown, so only the
                        ' chosen frame stays visible. BringToFront keeps it above any overlapping
                        ' controls.
                        Hide_All_Frames()
                        fraLoanParameters.Visible = True
                        fraLoanParameters.BringToFront()

                        Exit Sub

                    Case Is = 2 'Invest

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraInvestParams.Visible = True
                        fraInvestParams.BringToFront()

                        Exit Sub


                    ' Live only hides the frames and shows no replacement frame, here and under
                    ' the Amort, Chart and Graph keys.
                    Case Is = 3 'Live

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        Exit Sub


                End Select
            Else
                'Memory
                intMemorisedDisplayType = enumTab.enumTab_Params
                ' picMemory goes back to the origin because the Graph key moves it to -1,-13. Each
                ' bitmap tab resets the position it needs.
                picMemory.Left = 0
                picMemory.Top = 0

                ' All seven lists are hidden so picMemory is not covered. Only the Amort key makes
                ' one of them visible again.
                lstMemory1.Visible = False
                lstMemory2.Visible = False
                lstMemory3.Visible = False
                lstMemory4.Visible = False
                lstMemory5.Visible = False
                lstMemory6.Visible = False
                lstMemory7.Visible = False

                ' Slot n in intMemorySelected (1 to 7) reads index n-1 of the snapshot array; Y3,
                ' for example, reads index 2. The snapshot is painted at 0,0 through the memory
                ' Graphics object, and the bitmap is then reassigned to picMemory.Image so it
                ' shows. A value outside 1 to 7 draws nothing, leaving the old image with all
                ' lists hidden.
                Select Case intMemorySelected
                    Case Is = 1 'Y1
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(0), 0, 0)
                        ' Reassigning the Image after drawing is the step that puts the freshly
                        ' painted bitmap on screen; the same pairing repeats in every slot below.
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 2 'Y2
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(1), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 3 'Y3
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(2), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 4 'Y4
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(3), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 5 'Y5
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(4), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 6 'Y6
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(5), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 7 'Y7
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ParamsMemoryObject(6), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                End Select
            End If

        End If

        ' Amort key: in normal mode it shows the amortisation frame for Loan or Invest; in memory
        ' mode it shows a results list instead of a bitmap.
        If e.X >= 41 And e.X <= 77 Then ' "Amort" key
            If fraMemory.Visible = False Then
                Select Case intEasyFinanceFunctionSelected
                    Case Is = 1 'Loan

                        PlaySound.MenuPop()

                        Hide_All_Frames()
                        fraLoanAmort.Visible = True
                        fraLoanAmort.BringToFront()

                        Exit Sub

                    Case Is = 2 'Invest

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraInvestAmort.Visible = True
                        fraInvestAmort.BringToFront()

                        Exit Sub


                    Case Is = 3 'Live

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        Exit Sub

                End Select
            Else
                'Memory
                intMemorisedDisplayType = enumTab.enumTab_Results

                ' For the Results tab, exactly one of the seven lists is made visible and brought
                ' to the front over picMemory. picMemory itself is neither moved nor redrawn.
                ' intMemorisedDisplayType is already set to Results before this Select, even when
                ' intMemorySelected is out of range.
                Select Case intMemorySelected
                    Case Is = 1 'Y1

                        lstMemory1.Visible = True
                        lstMemory2.Visible = False
                        lstMemory3.Visible = False
                        lstMemory4.Visible = False
                        lstMemory5.Visible = False
                        lstMemory6.Visible = False
                        lstMemory7.Visible = False
                        lstMemory1.BringToFront()

                        Exit Sub

                    Case Is = 2 'Y2

                        lstMemory1.Visible = False
                        lstMemory2.Visible = True
                        lstMemory3.Visible = False
                        lstMemory4.Visible = False
                        lstMemory5.Visible = False
                        lstMemory6.Visible = False
                        lstMemory7.Visible = False
                        lstMemory2.BringToFront()

                        Exit Sub

                    Case Is = 3 'Y3

                        lstMemory1.Visible = False
                        lstMemory2.Visible = False
                        lstMemory3.Visible = True
                        lstMemory4.Visible = False
                        lstMemory5.Visible = False
                        lstMemory6.Visible = False
                        lstMemory7.Visible = False
                        lstMemory3.BringToFront()

                        Exit Sub

                    Case Is = 4 'Y4

                        lstMemory1.Visible = False
                        lstMemory2.Visible = False
                        lstMemory3.Visible = False
                        lstMemory4.Visible = True
                        lstMemory5.Visible = False
                        lstMemory6.Visible = False
                        lstMemory7.Visible = False
                        lstMemory4.BringToFront()

                        Exit Sub

                    Case Is = 5 'Y5

                        lstMemory1.Visible = False
                        lstMemory2.Visible = False
                        lstMemory3.Visible = False
                        lstMemory4.Visible = False
                        lstMemory5.Visible = True
                        lstMemory6.Visible = False
                        lstMemory7.Visible = False
                        lstMemory5.BringToFront()

                        Exit Sub

                    Case Is = 6 'Y6

                        lstMemory1.Visible = False
                        lstMemory2.Visible = False
                        lstMemory3.Visible = False
                        lstMemory4.Visible = False
                        lstMemory5.Visible = False
                        lstMemory6.Visible = True
                        lstMemory7.Visible = False
                        lstMemory6.BringToFront()

                        Exit Sub

                    Case Is = 7 'Y7

                        lstMemory1.Visible = False
                        lstMemory2.Visible = False
                        lstMemory3.Visible = False
                        lstMemory4.Visible = False
                        lstMemory5.Visible = False
                        lstMemory6.Visible = False
                        lstMemory7.Visible = True
                        lstMemory7.BringToFront()

                        Exit Sub
                End Select
            End If
        End If


        ' Chart key: shows fraChart for Loan or fraInvestChart for Invest. In memory mode it
        ' paints from the chart snapshot array.
        If e.X >= 81 And e.X <= 117 Then ' "Chart" key
            If fraMemory.Visible = False Then
                Select Case intEasyFinanceFunctionSelected
                    Case Is = 1 'Loan

                        PlaySound.MenuPop()

                        Hide_All_Frames()
                        fraChart.Visible = True
                        fraChart.BringToFront()

                        Exit Sub

                    Case Is = 2 'Invest

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraInvestChart.Visible = True
                        fraInvestChart.BringToFront()

                        Exit Sub


                    Case Is = 3 'Live

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        Exit Sub

                End Select
            Else
                'Memory
                picMemory.Left = 0
                picMemory.Top = 0

                intMemorisedDisplayType = enumTab.enumTab_Chart

                lstMemory1.Visible = False
                lstMemory2.Visible = False
                lstMemory3.Visible = False
                lstMemory4.Visible = False
                lstMemory5.Visible = False
                lstMemory6.Visible = False
                lstMemory7.Visible = False

                Select Case intMemorySelected
                    Case Is = 1 'Y1
                        ' The chart snapshots use the same slot-to-index mapping as the parameters
                        ' tab (Y1 is index 0, Y7 is index 6).
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(0), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 2 'Y2
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(1), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 3 'Y3
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(2), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 4 'Y4
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(3), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 5 'Y5
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(4), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 6 'Y6
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(5), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 7 'Y7
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_ChartMemoryObject(6), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                End Select
            End If
        End If

        ' Graph key. Its band, 121-158, is 38 px wide where the other keys span 37.
        If e.X >= 121 And e.X <= 158 Then ' "Graph" key
            If fraMemory.Visible = False Then
                Select Case intEasyFinanceFunctionSelected
                    Case Is = 1 'Loan

                        PlaySound.MenuPop()

                        Hide_All_Frames()
                        fraGraph.Visible = True
                        fraGraph.BringToFront()

                        Exit Sub

                    Case Is = 2 'Invest

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraInvestGraph.Visible = True
                        fraInvestGraph.BringToFront()

                        Exit Sub

                    Case Is = 3 'Live

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        Exit Sub

                End Select
            Else
                'Memory
                picMemory.Left = -1
                ' The graph snapshot is shown with picMemory moved to -1,-13, while the Params and
                ' Chart tabs put it back at 0,0. Switching tabs therefore always sets the position
                ' the tab needs.
                picMemory.Top = -13

                intMemorisedDisplayType = enumTab.enumTab_Graph

                lstMemory1.Visible = False
                lstMemory2.Visible = False
                lstMemory3.Visible = False
                lstMemory4.Visible = False
                lstMemory5.Visible = False
                lstMemory6.Visible = False
                lstMemory7.Visible = False

                Select Case intMemorySelected
                    Case Is = 1 'Y1
                        ' The graph snapshots follow the same n to n-1 index mapping as the other
                        ' bitmap tabs.
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(0), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 2 'Y2
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(1), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 3 'Y3
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(2), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 4 'Y4
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(3), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 5 'Y5
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(4), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 6 'Y6
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(5), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                    Case Is = 7 'Y7
                        objDisplay_MEMORYObject.DrawImage(objDisplayBitmap_GraphMemoryObject(6), 0, 0)
                        picMemory.Image = objDisplayBitmap_MEMORYObject
                        Exit Sub

                End Select
            End If
        End If

        ' Help key: all three functions open the same fraHelp. In memory mode only a message box
        ' appears, and the frames and the memory view stay as they were.
        If e.X >= 162 And e.X <= 198 Then ' "Help" key
            If fraMemory.Visible = False Then
                Select Case intEasyFinanceFunctionSelected
                    Case Is = 1 'Loan

                        PlaySound.MenuPop()

                        Hide_All_Frames()
                        fraHelp.Visible = True
                        fraHelp.BringToFront()

                        Exit Sub

                    Case Is = 2 'Invest

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraHelp.Visible = True
                        fraHelp.BringToFront()

                        Exit Sub


                    Case Is = 3 'Live

                        PlaySound.MenuPop()

                        Hide_All_Frames()

                        fraHelp.Visible = True
                        fraHelp.BringToFront()

                        Exit Sub

                End Select
            Else
                'Memory
                MsgBox("You are in memorized calulations. Click the * button to get back to the current calculation.", MsgBoxStyle.Information, "Memorized.")
            End If
        End If

        ' Power key: unlike the others, it does not check fraMemory.Visible or the selected
        ' function. It plays the sound and calls Close_EasyFinance in every mode.
        If e.X >= 202 And e.X <= 238 Then ' "Power" key

            PlaySound.MenuPop()

            Call Close_EasyFinance()
        End If

    End Sub

    ''' <summary>
    ''' Places the loan parameters frame at 4,68, refreshes its contents, then reveals it.
    ''' </summary>
    Private Sub Display_Loan_Frames()

        fraLoanParameters.Left = 4
        fraLoanParameters.Top = 68


        ' The contents are refreshed before Visible is set, so the frame appears with current
        ' values rather than stale ones.
        Call UpdateLoanParams()


        fraLoanParameters.Visible = True

        fraLoanParameters.BringToFront()

    End Sub

    ''' <summary>
    ''' The invest counterpart refreshes and reveals fraInvestParams but sets no position, so the
    ''' frame stays wherever it already is.
    ''' </summary>
    Private Sub Display_Invest_Frames()

        Call UpdateInvestParams()


        fraInvestParams.Visible = True

        fraInvestParams.BringToFront()

    End Sub

    ''' <summary>
    ''' Copying the persistent background over the whole working bitmap at 0,0 wipes the previous
    ''' text. Without this step, new labels would be drawn on top of old ones.
    ''' </summary>
    Private Sub InvestParams_CLS()

        objDisplay_InvestParamsObject.DrawImage(PERSISTENT_BITMAP_InvestParams, 0, 0)

    End Sub


    ''' <summary>
    ''' This must run after the drawing, or the PictureBox keeps showing the previous state of the
    ''' bitmap.
    ''' </summary>
    Private Sub Display_InvestParams()

        'Update the picture box with the bitmap
        picReduceInvestParams.Image = objDisplayBitmap_InvestParamsObject

    End Sub

    ''' <summary>
    ''' Redraws the panel in three steps: clear to the background, draw four labels, then push the
    ''' bitmap to picReduceInvestParams. Each label is centred in an 85 px column starting at x =
    ''' 128. The rows sit 29 px apart, at 29, 58, 87 and 116, in the order payment, rate, term,
    ''' amount.
    ''' </summary>
    Private Sub UpdateInvestParams()

        Call InvestParams_CLS()


        'Calcul amount Width
        GeneralStringWidth = objDisplay_InvestParamsObject.MeasureString(strLblInvestPayment, GeneralFontBold8)
        ' Centring works out as x = 128 + (85 - width) / 2. A 45 px wide string starts at 128 + 20
        ' = 148. A string wider than 85 px starts left of 128 and spills evenly past both edges.
        objDisplay_InvestParamsObject.DrawString(strLblInvestPayment, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 29)

        'Calcul amount Width
        GeneralStringWidth = objDisplay_InvestParamsObject.MeasureString(strLblInvestRate, GeneralFontBold8)
        objDisplay_InvestParamsObject.DrawString(strLblInvestRate, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 58)

        'Calcul amount Width
        GeneralStringWidth = objDisplay_InvestParamsObject.MeasureString(strLblInvestTerm, GeneralFontBold8)
        objDisplay_InvestParamsObject.DrawString(strLblInvestTerm, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 87)

        'Calcul amount Width
        GeneralStringWidth = objDisplay_InvestParamsObject.MeasureString(strLblInvestAmount, GeneralFontBold8)
        objDisplay_InvestParamsObject.DrawString(strLblInvestAmount, GeneralFontBold8, BlackBrush, 128 + (85 - GeneralStringWidth.Width) / 2, 116)



        'Put the memory bitmap object back out onto the display (PictureBox1)
        Call Display_InvestParams()
    End Sub

    ''' <summary>
    ''' Restores the keypad's working bitmap from its persistent background, in the same way
    ''' InvestParams_CLS does for the parameters panel.
    ''' </summary>
    Private Sub InvestKeypad_CLS()

        objDisplay_InvestObject.DrawImage(PERSISTENT_BITMAP_Invest, 0, 0)

    End Sub

    ''' <summary>
    ''' Publishes the keypad bitmap to picInvestKeypad; any drawing on objDisplay_InvestObject must
    ''' come before this call to appear.
    ''' </summary>
    Private Sub Display_InvestKeypad()

        'Update the picture box with the bitmap
        picInvestKeypad.Image = objDisplayBitmap_InvestObject

    End Sub

    ''' <summary>
    ''' Sets flgInvestCanKeypadBePressed to True first, then clears it if the selected field is
    ''' disabled. The index mapping is 0 amount, 1 rate, 2 term, 3 payment. For example,
    ''' intInvestSelected = 2 with flgLblInvestTermEnabled = False gives False. Any index outside 0
    ''' to 3 leaves the flag True.
    ''' </summary>
    Private Sub Invest_Is_Keypad_Allowed()

        flgInvestCanKeypadBePressed = True

        If intInvestSelected = 3 And flgLblInvestPaymentEnabled = False Then
            flgInvestCanKeypadBePressed = False
        End If

        If intInvestSelected = 2 And flgLblInvestTermEnabled = False Then
            flgInvestCanKeypadBePressed = False
        End If

        If intInvestSelected = 1 And flgLblInvestRateEnabled = False Then
            flgInvestCanKeypadBePressed = False
        End If

        If intInvestSelected = 0 And flgLblInvestAmountEnabled = False Then
            flgInvestCanKeypadBePressed = False
        End If

    End Sub

    ''' <summary>
    ''' Appends the digit 0 to the payment text, then runs the two update calls. This file never
    ''' reads flgInvestCanKeypadBePressed, so this handler does not check it.
    ''' </summary>
    Private Sub InvCmd0()

        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            ' The placeholder is matched with both "." and "," as separator, covering either
            ' decimal format. Clearing it also resets InvDecimal_Point, so a decimal point can be
            ' typed again in the fresh entry.
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        'Add digit to Payment amount
        txtInvPayment.Text = txtInvPayment.Text + "0"

        'Update the remaing loan params
        Call InvUpdate2()

        ' InvUpdate2 always runs before InvUpdate_Box in the digit handlers, so the box update
        ' sees the changed payment text.
        Call InvUpdate_Box()

    End Sub

    ''' <summary>
    ''' Same steps as InvCmd0 with the digit 1. For example, "0.00" becomes "1", and "12" becomes
    ''' "121".
    ''' </summary>
    Private Sub InvCmd1()

        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            ' Only the exact placeholder text is cleared; any other text, such as "1", is kept and
            ' extended.
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        'Add digit to Payment amount
        txtInvPayment.Text = txtInvPayment.Text + "1"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 2. From "0,00", pressing 2 gives "2" and resets InvDecimal_Point.
    ''' </summary>
    Private Sub InvCmd2()
        'If displaying "0.00" blank it out ready for entry


        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        ' String concatenation adds the digit at the right-hand end, so digits build up in the
        ' order they are pressed.
        txtInvPayment.Text = txtInvPayment.Text + "2"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 3: "45" becomes "453".
    ''' </summary>
    Private Sub InvCmd3()

        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If

        ' The text is extended before the updates run, so both calls see the new digit.
        txtInvPayment.Text = txtInvPayment.Text + "3"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 4.
    ''' </summary>
    Private Sub InvCmd4()
        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If

        ' The digit is appended whether or not InvDecimal_Point is set, so it may fall after the
        ' decimal point.
        txtInvPayment.Text = txtInvPayment.Text + "4"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 5: "0.00" becomes "5".
    ''' </summary>
    Private Sub InvCmd5()
        'If displaying "0.00" blank it out ready for entry

        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        ' With "0.00" as the starting text, this is the line that gives "5" after the clear above.
        txtInvPayment.Text = txtInvPayment.Text + "5"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 6.
    ''' </summary>
    Private Sub InvCmd6()
        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If

        ' As in the other handlers, only txtInvPayment is changed here, whichever invest field is
        ' selected.
        txtInvPayment.Text = txtInvPayment.Text + "6"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 7.
    ''' </summary>
    Private Sub InvCmd7()
        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        ' Appending to "3" gives "37".
        txtInvPayment.Text = txtInvPayment.Text + "7"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 8.
    ''' </summary>
    Private Sub InvCmd8()
        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        ' Appending to "2.5" gives "2.58".
        txtInvPayment.Text = txtInvPayment.Text + "8"

        'Update the remaing loan params
        Call InvUpdate2()

        Call InvUpdate_Box()
    End Sub

    ''' <summary>
    ''' Same steps with the digit 9; this is the last of the ten digit handlers, InvCmd0 to InvCmd9.
    ''' </summary>
    Private Sub InvCmd9()
        'If displaying "0.00" blank it out ready for entry
        If txtInvPayment.Text = "0.00" Or txtInvPayment.Text = "0,00" Then
            InvDecimal_Point = False 'reset decimal point
            txtInvPayment.Text = "" 'clear display
        End If


        ' From "0,00", the clear above leaves "", and this line then gives "9".
        txtInvPayment.Text = txtInvPayment.Text + "9"

        'Update the remaing loan params
        Call InvUpdate2()

        ' InvUpdate_Box closes each digit entry, after InvUpdate2, in all ten handlers.
        Call InvUpdate_Box()
    End Sub
End Class
