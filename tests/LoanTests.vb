Public Class LoanTests

    ' The y of the amount, rate, term and payment rows on the loan's parameter panel.
    Private Shared ReadOnly Rows As Integer() = {35, 64, 93, 122}

    Friend Shared Function StartLoan() As FormDriver
        Dim driver As New FormDriver()
        driver.Click("picType", 40, 10)
        Return driver
    End Function

    ' Picks each row that has a value (Nothing for the one to work out), keys it in, then GO.
    Friend Shared Sub Go(ByVal driver As FormDriver, ParamArray values() As String)
        For row As Integer = 0 To 3
            If values(row) Is Nothing Then Continue For
            driver.Click("picReduceLoanParams", 170, Rows(row))
            driver.Keys("picMain", 5, 167, values(row))
        Next
        driver.Click("picMain", 200, 196)
    End Sub

    Private Shared Function Panel(ByVal driver As FormDriver) As String
        Return String.Join(" ", {"strLblAmount", "strLblRate", "strLblTerm", "strLblPAYMENT"}.Select(Function(name) CStr(driver.Value(name))))
    End Function

    Private Shared Sub PressNew(ByVal driver As FormDriver)
        driver.Click("picMain", 150, 196)
    End Sub

    <Fact>
    Public Sub GoWorksOutEachUnknownAndFillsOneTableRowAMonth()
        Using driver As FormDriver = StartLoan()
            Dim table As ListView = driver.Control(Of ListView)("lstAmort")
            Go(driver, "100000", "6", "360", Nothing)
            Assert.Equal("100000.00 6.00 360 599.55", Panel(driver))
            Assert.Equal(360, table.Items.Count)
            Assert.Equal({"1", "599.55", "99.55", "500.00"}, table.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(cell) cell.Text))
            Assert.Empty(driver.Messages)

            PressNew(driver)
            Go(driver, Nothing, "6", "360", "599.55")
            Assert.Equal("99999.91 6.00 360 599.55", Panel(driver))

            PressNew(driver)
            Go(driver, "100000", Nothing, "360", "599.55")
            Assert.Equal("100000.00 6.00 360 599.55", Panel(driver))

            PressNew(driver)
            Go(driver, "100000", "6", Nothing, "599.55")
            Assert.Equal("100000.00 6.00 360 599.55", Panel(driver))
            Assert.Equal(360, table.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FractionalTermIsCutToWholeMonthsAndThePaymentRecomputed()
        Using driver As FormDriver = StartLoan()
            Go(driver, "1000", "12", Nothing, "100")
            Assert.Equal("1000.00 12.00 10 105.58", Panel(driver))
            Assert.Equal(10, driver.Control(Of ListView)("lstAmort").Items.Count)
            Assert.Equal("Auto adjust.", driver.Messages.Single().Split(":"c)(0))
        End Using
    End Sub

    <Fact>
    Public Sub ImpossibleLoanShowsInvalidDataAndResetsThePanel()
        Using driver As FormDriver = StartLoan()
            Go(driver, "100000", "6", "0", Nothing)
            Assert.Equal("Invalid data.", driver.Messages.Single().Split(":"c)(0))
            Assert.Equal("AMOUNT RATE TERM PAYMENT", Panel(driver))
        End Using
    End Sub

    <Fact>
    Public Sub KeypadWorksLeftToRightAndRefusesDivisionByZero()
        Using driver As FormDriver = StartLoan()
            driver.Click("picReduceLoanParams", 170, Rows(0))
            driver.Keys("picMain", 5, 167, "2+3*4=")
            Assert.Equal("20.00", driver.Value("strLblAmount"))
            Assert.Empty(driver.Messages)

            driver.Keys("picMain", 5, 167, "C5/0=")
            Assert.Equal("EasyFinance: Cannot divide by zero !", driver.Messages.Single())
            Assert.Equal("0.00", driver.Value("strLblAmount"))
        End Using
    End Sub

    <Fact>
    Public Sub NewClearsThePanel()
        Using driver As FormDriver = StartLoan()
            Go(driver, "100000", "6", "360", Nothing)
            PressNew(driver)
            Assert.Equal("AMOUNT RATE TERM PAYMENT", Panel(driver))
        End Using
    End Sub

End Class
