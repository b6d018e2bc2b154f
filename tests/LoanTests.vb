Imports System.Drawing

Public Class LoanTests
    Inherits AnalyserTests

    ''' <summary>
    ''' x 40 on picType opens the loan analyser.
    ''' </summary>
    Protected Overrides ReadOnly Property TypeX As Integer = 40
    Protected Overrides ReadOnly Property Panel As String = "picReduceLoanParams"
    Protected Overrides ReadOnly Property Keypad As String = "picMain"
    ''' <summary>
    ''' This keypad sits inside picMain at (5, 167), so GO is clicked at (200, 196) and NEW at (145,
    ''' 196).
    ''' </summary>
    Protected Overrides ReadOnly Property KeypadCorner As Point = New Point(5, 167)
    Protected Overrides ReadOnly Property Labels As String() = {"strLblAmount", "strLblRate", "strLblTerm", "strLblPAYMENT"}
    Protected Overrides ReadOnly Property Captions As String = "AMOUNT RATE TERM PAYMENT"
    Protected Overrides ReadOnly Property Table As String = "lstAmort"
    ''' <summary>
    ''' At 6%, the 100000 accrues 500 of interest a month, more than the 100 payment, so no term
    ''' repays it.
    ''' </summary>
    Protected Overrides ReadOnly Property Unsolvable As String() = {"100000", "6", Nothing, "100"}

    <Fact>
    Public Sub GoWorksOutEachUnknownAndFillsOneTableRowAMonth()
        Using driver As FormDriver = Start()
            Go(driver, "100000", "6", "360", Nothing)
            Assert.Equal("100000.00 6.00 360 599.55", Shown(driver))
            Assert.Equal(360, TableRows(driver))
            ' The columns are month, payment, principal and interest. In month 1 the interest is
            ' 100000 × 0.005 = 500.00, leaving 599.55 - 500.00 = 99.55 of principal.
            Dim first As ListViewItem = driver.Control(Of ListView)(Table).Items(0)
            Assert.Equal({"1", "599.55", "99.55", "500.00"}, first.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(cell) cell.Text))
            Assert.Empty(driver.Messages)

            PressNew(driver)
            Go(driver, Nothing, "6", "360", "599.55")
            ' The amount is worked back from the payment rounded to cents, so it comes to 99999.91
            ' rather than 100000.00.
            Assert.Equal("99999.91 6.00 360 599.55", Shown(driver))

            PressNew(driver)
            Go(driver, "100000", Nothing, "360", "599.55")
            Assert.Equal("100000.00 6.00 360 599.55", Shown(driver))

            PressNew(driver)
            Go(driver, "100000", "6", Nothing, "599.55")
            Assert.Equal("100000.00 6.00 360 599.55", Shown(driver))
            Assert.Equal(360, TableRows(driver))
        End Using
    End Sub

    <Fact>
    Public Sub FractionalTermIsCutToWholeMonthsAndThePaymentRecomputed()
        Using driver As FormDriver = Start()
            ' At 1% a month, 100 a month repays 1000 in about 10.59 months (the NPER figure in
            ' FinCalcTests). The term is cut to 10 and the payment raised to 105.58 so that ten
            ' payments clear the loan, with an "Auto adjust." message.
            Go(driver, "1000", "12", Nothing, "100")
            Assert.Equal("1000.00 12.00 10 105.58", Shown(driver))
            Assert.Equal(10, TableRows(driver))
            Assert.Equal("Auto adjust.", driver.Messages.Single().Split(":"c)(0))
        End Using
    End Sub

    <Fact>
    Public Sub OneMonthLoanDrawsItsBar()
        Using driver As FormDriver = Start()
            Go(driver, "1000", "12", "1", Nothing)
            ' A term of 1 leaves a single month to draw on picGraph, and HasBars checks that its
            ' image still has bars.
            Assert.True(ToolbarMemoryTests.HasBars(driver.Control(Of PictureBox)("picGraph").Image))
        End Using
    End Sub

End Class
