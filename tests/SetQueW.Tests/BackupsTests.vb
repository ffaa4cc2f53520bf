Imports System.Data.SQLite

Public Class BackupsTests
    ''' <summary>
    ''' Reads the whole backup table fresh on each call; Fill opens and closes the connection
    ''' itself, so the Using only disposes it.
    ''' </summary>
    Private Shared Function BackupRows() As DataTable
        Dim rows As New DataTable
        Using cnn As New SQLiteConnection("Data Source=C:\SierraDocs\SQBackups.db")
            Call New SQLiteDataAdapter("SELECT id, order_date, date, sistema, file FROM backup", cnn).Fill(rows)
        End Using
        Return rows
    End Function

    <Fact>
    Public Sub BackupRowKeepsDateSystemAndFileUntilDeleted()
        Drive()
        Create_BKdb()
        ' Year, month and day 26, 12 and 14 are expected back joined as order_date "261214".
        myr = "26" : mmo = "12" : mda = "14"
        bkOrder7zFile = {55, 122, 0, 255}
        Save_db_orderBk()
        Dim row As DataRow = BackupRows().Rows.Cast(Of DataRow).Single()
        Assert.Equal("261214", row("order_date"))
        Assert.Equal("SetQueW", row("sistema"))
        Assert.Equal(bkOrder7zFile, CType(row("file"), Byte()))
        ' The date column holds the moment of the save, checked to within a minute either way.
        Assert.InRange(CDate(row("date")), Date.Now.AddMinutes(-1), Date.Now.AddMinutes(1))
        Delete_db_OrderBK(row("id").ToString())
        Assert.Equal(0, BackupRows().Rows.Count)
    End Sub
End Class
