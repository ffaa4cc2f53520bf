Imports System.Data.SQLite

Public Class StartTests
    ''' <summary>
    ''' Lists the table names a SQLite file holds, read from sqlite_master.
    ''' </summary>
    Private Shared Function Tables(dbPath As String) As List(Of String)
        Using cnn As New SQLiteConnection("Data Source=" & dbPath)
            cnn.Open()
            Dim cmd As New SQLiteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", cnn)
            Dim names As New List(Of String)
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    names.Add(reader.GetString(0))
                End While
            End Using
            Return names
        End Using
    End Function

    <Fact>
    Public Sub StartCreatesSettingsDatabasesAndVersion()
        Drive()
        InChild(Sub()
                    ' A new instance, not the default one; showing it writes NQue.dat and creates
                    ' both databases, which the runner checks after the child exits.
                    Dim frm As New FrmSetQue
                    frm.Show()
                    Assert.Equal(5, File.ReadAllLines("C:\POS\NQue.dat").Length)
                    ' The version label is "v1.0." followed by five digits.
                    Assert.Matches("^v1\.0\.\d{5}", frm.LblVer.Text)
                    Assert.Equal("Lee Order1.que", frm.BtnLeeOrd.Text)
                    frm.Close()
                End Sub)
        ' Superset passes if SQ.db holds at least these four tables, whatever else it holds.
        Assert.Superset(New HashSet(Of String)({"setque", "cardex", "cardex_email", "log"}), New HashSet(Of String)(Tables("C:\SierraDocs\SQ.db")))
        Assert.Contains("backup", Tables("C:\SierraDocs\SQBackups.db"))
    End Sub

    <Fact>
    Public Sub VersionLabelDoubleClickShowsVersionAndBuildDate()
        Drive()
        InChild(Sub()
                    Dim frm As New FrmSetQue
                    frm.Show()
                    ' Raises the label's protected OnDoubleClick; the message shows the version,
                    ' then the build date and time in 12-hour form.
                    DoubleClick(frm.LblVer)
                    Assert.Matches("v1\.0\.\d{5}\s+\d{4}/\d\d/\d\d \d\d:\d\d:\d\d [AP]M", Messages.Last())
                End Sub)
    End Sub
End Class
