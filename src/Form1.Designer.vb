Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.picType = New System.Windows.Forms.PictureBox
        Me.picToolbar = New System.Windows.Forms.PictureBox
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.fraLoanParameters = New System.Windows.Forms.Panel
        Me.picReduceLoanParams = New System.Windows.Forms.PictureBox
        Me.txtPayment = New System.Windows.Forms.TextBox
        Me.txtPayment2 = New System.Windows.Forms.TextBox
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.fraLoanAmort = New System.Windows.Forms.Panel
        Me.lstAmort = New System.Windows.Forms.ListView
        Me.fraProgressBar = New System.Windows.Forms.Panel
        Me.picProgressBar = New System.Windows.Forms.PictureBox
        Me.fraChart = New System.Windows.Forms.Panel
        Me.picChart = New System.Windows.Forms.PictureBox
        Me.fraGraph = New System.Windows.Forms.Panel
        Me.picGraph = New System.Windows.Forms.PictureBox
        Me.fraHelp = New System.Windows.Forms.Panel
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.timNewButton = New System.Windows.Forms.Timer
        Me.fraFinCalc = New System.Windows.Forms.Panel
        Me.lblV2 = New System.Windows.Forms.Label
        Me.lblV1 = New System.Windows.Forms.Label
        Me.picFinCalc = New System.Windows.Forms.PictureBox
        Me.fraFinKeypad = New System.Windows.Forms.Panel
        Me.fraFinHideBegEnd = New System.Windows.Forms.Panel
        Me.fraFinHideAddValues = New System.Windows.Forms.Panel
        Me.picFinKeypad = New System.Windows.Forms.PictureBox
        Me.picFinFunctions = New System.Windows.Forms.PictureBox
        Me.txtFinAmount = New System.Windows.Forms.TextBox
        Me.txtFinPayment2 = New System.Windows.Forms.TextBox
        Me.txtFinPayment = New System.Windows.Forms.TextBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuCurrent = New System.Windows.Forms.MenuItem
        Me.mnuMemory1 = New System.Windows.Forms.MenuItem
        Me.mnuMemory2 = New System.Windows.Forms.MenuItem
        Me.mnuMemory3 = New System.Windows.Forms.MenuItem
        Me.mnuMemory4 = New System.Windows.Forms.MenuItem
        Me.mnuMemory5 = New System.Windows.Forms.MenuItem
        Me.mnuMemory6 = New System.Windows.Forms.MenuItem
        Me.mnuMemory7 = New System.Windows.Forms.MenuItem
        Me.mnuClear = New System.Windows.Forms.MenuItem
        Me.fraInvestParams = New System.Windows.Forms.Panel
        Me.picReduceInvestParams = New System.Windows.Forms.PictureBox
        Me.fraInvestKeypad = New System.Windows.Forms.Panel
        Me.picInvestKeypad = New System.Windows.Forms.PictureBox
        Me.txtInvAmount = New System.Windows.Forms.TextBox
        Me.txtInvPayment2 = New System.Windows.Forms.TextBox
        Me.txtInvPayment = New System.Windows.Forms.TextBox
        Me.InvTimer1 = New System.Windows.Forms.Timer
        Me.InvTimNewButton = New System.Windows.Forms.Timer
        Me.fraRegister = New System.Windows.Forms.Panel
        Me.btnRegister = New System.Windows.Forms.Button
        Me.lblSerialInstructions = New System.Windows.Forms.Label
        Me.txtRegistrationCode = New System.Windows.Forms.TextBox
        Me.lblSerial = New System.Windows.Forms.Label
        Me.fraInvestChart = New System.Windows.Forms.Panel
        Me.picInvestChart = New System.Windows.Forms.PictureBox
        Me.fraInvestAmort = New System.Windows.Forms.Panel
        Me.lstInvestAmort = New System.Windows.Forms.ListView
        Me.fraInvestGraph = New System.Windows.Forms.Panel
        Me.picInvestGraph = New System.Windows.Forms.PictureBox
        Me.fraMemory = New System.Windows.Forms.Panel
        Me.lstMemory7 = New System.Windows.Forms.ListView
        Me.lstMemory6 = New System.Windows.Forms.ListView
        Me.lstMemory5 = New System.Windows.Forms.ListView
        Me.lstMemory4 = New System.Windows.Forms.ListView
        Me.lstMemory3 = New System.Windows.Forms.ListView
        Me.lstMemory2 = New System.Windows.Forms.ListView
        Me.lstMemory1 = New System.Windows.Forms.ListView
        Me.picMemory = New System.Windows.Forms.PictureBox
        Me.picType.Size = New System.Drawing.Size(240, 20)
        Me.picToolbar.Location = New System.Drawing.Point(0, 20)
        Me.picToolbar.Size = New System.Drawing.Size(240, 37)
        Me.picMain.Location = New System.Drawing.Point(0, 57)
        Me.picMain.Size = New System.Drawing.Size(240, 212)
        Me.fraLoanParameters.Controls.Add(Me.picReduceLoanParams)
        Me.fraLoanParameters.Location = New System.Drawing.Point(4, 68)
        Me.fraLoanParameters.Size = New System.Drawing.Size(232, 147)
        Me.fraLoanParameters.Visible = False
        Me.picReduceLoanParams.Size = New System.Drawing.Size(232, 147)
        Me.txtPayment.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtPayment.Location = New System.Drawing.Point(9, 325)
        Me.txtPayment.Size = New System.Drawing.Size(79, 20)
        Me.txtPayment.Text = "txtPayment"
        Me.txtPayment2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtPayment2.Location = New System.Drawing.Point(10, 353)
        Me.txtPayment2.Size = New System.Drawing.Size(79, 20)
        Me.txtPayment2.Text = "txtPayment2"
        Me.txtAmount.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtAmount.Location = New System.Drawing.Point(10, 295)
        Me.txtAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtAmount.Text = "txtAmount"
        Me.Timer1.Interval = 500
        Me.fraLoanAmort.Controls.Add(Me.lstAmort)
        Me.fraLoanAmort.Location = New System.Drawing.Point(4, 68)
        Me.fraLoanAmort.Size = New System.Drawing.Size(232, 147)
        Me.fraLoanAmort.Visible = False
        Me.lstAmort.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstAmort.Size = New System.Drawing.Size(231, 147)
        Me.lstAmort.View = System.Windows.Forms.View.Details
        Me.fraProgressBar.Controls.Add(Me.picProgressBar)
        Me.fraProgressBar.Location = New System.Drawing.Point(0, 251)
        Me.fraProgressBar.Size = New System.Drawing.Size(240, 17)
        Me.fraProgressBar.Visible = False
        Me.picProgressBar.Size = New System.Drawing.Size(240, 16)
        Me.fraChart.Controls.Add(Me.picChart)
        Me.fraChart.Location = New System.Drawing.Point(4, 68)
        Me.fraChart.Size = New System.Drawing.Size(232, 147)
        Me.fraChart.Visible = False
        Me.picChart.Size = New System.Drawing.Size(232, 147)
        Me.fraGraph.Controls.Add(Me.picGraph)
        Me.fraGraph.Location = New System.Drawing.Point(4, 68)
        Me.fraGraph.Size = New System.Drawing.Size(232, 147)
        Me.fraGraph.Visible = False
        Me.picGraph.Location = New System.Drawing.Point(-1, -13)
        Me.picGraph.Size = New System.Drawing.Size(240, 180)
        Me.fraHelp.Controls.Add(Me.txtHelp)
        Me.fraHelp.Location = New System.Drawing.Point(4, 68)
        Me.fraHelp.Size = New System.Drawing.Size(232, 147)
        Me.fraHelp.Visible = False
        Me.txtHelp.Location = New System.Drawing.Point(4, 4)
        Me.txtHelp.Multiline = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(224, 138)
        Me.txtHelp.Text = "TextBox1"
        Me.timNewButton.Interval = 500
        Me.fraFinCalc.Controls.Add(Me.lblV2)
        Me.fraFinCalc.Controls.Add(Me.lblV1)
        Me.fraFinCalc.Controls.Add(Me.picFinCalc)
        Me.fraFinCalc.Location = New System.Drawing.Point(4, 68)
        Me.fraFinCalc.Size = New System.Drawing.Size(232, 147)
        Me.fraFinCalc.Visible = False
        Me.lblV2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblV2.Location = New System.Drawing.Point(110, 36)
        Me.lblV2.Size = New System.Drawing.Size(17, 10)
        Me.lblV2.Text = "V2"
        Me.lblV1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblV1.Location = New System.Drawing.Point(110, 18)
        Me.lblV1.Size = New System.Drawing.Size(17, 10)
        Me.lblV1.Text = "V1"
        Me.picFinCalc.Size = New System.Drawing.Size(240, 180)
        Me.fraFinKeypad.Controls.Add(Me.fraFinHideBegEnd)
        Me.fraFinKeypad.Controls.Add(Me.fraFinHideAddValues)
        Me.fraFinKeypad.Controls.Add(Me.picFinKeypad)
        Me.fraFinKeypad.Location = New System.Drawing.Point(5, 224)
        Me.fraFinKeypad.Size = New System.Drawing.Size(229, 39)
        Me.fraFinKeypad.Visible = False
        Me.fraFinHideBegEnd.Location = New System.Drawing.Point(188, 20)
        Me.fraFinHideBegEnd.Size = New System.Drawing.Size(21, 19)
        Me.fraFinHideAddValues.Location = New System.Drawing.Point(145, 20)
        Me.fraFinHideAddValues.Size = New System.Drawing.Size(43, 19)
        Me.picFinKeypad.Size = New System.Drawing.Size(229, 39)
        Me.picFinFunctions.Location = New System.Drawing.Point(0, 20)
        Me.picFinFunctions.Size = New System.Drawing.Size(240, 37)
        Me.picFinFunctions.Visible = False
        Me.txtFinAmount.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtFinAmount.Location = New System.Drawing.Point(103, 295)
        Me.txtFinAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtFinAmount.Text = "txtFinAmount"
        Me.txtFinPayment2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtFinPayment2.Location = New System.Drawing.Point(103, 353)
        Me.txtFinPayment2.Size = New System.Drawing.Size(79, 20)
        Me.txtFinPayment2.Text = "txtFinPayment2"
        Me.txtFinPayment.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtFinPayment.Location = New System.Drawing.Point(102, 325)
        Me.txtFinPayment.Size = New System.Drawing.Size(79, 20)
        Me.txtFinPayment.Text = "txtFinPayment"
        Me.MainMenu1.MenuItems.Add(Me.mnuCurrent)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory1)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory2)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory3)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory4)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory5)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory6)
        Me.MainMenu1.MenuItems.Add(Me.mnuMemory7)
        Me.MainMenu1.MenuItems.Add(Me.mnuClear)
        Me.mnuCurrent.Enabled = False
        Me.mnuCurrent.Text = "*"
        Me.mnuMemory1.Enabled = False
        Me.mnuMemory1.Text = "1"
        Me.mnuMemory2.Enabled = False
        Me.mnuMemory2.Text = "2"
        Me.mnuMemory3.Enabled = False
        Me.mnuMemory3.Text = "3"
        Me.mnuMemory4.Enabled = False
        Me.mnuMemory4.Text = "4"
        Me.mnuMemory5.Enabled = False
        Me.mnuMemory5.Text = "5"
        Me.mnuMemory6.Enabled = False
        Me.mnuMemory6.Text = "6"
        Me.mnuMemory7.Enabled = False
        Me.mnuMemory7.Text = "7"
        Me.mnuClear.Enabled = False
        Me.mnuClear.Text = "C"
        Me.fraInvestParams.Controls.Add(Me.picReduceInvestParams)
        Me.fraInvestParams.Location = New System.Drawing.Point(4, 68)
        Me.fraInvestParams.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestParams.Visible = False
        Me.picReduceInvestParams.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestKeypad.Controls.Add(Me.picInvestKeypad)
        Me.fraInvestKeypad.Location = New System.Drawing.Point(5, 224)
        Me.fraInvestKeypad.Size = New System.Drawing.Size(229, 39)
        Me.fraInvestKeypad.Visible = False
        Me.picInvestKeypad.Size = New System.Drawing.Size(229, 39)
        Me.txtInvAmount.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtInvAmount.Location = New System.Drawing.Point(107, 406)
        Me.txtInvAmount.Size = New System.Drawing.Size(77, 20)
        Me.txtInvAmount.Text = "txtInvAmount"
        Me.txtInvPayment2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtInvPayment2.Location = New System.Drawing.Point(107, 464)
        Me.txtInvPayment2.Size = New System.Drawing.Size(79, 20)
        Me.txtInvPayment2.Text = "txtInvPayment2"
        Me.txtInvPayment.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtInvPayment.Location = New System.Drawing.Point(106, 436)
        Me.txtInvPayment.Size = New System.Drawing.Size(79, 20)
        Me.txtInvPayment.Text = "txtInvPayment"
        Me.InvTimer1.Interval = 500
        Me.InvTimNewButton.Interval = 500
        Me.fraRegister.Controls.Add(Me.btnRegister)
        Me.fraRegister.Controls.Add(Me.lblSerialInstructions)
        Me.fraRegister.Controls.Add(Me.txtRegistrationCode)
        Me.fraRegister.Controls.Add(Me.lblSerial)
        Me.fraRegister.Location = New System.Drawing.Point(4, 68)
        Me.fraRegister.Size = New System.Drawing.Size(232, 147)
        Me.fraRegister.Visible = False
        Me.btnRegister.Location = New System.Drawing.Point(81, 112)
        Me.btnRegister.Size = New System.Drawing.Size(72, 21)
        Me.btnRegister.Text = "OK"
        Me.lblSerialInstructions.Location = New System.Drawing.Point(27, 17)
        Me.lblSerialInstructions.Size = New System.Drawing.Size(183, 18)
        Me.lblSerialInstructions.Text = "Your Serial No Is:"
        Me.txtRegistrationCode.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtRegistrationCode.Location = New System.Drawing.Point(6, 80)
        Me.txtRegistrationCode.Size = New System.Drawing.Size(221, 20)
        Me.txtRegistrationCode.Text = "< Please enter Registration code here >"
        Me.lblSerial.Location = New System.Drawing.Point(72, 50)
        Me.lblSerial.Size = New System.Drawing.Size(88, 19)
        Me.lblSerial.Text = "00000000"
        Me.fraInvestChart.Controls.Add(Me.picInvestChart)
        Me.fraInvestChart.Location = New System.Drawing.Point(4, 68)
        Me.fraInvestChart.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestChart.Visible = False
        Me.picInvestChart.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestAmort.Controls.Add(Me.lstInvestAmort)
        Me.fraInvestAmort.Location = New System.Drawing.Point(4, 68)
        Me.fraInvestAmort.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestAmort.Visible = False
        Me.lstInvestAmort.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstInvestAmort.Size = New System.Drawing.Size(231, 147)
        Me.lstInvestAmort.View = System.Windows.Forms.View.Details
        Me.fraInvestGraph.Controls.Add(Me.picInvestGraph)
        Me.fraInvestGraph.Location = New System.Drawing.Point(4, 68)
        Me.fraInvestGraph.Size = New System.Drawing.Size(232, 147)
        Me.fraInvestGraph.Visible = False
        Me.picInvestGraph.Location = New System.Drawing.Point(-1, -13)
        Me.picInvestGraph.Size = New System.Drawing.Size(240, 180)
        Me.fraMemory.Controls.Add(Me.lstMemory7)
        Me.fraMemory.Controls.Add(Me.lstMemory6)
        Me.fraMemory.Controls.Add(Me.lstMemory5)
        Me.fraMemory.Controls.Add(Me.lstMemory4)
        Me.fraMemory.Controls.Add(Me.lstMemory3)
        Me.fraMemory.Controls.Add(Me.lstMemory2)
        Me.fraMemory.Controls.Add(Me.lstMemory1)
        Me.fraMemory.Controls.Add(Me.picMemory)
        Me.fraMemory.Location = New System.Drawing.Point(4, 68)
        Me.fraMemory.Size = New System.Drawing.Size(232, 147)
        Me.fraMemory.Visible = False
        Me.lstMemory7.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory7.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory7.View = System.Windows.Forms.View.Details
        Me.lstMemory7.Visible = False
        Me.lstMemory6.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory6.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory6.View = System.Windows.Forms.View.Details
        Me.lstMemory6.Visible = False
        Me.lstMemory5.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory5.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory5.View = System.Windows.Forms.View.Details
        Me.lstMemory5.Visible = False
        Me.lstMemory4.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory4.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory4.View = System.Windows.Forms.View.Details
        Me.lstMemory4.Visible = False
        Me.lstMemory3.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory3.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory3.View = System.Windows.Forms.View.Details
        Me.lstMemory3.Visible = False
        Me.lstMemory2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory2.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory2.View = System.Windows.Forms.View.Details
        Me.lstMemory2.Visible = False
        Me.lstMemory1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMemory1.Location = New System.Drawing.Point(1, 0)
        Me.lstMemory1.Size = New System.Drawing.Size(231, 147)
        Me.lstMemory1.View = System.Windows.Forms.View.Details
        Me.lstMemory1.Visible = False
        Me.picMemory.Size = New System.Drawing.Size(240, 180)
        Me.ClientSize = New System.Drawing.Size(240, 522)
        Me.Controls.Add(Me.fraGraph)
        Me.Controls.Add(Me.fraMemory)
        Me.Controls.Add(Me.fraInvestAmort)
        Me.Controls.Add(Me.fraInvestGraph)
        Me.Controls.Add(Me.fraLoanAmort)
        Me.Controls.Add(Me.fraInvestChart)
        Me.Controls.Add(Me.fraChart)
        Me.Controls.Add(Me.fraRegister)
        Me.Controls.Add(Me.fraHelp)
        Me.Controls.Add(Me.txtInvAmount)
        Me.Controls.Add(Me.txtInvPayment2)
        Me.Controls.Add(Me.txtInvPayment)
        Me.Controls.Add(Me.fraInvestKeypad)
        Me.Controls.Add(Me.fraInvestParams)
        Me.Controls.Add(Me.fraLoanParameters)
        Me.Controls.Add(Me.txtFinAmount)
        Me.Controls.Add(Me.txtFinPayment2)
        Me.Controls.Add(Me.txtFinPayment)
        Me.Controls.Add(Me.fraFinCalc)
        Me.Controls.Add(Me.picFinFunctions)
        Me.Controls.Add(Me.fraFinKeypad)
        Me.Controls.Add(Me.fraProgressBar)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.txtPayment2)
        Me.Controls.Add(Me.txtPayment)
        Me.Controls.Add(Me.picMain)
        Me.Controls.Add(Me.picToolbar)
        Me.Controls.Add(Me.picType)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Easy Finance"
    End Sub

End Class
