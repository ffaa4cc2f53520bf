Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' The backups database: each row keeps one original order file, 7z-packed, under the sale date
''' it belongs to and the system that stored it.
''' </summary>
Module varsOrderBKSQLite

    Public dbFileBK As String = "C:\SierraDocs\SQBackups.db"
    ''' <summary>
    ''' This program's name for its rows; "SQLiteBackups" would list every system's rows.
    ''' </summary>
    Public sistema As String = "SetQueW"
    Public bkOrder7zFile() As Byte

    Private ReadOnly connectionStringBK As String = "Data Source=" & dbFileBK & ";Version=3;New=False;Compress=True;"

    Public Sub Create_BKdb()
        IO.Directory.CreateDirectory("C:\SierraDocs")
        If Not File.Exists(dbFileBK) Then
            SQLiteConnection.CreateFile(dbFileBK)
        End If
        Try
            Using cnn As New SQLiteConnection(connectionStringBK)
                cnn.Open()
                Dim cmd As New SQLiteCommand(cnn)
                ' order_date is yymmdd; date is the local time of the backup.
                cmd.CommandText = "CREATE TABLE IF NOT EXISTS [backup]([id] INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, [order_date] VARCHAR(6), [date] DATETIME DEFAULT (DATETIME ('now', 'localtime')), [sistema] VARCHAR(30), [file] BLOB)"
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox("Error while creating table backup..." & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores bkOrder7zFile for the order date myr &amp; mmo &amp; mda.
    ''' </summary>
    Public Sub Save_db_orderBk()
        Try
            Using connection As New SQLiteConnection(connectionStringBK)
                connection.Open()
                Dim cmd As New SQLiteCommand(connection)
                cmd.CommandText = "INSERT INTO backup (order_date, sistema, file) VALUES (@order_date, @sistema, @file)"
                cmd.Parameters.AddWithValue("@order_date", myr & mmo & mda)
                cmd.Parameters.AddWithValue("@sistema", sistema)
                cmd.Parameters.Add("@file", DbType.Binary).Value = bkOrder7zFile
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Delete_db_OrderBK(id As String)
        Try
            Using connection As New SQLiteConnection(connectionStringBK)
                connection.Open()
                Dim cmd As New SQLiteCommand("DELETE FROM backup WHERE id = @id", connection)
                cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

End Module
