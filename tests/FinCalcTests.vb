''' <summary>
''' Drives the financial-calculator screen of Form1 by clicks alone, through FormDriver.
''' StartFinCalc clicks the type strip at x 200 to open it, and Pick clicks a function's cell on
''' picFinFunctions. Calculate clicks each listed row of picFinCalc, keys that row's value on
''' picFinKeypad, presses the calculate key and reads the result from the form's strFinCalcBalance
''' field. Expected answers are six-decimal strings, so they check the form's formatting as well as
''' its arithmetic. Within a test, later calls build on what earlier ones left on the form: the
''' function picked, its kept values, the values list and the timing flag.
''' </summary>
Public Class FinCalcTests

    ' The top-left corner of each function's cell on the function strip.
    Private Shared ReadOnly Cells As New Dictionary(Of String, Drawing.Point) From {
        {"DDB", New Drawing.Point(5, 5)}, {"FV", New Drawing.Point(38, 5)}, {"IPMT", New Drawing.Point(71, 5)},
        {"IRR", New Drawing.Point(105, 5)}, {"MIRR", New Drawing.Point(137, 5)}, {"NPER", New Drawing.Point(170, 5)},
        {"PPMT", New Drawing.Point(203, 5)}, {"NPV", New Drawing.Point(5, 19)}, {"PMT", New Drawing.Point(38, 19)},
        {"PV", New Drawing.Point(71, 19)}, {"RATE", New Drawing.Point(137, 19)}, {"SLN", New Drawing.Point(170, 19)},
        {"SYD", New Drawing.Point(203, 19)}}

    ' The second keypad row's keys after + - * / C =.
    Private Const PlusMinus As Integer = 6, ClearList As Integer = 7, AddValue As Integer = 8, BegEnd As Integer = 9, Calc As Integer = 10

    Private Shared Function StartFinCalc() As FormDriver
        Dim driver As New FormDriver()
        driver.Click("picType", 200, 10)
        Return driver
    End Function

    Private Shared Sub Pick(ByVal driver As FormDriver, ByVal name As String)
        ' Cells holds top-left corners, and the offsets move the click inside the cell, so PMT at
        ' (38, 19) is clicked at (48, 25).
        driver.Click("picFinFunctions", Cells(name).X + 10, Cells(name).Y + 6)
    End Sub

    Private Shared Sub Press(ByVal driver As FormDriver, ByVal key As Integer)
        ' The function keys come after + - * / C = on the second keypad row, at the 21-pixel pitch
        ' that FormDriver.Keys uses. y 29 is the centre of that row when the keypad starts at 0,
        ' 0, and Calc, index 10, is clicked at x 219.
        driver.Click("picFinKeypad", 21 * key + 9, 29)
    End Sub

    ' Each step is "row=value" (a leading "-" keyed as +/- after the digits) or "V+".
    Private Shared Function Calculate(ByVal driver As FormDriver, ByVal name As String, ParamArray steps() As String) As String
        Pick(driver, name)
        For Each [step] As String In steps
            If [step] = "V+" Then
                Press(driver, AddValue)
                Continue For
            End If
            ' Rows are 18 pixels apart from y 23, so row 1 is clicked at y 23 and row 3 at y 59.
            Dim row As Integer = CInt([step].Split("="c)(0))
            Dim value As String = [step].Split("="c)(1)
            driver.Click("picFinCalc", 170, 23 + 18 * (row - 1))
            ' The minus is stripped because Keys would send it to the subtract key, so "3=-100"
            ' keys 100 on row 3 and then presses +/-.
            driver.Keys("picFinKeypad", 0, 0, value.TrimStart("-"c))
            If value.StartsWith("-") Then Press(driver, PlusMinus)
        Next
        Press(driver, Calc)
        Return CStr(driver.Value("strFinCalcBalance"))
    End Function

    <Fact>
    Public Sub EachFunctionGivesItsKnownAnswer()
        Using driver As FormDriver = StartFinCalc()
            ' DDB takes 2/5 of the 1000 cost in period 1, giving 400. SLN gives (1000 - 100) / 5 =
            ' 180, and SYD gives 900 × 5/15 = 300.
            Assert.Equal("400.000000", Calculate(driver, "DDB", "1=1000", "2=100", "3=5", "4=1"))
            ' FV: 100 paid for 12 periods at 0.005 grows to 100 × (1.005^12 - 1) / 0.005 ≈
            ' 1233.556. IPMT's first-period interest is 100000 × 0.005 = 500, negative because it
            ' is paid out.
            Assert.Equal("1233.556237", Calculate(driver, "FV", "1=0.005", "2=12", "3=-100"))
            Assert.Equal("-500.000000", Calculate(driver, "IPMT", "1=0.005", "2=1", "3=360", "4=100000"))
            ' For list functions, each row-1 value goes into the list with V+, so IRR here gets
            ' the four flows -1000, 300, 400 and 500.
            Assert.Equal("0.088963", Calculate(driver, "IRR", "1=-1000", "V+", "1=300", "V+", "1=400", "V+", "1=500", "V+"))
            ' MIRR compounds the positive flows at the row-3 rate: 300 × 1.12² + 400 × 1.12 + 500
            ' = 1324.32, and (1324.32 / 1000)^(1/3) - 1 ≈ 0.098157.
            Assert.Equal("0.098157", Calculate(driver, "MIRR", "1=0.1", "3=0.12", "2=-1000", "V+", "2=300", "V+", "2=400", "V+", "2=500", "V+"))
            Assert.Equal("10.588644", Calculate(driver, "NPER", "1=0.01", "2=-100", "3=1000"))
            Assert.Equal("-99.550525", Calculate(driver, "PPMT", "1=0.005", "2=1", "3=360", "4=100000"))
            ' NPV discounts the first value as well: -1000/1.1 + 300/1.1² + 400/1.1³ + 500/1.1⁴ ≈
            ' -19.124.
            Assert.Equal("-19.124377", Calculate(driver, "NPV", "1=0.1", "2=-1000", "V+", "2=300", "V+", "2=400", "V+", "2=500", "V+"))
            Assert.Equal("-599.550525", Calculate(driver, "PMT", "1=0.005", "2=360", "3=100000"))
            Assert.Equal("947.130453", Calculate(driver, "PV", "1=0.01", "2=10", "3=-100"))
            Assert.Equal("0.019630", Calculate(driver, "RATE", "1=10", "2=-100", "3=900"))
            Assert.Equal("180.000000", Calculate(driver, "SLN", "1=1000", "2=100", "3=5"))
            Assert.Equal("300.000000", Calculate(driver, "SYD", "1=1000", "2=100", "3=5", "4=1"))
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BegEndChangesTheTimingAndIsCoveredWhereAFunctionTakesNone()
        Using driver As FormDriver = StartFinCalc()
            Assert.Equal("1233.556237", Calculate(driver, "FV", "1=0.005", "2=12", "3=-100"))
            ' Beg/End moves the payments to the start of each period, so Calc on the kept FV
            ' values gives 1233.556237 × 1.005 = 1239.724018.
            Press(driver, BegEnd)
            Press(driver, Calc)
            Assert.Equal("1239.724018", driver.Value("strFinCalcBalance"))

            ' SYD takes no timing, so a panel covers the Beg/End key. FormDriver.Click sends the
            ' press to that panel, and flgType reads "Blank" afterwards.
            Pick(driver, "SYD")
            Assert.True(driver.Control(Of Panel)("fraFinHideBegEnd").Visible)
            Press(driver, BegEnd)
            Assert.Equal("Blank", driver.Value("flgType"))
        End Using
    End Sub

    <Fact>
    Public Sub AddValueCountsTheListAndClearListEmptiesIt()
        Using driver As FormDriver = StartFinCalc()
            Calculate(driver, "NPV", "1=0.1", "2=-1000", "V+", "2=300", "V+")
            ' lblV2 shows how many values the list holds, one per V+.
            Dim count As Label = driver.Control(Of Label)("lblV2")
            Assert.Equal("(2)", count.Text)
            Press(driver, ClearList)
            Assert.Equal("(0)", count.Text)
            ' With the list emptied, NPV works out to zero.
            Press(driver, Calc)
            Assert.Equal("0.000000", driver.Value("strFinCalcBalance"))
        End Using
    End Sub

    <Fact>
    Public Sub ValuesAreKeptPerFunction()
        Using driver As FormDriver = StartFinCalc()
            Calculate(driver, "PMT", "1=0.005", "2=360", "3=100000")
            ' Only row 1 of SLN is keyed. Picking PMT again must bring back PMT's three values and
            ' result, not SLN's.
            Calculate(driver, "SLN", "1=1000")
            Pick(driver, "PMT")
            Assert.Equal({"0.005000", "360.000000", "100000.000000", "-599.550525"},
                         {"strLblVariable1", "strLblVariable2", "strLblVariable3", "strFinCalcBalance"}.Select(Function(name) CStr(driver.Value(name))))
        End Using
    End Sub

    <Fact>
    Public Sub HelpIconsShowTheirRowsHelpAndEmptyRowsIgnoreClicks()
        Using driver As FormDriver = StartFinCalc()
            Pick(driver, "SLN")
            ' x 222 is row 1's help icon, which opens a message with that row's help.
            driver.Click("picFinCalc", 222, 24)
            Assert.Equal("Variable Help.: Cost: Specifies the initial cost of the asset. ", driver.Messages.Single())

            ' SLN has three rows. Row 3 (y 59) gets selected, but the click on row 4 (y 77) is
            ' ignored, so Box_Selected stays 3, and row 4's help icon at y 78 shows no message.
            driver.Click("picFinCalc", 170, 23 + 18 * 2)
            driver.Click("picFinCalc", 170, 23 + 18 * 3)
            driver.Click("picFinCalc", 222, 78)
            Assert.Equal(3, driver.Value("Box_Selected"))
            Assert.Single(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub KeypadWorksOutArithmeticAndChangesTheSign()
        Using driver As FormDriver = StartFinCalc()
            driver.Keys("picFinKeypad", 0, 0, "2*0.5=")
            Assert.Equal("1.000000", driver.Value("strLblVariable1"))
            Press(driver, PlusMinus)
            Assert.Equal("-1.000000", driver.Value("strLblVariable1"))

            ' Where the decimal point is a comma, a lone point takes no sign and the entry goes on.
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                driver.Keys("picFinKeypad", 0, 0, "C.")
                Press(driver, PlusMinus)
                driver.Keys("picFinKeypad", 0, 0, "5")
                Assert.Equal("0,500000", driver.Value("strLblVariable1"))
            Finally
                ' Restoring the culture keeps de-DE from carrying over into later tests on this
                ' thread, whose expected strings use a point.
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AFunctionThatFailsShowsItsErrorAndNoResult()
        Using driver As FormDriver = StartFinCalc()
            Assert.Equal("0.019630", Calculate(driver, "RATE", "1=10", "2=-100", "3=900"))
            ' Only row 2 changes, so the 10 and 900 kept from the first call remain. With payment
            ' and present value both positive no rate exists, so an error message appears and the
            ' result is zero.
            Assert.Equal("0.000000", Calculate(driver, "RATE", "2=100"))
            Assert.Contains("Calculate_Result:", driver.Messages.Single())
        End Using
    End Sub

End Class
