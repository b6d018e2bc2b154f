Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class ToolbarMemoryTests

    ' The x of the parameters, table, chart, graph, help and power keys on the toolbar.
    Private Const Params As Integer = 20, Amort As Integer = 60, Chart As Integer = 100, Graph As Integer = 140, Help As Integer = 180, Power As Integer = 220

    ''' <summary>
    ''' Both helpers are used only for their Start, Go and PressNew steps, which drive one shared
    ''' form.
    ''' </summary>
    Private ReadOnly Loan As New LoanTests(), Invest As New InvestTests()

    ' The control that a user sees in the middle of the frames' area.
    Private Shared Function Shown(ByVal driver As FormDriver) As Control
        ' Skipping invisible children returns the frame now on top at that point, so the tests can
        ' compare it by reference with the expected frame.
        Return driver.Form.GetChildAtPoint(New Point(120, 140), GetChildAtPointSkip.Invisible)
    End Function

    ' The picture's pixels as ARGB values, row by row.
    Private Shared Function Pixels(ByVal picture As Image) As Integer()
        Dim bitmap As Bitmap = CType(picture, Bitmap)
        ' Locking as 32bpp ARGB converts any source format, so each copied Integer is one pixel
        ' and Width times Height values cover the whole picture.
        Dim data As BitmapData = bitmap.LockBits(New Rectangle(Point.Empty, bitmap.Size), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim values(bitmap.Width * bitmap.Height - 1) As Integer
        Marshal.Copy(data.Scan0, values, 0, values.Length)
        bitmap.UnlockBits(data)
        Return values
    End Function

    ' Whether the shown picture holds the stored one where that is opaque (it is drawn over the last).
    Private Shared Function SamePicture(ByVal shown As Image, ByVal stored As Image) As Boolean
        Dim shownPixels As Integer() = Pixels(shown), storedPixels As Integer() = Pixels(stored)
        For x As Integer = 0 To stored.Width - 1
            For y As Integer = 0 To stored.Height - 1
                ' Each array is indexed by its own picture's width, so the shown picture may be
                ' wider than the stored one as long as it covers it.
                Dim pixel As Integer = storedPixels(y * stored.Width + x)
                ' Only fully opaque stored pixels must match; a stored pixel with alpha 128, for
                ' example, never fails the test.
                If Color.FromArgb(pixel).A = 255 AndAlso shownPixels(y * shown.Width + x) <> pixel Then Return False
            Next
        Next
        Return True
    End Function

    ' The picture that memory slot 0 to 6 keeps of its Params, Chart or Graph view.
    Private Shared Function Stored(ByVal driver As FormDriver, ByVal view As String, ByVal slot As Integer) As Image
        ' Value looks a member up by the built name, so view "Graph" reads
        ' objDisplayBitmap_GraphMemoryObject, an array of bitmaps indexed by slot.
        Return CType(driver.Value("objDisplayBitmap_" & view & "MemoryObject"), Bitmap())(slot)
    End Function

    ' Whether the picture holds a bar, in the green that the graph fills its payment bars with.
    Friend Shared Function HasBars(ByVal picture As Image) As Boolean
        ' The match is exact, so a green that differs by one in any channel does not count as a
        ' bar.
        Return Pixels(picture).Contains(Color.FromArgb(0, 215, 0).ToArgb())
    End Function

    <Fact>
    Public Sub ToolbarKeysShowEachFrameOfTheMode()
        Using driver As FormDriver = Loan.Start()
            Loan.Go(driver, "100000", "6", "360", Nothing)
            ' Clearing after the loan run keeps its messages out of the final check that both
            ' modes ran silently.
            driver.Messages.Clear()
            ' An x of 120 on the type bar picks the investment mode, the same value used as its
            ' Type below; 40 picks the loan mode.
            driver.Click("picType", 120, 10)
            Invest.Go(driver, "100", "6", "12", Nothing)
            Invest.PressNew(driver)
            For Each mode In {New With {.Type = 40, .Frames = {"fraLoanParameters", "fraLoanAmort", "fraChart", "fraGraph"}, .Help = "Visual Loan Analyser"},
                              New With {.Type = 120, .Frames = {"fraInvestParams", "fraInvestAmort", "fraInvestChart", "fraInvestGraph"}, .Help = "Visual Investment Analyser"}}
                driver.Click("picType", mode.Type, 10)
                For key As Integer = 0 To 3
                    ' Key index 0 to 3 pairs each toolbar x with the frame at the same index in
                    ' mode.Frames.
                    driver.Click("picToolbar", {Params, Amort, Chart, Graph}(key), 18)
                    Assert.Same(driver.Control(Of Control)(mode.Frames(key)), Shown(driver))
                Next
                ' Index 3 is the graph frame, whose first child must be a picture box showing
                ' green bars in both modes.
                Assert.True(HasBars(CType(driver.Control(Of Control)(mode.Frames(3)).Controls(0), PictureBox).Image))
                driver.Click("picToolbar", Help, 18)
                Assert.Same(driver.Control(Of Control)("fraHelp"), Shown(driver))
                Assert.StartsWith(mode.Help, driver.Control(Of TextBox)("txtHelp").Text)
            Next
            Assert.Empty(driver.Messages)
            ' The loan's graph still shows the loan's graph, as stored in the first memory.
            Assert.True(SamePicture(driver.Control(Of PictureBox)("picGraph").Image, Stored(driver, "Graph", 0)))
        End Using
    End Sub

    <Fact>
    Public Sub EachGoIsStoredAsAMemoryToShowInEveryView()
        Using driver As FormDriver = Loan.Start()
            ' Two runs fill the first two memories, so only the first two memory menu items become
            ' enabled.
            Loan.Go(driver, "100000", "6", "360", Nothing)
            driver.Click("picType", 120, 10)
            Invest.Go(driver, "100", "6", "12", Nothing)
            Assert.Equal({True, True, False}, {"mnuMemory1", "mnuMemory2", "mnuMemory3"}.Select(Function(item) driver.Control(Of MenuItem)(item).Enabled))

            Dim memory As Control = driver.Control(Of Control)("fraMemory")
            driver.Menu("mnuMemory1")
            driver.Click("picToolbar", Amort, 18)
            ' With a memory chosen, the table key shows the memory frame instead of the mode's own
            ' table frame.
            Assert.Same(memory, Shown(driver))
            Dim list As ListView = driver.Control(Of ListView)("lstMemory1")
            Assert.True(list.Visible)
            ' The loan memory keeps one row per payment of the 360-month loan; the investment
            ' memory below keeps 12.
            Assert.Equal(360, list.Items.Count)
            Assert.NotEmpty(list.Columns)
            driver.Menu("mnuMemory2")
            list = driver.Control(Of ListView)("lstMemory2")
            Assert.True(list.Visible)
            Assert.Equal(12, list.Items.Count)
            Assert.NotEmpty(list.Columns)

            ' The same image object is checked after each view change, so every view of a memory
            ' draws into picMemory's current image.
            Dim picture As Image = driver.Control(Of PictureBox)("picMemory").Image
            driver.Click("picToolbar", Chart, 18)
            Assert.False(list.Visible)
            Assert.True(SamePicture(picture, Stored(driver, "Chart", 1)))
            driver.Menu("mnuMemory1")
            Assert.True(SamePicture(picture, Stored(driver, "Chart", 0)))
            driver.Click("picToolbar", Graph, 18)
            Assert.True(SamePicture(picture, Stored(driver, "Graph", 0)))
            ' Slots 0 and 1 hold different graphs, so the previous check cannot pass by chance.
            Assert.False(SamePicture(picture, Stored(driver, "Graph", 1)))
            driver.Click("picToolbar", Params, 18)
            Assert.True(SamePicture(picture, Stored(driver, "Params", 0)))

            driver.Click("picToolbar", Help, 18)
            ' Help shown while a memory is chosen reports a message whose part before the first
            ' colon is Memorized.
            Assert.Equal("Memorized.", driver.Messages.Last().Split(":"c)(0))

            driver.Menu("mnuCurrent")
            ' Returning to the current work shows the investment parameters, since the investment
            ' mode was the last one chosen.
            Assert.Same(driver.Control(Of Control)("fraInvestParams"), Shown(driver))
            driver.Menu("mnuClear")
            ' Clearing the memories disables their menu items again.
            Assert.False(driver.Control(Of MenuItem)("mnuMemory1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PowerKeyClosesTheProgram()
        Using driver As New FormDriver()
            driver.Click("picToolbar", Power, 18)
            ' A hidden form after the power key is what counts as the program closing.
            Assert.False(driver.Form.Visible)
        End Using
    End Sub

End Class
