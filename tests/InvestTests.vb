Public Class InvestTests

    ' The y of the payment, rate, term and amount rows on the investment panel.
    Private Shared ReadOnly Rows As Integer() = {35, 64, 93, 122}

    Friend Shared Function StartInvest() As FormDriver
        Dim driver As New FormDriver()
        driver.Click("picType", 120, 10)
        Return driver
    End Function

    ' Picks each row that has a value (Nothing for the one to work out), keys it in, then GO.
    Friend Shared Sub Go(ByVal driver As FormDriver, ParamArray values() As String)
        For row As Integer = 0 To 3
            If values(row) Is Nothing Then Continue For
            driver.Click("picReduceInvestParams", 170, Rows(row))
            driver.Keys("picInvestKeypad", 0, 0, values(row))
        Next
        driver.Click("picInvestKeypad", 200, 29)
    End Sub

    Private Shared Function Panel(ByVal driver As FormDriver) As String
        Return String.Join(" ", {"strLblInvestPayment", "strLblInvestRate", "strLblInvestTerm", "strLblInvestAmount"}.Select(Function(name) CStr(driver.Value(name))))
    End Function

    Private Shared Sub PressNew(ByVal driver As FormDriver)
        driver.Click("picInvestKeypad", 140, 29)
    End Sub

    <Fact>
    Public Sub GoWorksOutEachUnknownAndFillsOneTableRowAMonth()
        Using driver As FormDriver = StartInvest()
            Dim table As ListView = driver.Control(Of ListView)("lstInvestAmort")
            Go(driver, "100", "6", "12", Nothing)
            Assert.Equal("100.00 6.00 12 1233.56", Panel(driver))
            Assert.Equal(12, table.Items.Count)
            Assert.Empty(driver.Messages)

            PressNew(driver)
            Go(driver, "100", Nothing, "12", "1233.56")
            Assert.Equal("100.00 6.00 12 1233.56", Panel(driver))

            PressNew(driver)
            Go(driver, Nothing, "6", "12", "1233.56")
            Assert.Equal("100.00 6.00 12 1233.56", Panel(driver))

            PressNew(driver)
            Go(driver, "100", "6", Nothing, "1233.56")
            Assert.Equal("12", driver.Value("strLblInvestTerm"))
            Assert.Equal(12, table.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ImpossibleInvestmentShowsInvalidDataAndResetsThePanel()
        Using driver As FormDriver = StartInvest()
            Go(driver, "100", "6", "0", Nothing)
            Assert.Equal("Invalid data.", driver.Messages.Single().Split(":"c)(0))
            Assert.Equal("PAYMENT RATE TERM AMOUNT", Panel(driver))
        End Using
    End Sub

    <Fact>
    Public Sub KeypadWorksLeftToRightAndRefusesDivisionByZero()
        Using driver As FormDriver = StartInvest()
            driver.Click("picReduceInvestParams", 170, Rows(0))
            driver.Keys("picInvestKeypad", 0, 0, "2+3*4=")
            Assert.Equal("20.00", driver.Value("strLblInvestPayment"))
            Assert.Empty(driver.Messages)

            driver.Keys("picInvestKeypad", 0, 0, "C5/0=")
            Assert.Equal("EasyFinance: Cannot divide by zero !", driver.Messages.Single())
            Assert.Equal("0.00", driver.Value("strLblInvestPayment"))
        End Using
    End Sub

    <Fact>
    Public Sub NewClearsThePanel()
        Using driver As FormDriver = StartInvest()
            Go(driver, "100", "6", "12", Nothing)
            PressNew(driver)
            Assert.Equal("PAYMENT RATE TERM AMOUNT", Panel(driver))
        End Using
    End Sub

End Class
