Imports System.Drawing

''' <summary>
''' The loan and investment analysers are two copies of one design: a panel of four rows, a keypad
''' with NEW and GO, and a table. The tests here run on each; LoanTests and InvestTests say where
''' its parts are and test its own answers.
''' </summary>
Public MustInherit Class AnalyserTests

    ' The y of the panel's four rows, top to bottom.
    Private Shared ReadOnly RowY As Integer() = {35, 64, 93, 122}

    Protected MustOverride ReadOnly Property TypeX As Integer
    Protected MustOverride ReadOnly Property Panel As String
    Protected MustOverride ReadOnly Property Keypad As String
    Protected MustOverride ReadOnly Property KeypadCorner As Point
    ' The form's fields that hold the four rows' values, top to bottom, and their captions.
    Protected MustOverride ReadOnly Property Labels As String()
    Protected MustOverride ReadOnly Property Captions As String
    Protected MustOverride ReadOnly Property Table As String
    ' Values for the four rows whose unknown can't be worked out.
    Protected MustOverride ReadOnly Property Unsolvable As String()

    Friend Function Start() As FormDriver
        Dim driver As New FormDriver()
        driver.Click("picType", TypeX, 10)
        Return driver
    End Function

    ' Picks each row that has a value (Nothing for the one to work out), keys it in, then GO.
    Friend Sub Go(ByVal driver As FormDriver, ParamArray values() As String)
        For row As Integer = 0 To 3
            If values(row) Is Nothing Then Continue For
            driver.Click(Panel, 170, RowY(row))
            driver.Keys(Keypad, KeypadCorner.X, KeypadCorner.Y, values(row))
        Next
        driver.Click(Keypad, KeypadCorner.X + 195, KeypadCorner.Y + 29)
    End Sub

    Protected Function Shown(ByVal driver As FormDriver) As String
        Return String.Join(" ", Labels.Select(Function(name) CStr(driver.Value(name))))
    End Function

    Protected Function TableRows(ByVal driver As FormDriver) As Integer
        Return driver.Control(Of ListView)(Table).Items.Count
    End Function

    Friend Sub PressNew(ByVal driver As FormDriver)
        driver.Click(Keypad, KeypadCorner.X + 140, KeypadCorner.Y + 29)
    End Sub

    <Fact>
    Public Sub ImpossibleValuesShowInvalidDataAndResetThePanel()
        Using driver As FormDriver = Start()
            Go(driver, "100", "6", "0", Nothing)
            Assert.Equal("Invalid data.", driver.Messages.Single().Split(":"c)(0))
            Assert.Equal(Captions, Shown(driver))

            ' An unknown that can't be worked out doesn't take the last good run's answer.
            Go(driver, "100", "6", "12", Nothing)
            PressNew(driver)
            Go(driver, Unsolvable)
            Assert.Equal("Invalid data.", driver.Messages(1).Split(":"c)(0))
            Assert.Equal(Captions, Shown(driver))
        End Using
    End Sub

    <Fact>
    Public Sub KeypadWorksLeftToRightAndRefusesDivisionByZero()
        Using driver As FormDriver = Start()
            driver.Click(Panel, 170, RowY(0))
            driver.Keys(Keypad, KeypadCorner.X, KeypadCorner.Y, "2+3*4=")
            Assert.Equal("20.00", driver.Value(Labels(0)))
            Assert.Empty(driver.Messages)

            driver.Keys(Keypad, KeypadCorner.X, KeypadCorner.Y, "C5/0=")
            Assert.Equal("EasyFinance: Cannot divide by zero !", driver.Messages.Single())
            Assert.Equal("0.00", driver.Value(Labels(0)))
        End Using
    End Sub

    <Fact>
    Public Sub NewClearsThePanel()
        Using driver As FormDriver = Start()
            Go(driver, "100", "6", "12", Nothing)
            PressNew(driver)
            Assert.Equal(Captions, Shown(driver))
            ' GO is drawn back, red, at its place on the keypad.
            Dim keypadPicture As Bitmap = CType(driver.Control(Of PictureBox)(Keypad).Image, Bitmap)
            Dim goRed As Bitmap = CType(driver.Value("PERSISTENT_BITMAP_GoRed"), Bitmap)
            Assert.Equal(goRed.GetPixel(5, 9), keypadPicture.GetPixel(KeypadCorner.X + 173, KeypadCorner.Y + 29))
        End Using
    End Sub

End Class
