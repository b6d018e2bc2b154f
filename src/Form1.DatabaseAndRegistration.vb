Imports System.Data.SqlServerCe
Imports System.Data.Common
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Maps a two-digit year string to four digits: "80" to "99" become 1980 to 1999, and "00" to
    ''' "29" become 2000 to 2029. Any other input is returned unchanged, so "05" gives "2005", while
    ''' "45", "" or "2005" come back as given. The result is returned as Object because no return
    ''' type is declared.
    ''' </summary>
    Private Function Get4DigitDate(ByVal strYear As String)
        Select Case strYear
            Case "80"
                strYear = "1980"
            Case "81"
                strYear = "1981"
            Case "82"
                strYear = "1982"
            Case "83"
                strYear = "1983"
            Case "84"
                strYear = "1984"
            Case "85"
                strYear = "1985"
            Case "86"
                strYear = "1986"
            Case "87"
                strYear = "1987"
            Case "88"
                strYear = "1988"
            Case "89"
                strYear = "1989"
            Case "90"
                strYear = "1990"
            Case "91"
                strYear = "1991"
            Case "92"
                strYear = "1992"
            Case "93"
                strYear = "1993"
            Case "94"
                strYear = "1994"
            Case "95"
                strYear = "1995"
            Case "96"
                strYear = "1996"
            Case "97"
                strYear = "1997"
            Case "98"
                strYear = "1998"
            Case "99"
                strYear = "1999"
            Case "00"
                strYear = "2000"
            Case "01"
                strYear = "2001"
            Case "02"
                strYear = "2002"
            Case "03"
                strYear = "2003"
            Case "04"
                strYear = "2004"
            Case "05"
                strYear = "2005"
            Case "06"
                strYear = "2006"
            Case "07"
                strYear = "2007"
            Case "08"
                strYear = "2008"
            Case "09"
                strYear = "2009"
            Case "10"
                strYear = "2010"
            Case "11"
                strYear = "2011"
            Case "12"
                strYear = "2012"
            Case "13"
                strYear = "2013"
            Case "14"
                strYear = "2014"
            Case "15"
                strYear = "2015"
            Case "16"
                strYear = "2016"
            Case "17"
                strYear = "2017"
            Case "18"
                strYear = "2018"
            Case "19"
                strYear = "2019"
            Case "20"
                strYear = "2020"
            Case "21"
                strYear = "2021"
            Case "22"
                strYear = "2022"
            Case "23"
                strYear = "2023"
            Case "24"
                strYear = "2024"
            Case "25"
                strYear = "2025"
            Case "26"
                strYear = "2026"
            Case "27"
                strYear = "2027"
            Case "28"
                strYear = "2028"
            Case "29"
                strYear = "2029"
        End Select
        Return (strYear)
    End Function

    ''' <summary>
    ''' Runs one non-query statement on the shared connection cn, which the caller must already have
    ''' opened and must close afterwards. Errors are shown in a message box with the SQL appended
    ''' and are not rethrown, so the caller carries on with its next statement.
    ''' </summary>
    Private Sub ExecuteSQLCommand(ByVal strSQL As String)
        Dim cmd As SqlCeCommand
        cmd = New SqlCeCommand
        Try
            cmd.CommandText = strSQL
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch sqlDBE As SqlCeException
            MsgBox("ExecuteSQLCommand:Database failure occured: " & sqlDBE.Message & " is invalid." & strSQL)
        Catch Ex As Exception
            MsgBox("ExecuteSQLCommand:The following Error occured: " & Ex.Message & "." & strSQL)
        End Try
        ' The command is disposed after the Try block, so this runs whether or not the statement
        ' failed.
        cmd.Dispose()
    End Sub

    Private Sub Initialise_Database()
        ' The database is built and seeded only when the file is missing. An existing file is left
        ' untouched, and flgDatabaseDidntExist keeps its prior value.
        Try
            ' the first time program is used a database needs to be created locally.
            If IO.File.Exists("\my documents\EasyFin.sdf") = False Then
                flgDatabaseDidntExist = True
                Dim strConnectionString = "data source =\my documents\EasyFin.sdf ;SSCE:Database Password=EF"
                Dim sqlEng = New SqlCeEngine()
                sqlEng.LocalConnectionString = strConnectionString
                sqlEng.CreateDatabase()
                ' The open must follow CreateDatabase because the file has to exist first, and the
                ' ExecuteSQLCommand calls below depend on cn being open.
                cn.Open()

                ' Both tables use identity keys that start at 100 and step by 1.
                ExecuteSQLCommand("CREATE TABLE currentid ( C_ID int IDENTITY (100,1) Primary Key, ThisID int)")
                ExecuteSQLCommand("CREATE TABLE owner ( O_ID int IDENTITY (100,1) Primary Key, SerialNo nvarchar(30), DateInstalled nvarchar(30), IsRegistered1 nvarchar(30), IsRegistered2 nvarchar(30), F4 nvarchar(30), F5 nvarchar(30), F6 nvarchar(30), F7 nvarchar(30), F8 nvarchar(30), F9 nvarchar(30), flgDisableEasyFinanceAsTrialExpired nvarchar(30))")

                sqlEng.Dispose()
                sqlEng = Nothing
                ' The serial joins decimal strings, each computed before it is concatenated. For
                ' example, year 2024, second 5, month 3 and day 10 give 14, 5, (3*37) Mod 15 = 6,
                ' the three characters from position 2 of 38270 ("827"), and 10. That yields
                ' "145682710", so the length varies with the date.
                Dim strSerial = Year(Now) Mod 30 & Second(Now) & Month(Now) * 37 Mod 15 & Mid(DateAndTime.Day(Now) * 3827, 2, 3) & DateAndTime.Day(Now())
                sTemp = ConvertDateToDBFormat(DateValue(Now))
                ' The last nine characters of the formatted date are cut off here. Is_Registered
                ' trims the same way, so the stored and current dates stay comparable.
                sTemp = Mid(sTemp, 1, Len(sTemp) - 9)
                ' This seeds the single owner row that Is_Registered reads, with both registration
                ' flags set to the text 'False'.
                ExecuteSQLCommand("INSERT INTO owner(SerialNo,DateInstalled,IsRegistered1,IsRegistered2,F4,F5,F6,F7,F8,F9,flgDisableEasyFinanceAsTrialExpired) VALUES ('" & strSerial & "','" & sTemp & "','False','False','4','5','6','7','8','9','10')")
                cn.Close()

            End If
        Catch sqlDBE As SqlCeException
            MsgBox("Database failure occured: " & sqlDBE.Message & " is invalid")
        Catch Ex As Exception
            MsgBox("The following Error occured: " & Ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The caller must have opened cn, since this method does not open it. It reuses the form-level
    ''' cmd and dtr. If there are several owner rows, the values of the last one read are used.
    ''' </summary>
    Private Sub Is_Registered()
        cmd = New SqlCeCommand("SELECT * FROM owner", cn)
        dtr = cmd.ExecuteReader()
        Dim nDiff As Integer
        Dim nDays As Integer
        Dim custCode, custCode1, custCode2 As String

        ' return a single value from a database 
        While (dtr.Read() = True)
            custCode = dtr("DateInstalled")
            custCode1 = dtr("IsRegistered1")
            custCode2 = dtr("SerialNo")
        End While
        dtr.Close()
        cmd.Dispose()

        ' The text "True" in IsRegistered1, or the full-version flag, skips the trial check and
        ' its drawing.
        If custCode1 = "True" Or flgFULL_VERSION_NO_REG_REQUIRED = True Then
            flgPoQuickIsRegistered = True
        Else
            sTemp = ConvertDateToDBFormat(DateValue(Now))
            sTemp = Mid(sTemp, 1, Len(sTemp) - 9)
            ' The elapsed days are clamped so that any value above 7 becomes 7. A negative value,
            ' where today is before the install date, also becomes 7, so either case marks the
            ' trial as expired.
            nDays = DateDiff(DateInterval.Day, CDate(custCode), CDate(sTemp))
            If nDays > 7 Then
                nDays = 7
            End If
            If nDays < 0 Then
                nDays = 7
            End If
            If nDays = 7 Then
                flgDisableEasyFinanceAsTrialExpired = True
            End If
            ' The bar width scales the days to 130 pixels. For example, 3 days gives 130*3/7 =
            ' 55.7, which CInt rounds to 56, and 7 days fills all 130. The -50 offsets move the
            ' bar, its frame and its 0 and 7 labels up by 50 pixels.
            nDiff = CInt(130 * (nDays / 7))
            objDisplay_MainObject.FillRectangle(BrownBrush, 51, 155 - 50, nDiff, 7)
            objDisplay_MainObject.DrawLine(BlackPen, 52, 155 - 50, 180, 155 - 50)
            objDisplay_MainObject.DrawLine(BlackPen, 181, 156 - 50, 181, 161 - 50)
            objDisplay_MainObject.DrawLine(BlackPen, 180, 162 - 50, 52, 162 - 50)
            objDisplay_MainObject.DrawLine(BlackPen, 51, 161 - 50, 51, 156 - 50)
            objDisplay_MainObject.DrawString("0", GeneralFont7, BlackBrush, 43, 154 - 50)
            objDisplay_MainObject.DrawString("7", GeneralFont7, BlackBrush, 186, 154 - 50)

            ' These lines draw a second outlined box with a green fill and a REGISTER label inside
            ' its frame.
            objDisplay_MainObject.DrawLine(BlackPen, 88, 122, 146, 122)
            objDisplay_MainObject.DrawLine(BlackPen, 147, 123, 147, 136)
            objDisplay_MainObject.DrawLine(BlackPen, 146, 137, 88, 137)
            objDisplay_MainObject.DrawLine(BlackPen, 87, 136, 87, 123)
            objDisplay_MainObject.FillRectangle(StatementGreenBrush, 89, 186 - 62, 57, 12)
            objDisplay_MainObject.DrawString("REGISTER", GeneralFont7, BlackBrush, 93, 187 - 62)


        End If

    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim strBatchNo As String
        strBatchNo = "EF" + Hex(CInt(Mid((Me.lblSerial.Text), 2, 4))) + Hex(CInt(Mid((Me.lblSerial.Text), 5, 2))) + "V" + Hex(CInt(Mid((Me.lblSerial.Text), 1, 6)))

        ' The match ignores case and trailing spaces.
        If RTrim(LCase(txtRegistrationCode.Text)) = RTrim(LCase("EF973HK")) Then

            objDisplay_MainObject.DrawImage(WELCOME_BITMAP, 4, 11)
            Me.picMain.Image = Me.objDisplayBitmap_MainObject
            flgPoQuickIsRegistered = True
            flgDisableEasyFinanceAsTrialExpired = False
            ' The connection is opened only around the update, because ExecuteSQLCommand needs it
            ' open. The UPDATE has no WHERE clause, so it marks every owner row, and Is_Registered
            ' then finds "True" on the next run.
            cn.Open()
            SQL1 = "UPDATE owner SET IsRegistered1 = 'True'"
            ExecuteSQLCommand(SQL1)
            cn.Close()
            MsgBox("Thank you for registering EasyFinance.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Registration")
        Else
            MsgBox("This is not a valid registration code. Registration of EasyFinance failed.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Registration.")
        End If
        ' The registration frame is hidden on both success and failure.
        fraRegister.Visible = False
    End Sub


    Private Sub txtRegistrationCode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegistrationCode.GotFocus
        ' Only the exact placeholder prompt, ignoring trailing spaces, is cleared, so text the
        ' user has typed is kept when the box regains focus.
        If RTrim(txtRegistrationCode.Text) = "< Please enter Registration code here >" Then
            txtRegistrationCode.Text = ""
        End If
    End Sub

End Class
