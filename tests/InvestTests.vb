Imports System.Drawing

Public Class InvestTests
    Inherits AnalyserTests

    ''' <summary>
    ''' x 120 on picType opens the investment analyser.
    ''' </summary>
    Protected Overrides ReadOnly Property TypeX As Integer = 120
    Protected Overrides ReadOnly Property Panel As String = "picReduceInvestParams"
    Protected Overrides ReadOnly Property Keypad As String = "picInvestKeypad"
    ''' <summary>
    ''' This keypad starts at the picture's corner, so GO is clicked at (195, 29) and NEW at (140,
    ''' 29).
    ''' </summary>
    Protected Overrides ReadOnly Property KeypadCorner As Point = New Point(0, 0)
    Protected Overrides ReadOnly Property Labels As String() = {"strLblInvestPayment", "strLblInvestRate", "strLblInvestTerm", "strLblInvestAmount"}
    Protected Overrides ReadOnly Property Captions As String = "PAYMENT RATE TERM AMOUNT"
    Protected Overrides ReadOnly Property Table As String = "lstInvestAmort"
    ''' <summary>
    ''' Twelve payments of 100 come to 1200, so reaching 100000000 would take an extreme rate, and
    ''' the shared test expects "Invalid data." for it.
    ''' </summary>
    Protected Overrides ReadOnly Property Unsolvable As String() = {"100", Nothing, "12", "100000000"}

    <Fact>
    Public Sub GoWorksOutEachUnknownAndFillsOneTableRowAMonth()
        Using driver As FormDriver = Start()
            Go(driver, "100", "6", "12", Nothing)
            ' 100 a month at 6% a year (0.5% a month) for 12 months grows to 1233.56, the FV
            ' figure in FinCalcTests.
            Assert.Equal("100.00 6.00 12 1233.56", Shown(driver))
            Assert.Equal(12, TableRows(driver))
            Assert.Empty(driver.Messages)

            PressNew(driver)
            ' Working back from the rounded 1233.56 still gives 6.00 to two places.
            Go(driver, "100", Nothing, "12", "1233.56")
            Assert.Equal("100.00 6.00 12 1233.56", Shown(driver))

            PressNew(driver)
            Go(driver, Nothing, "6", "12", "1233.56")
            Assert.Equal("100.00 6.00 12 1233.56", Shown(driver))

            PressNew(driver)
            Go(driver, "100", "6", Nothing, "1233.56")
            Assert.Equal("12", driver.Value("strLblInvestTerm"))
            Assert.Equal(12, TableRows(driver))
        End Using
    End Sub

End Class
