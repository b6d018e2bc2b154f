Imports System.IO
Imports Mono.Data.Sqlite

Public Class StartTests

    ''' <summary>
    ''' Opens the database file named by FormDriver.DatabaseFile in the given folder and joins each
    ''' owner row's serial number and registered flag with a bar, so that a row compares as one
    ''' string.
    ''' </summary>
    Private Shared Function OwnerRows(ByVal folder As String) As List(Of String)
        Dim rows As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(folder, FormDriver.DatabaseFile))
            connection.Open()
            Using command As New SqliteCommand("SELECT SerialNo, IsRegistered1 FROM owner", connection), reader = command.ExecuteReader()
                While reader.Read()
                    rows.Add(reader.GetString(0) & "|" & reader.GetString(1))
                End While
            End Using
        End Using
        Return rows
    End Function

    <Fact>
    Public Sub FirstRunCreatesTheDatabaseAndALaterRunReusesIt()
        Dim folder As String
        Using first As New FormDriver()
            folder = first.Folder
            Assert.Empty(first.Messages)
            Assert.True(first.Form.Visible)
        End Using
        Dim rows As List(Of String) = OwnerRows(folder)
        Assert.Single(rows)
        ' Digits, a bar, then exactly False: the first run must write one unregistered owner with
        ' a numeric serial.
        Assert.Matches("^\d+\|False$", rows(0))

        ' Handing over the first run's folder makes this run find the existing file, and the later
        ' comparison shows it neither added nor changed the owner row.
        Using second As New FormDriver(folder)
            Assert.Empty(second.Messages)
        End Using
        Assert.Equal(rows, OwnerRows(folder))
    End Sub

End Class
