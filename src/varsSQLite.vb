' Keeps a local SQLite database of run records. Create_db builds the folder, the file, four tables
' and the late-added cardex columns, and must run before the save routines, because they assume
' the tables exist. Those routines each open their own short-lived connection and insert one kind
' of row. Callers pass data through public module fields: they set the folio fields and proceso
' before Save_db_SetQue, which returns the new setque id, and they fill recCardex before
' Save_db_recCardex. Errors are shown in a message box, written to the log table or silently
' dropped, depending on the routine.
Imports System.Data.SQLite
Imports System.IO

Module varsSQLite

    ''' <summary>
    ''' Create_db writes each statement it runs here, so after a call this holds the last SQL text
    ''' it set.
    ''' </summary>
    Public str_sql As String

    Public dbpath As String = System.Windows.Forms.Application.StartupPath
    ''' <summary>
    ''' An absolute path; Create_db creates its folder and the file if they are missing.
    ''' </summary>
    Public dbFile As String = "C:\SierraDocs\SQ.db"

    ''' <summary>
    ''' Built once at module initialization from dbFile's starting value. A later change to dbFile
    ''' reaches Create_db, which rebuilds its own string, but not the save routines that read this
    ''' field.
    ''' </summary>
    Private ReadOnly connectionString As String = "Data Source=" & dbFile & ";Version=3;New=False;Compress=True;"
    Private ReadOnly connection As New SQLiteConnection

    ''' <summary>
    ''' Set by Save_db_SetQue to the new setque row id, or to 0 when the insert fails.
    ''' </summary>
    Public idOrderDate As Integer
    ''' <summary>
    ''' Save_db_SetQue reads the folio fields. It left-pads the ini, fin and SNC values to six
    ''' digits and stores fols_i, fols_f and folMod unchanged.
    ''' </summary>
    Public folIni_i As String
    Public folFin_i As String
    Public fols_i As String
    Public folMod As String
    Public folSNC_i As String
    Public folSNC_f As String
    Public folIni_f As String
    Public folFin_f As String
    Public fols_f As String
    Public proceso As String
    ''' <summary>
    ''' Each entry is one comma-separated line: reg, folio_ant, folio_nuevo, terminal, rec.
    ''' Save_db_recCardex consumes the list.
    ''' </summary>
    Public recCardex As New List(Of String)
    Public setque_proc As Integer

    Public Sub Create_db()
        Dim cnn As New SQLiteConnection
        Dim cmd As New SQLiteCommand
        Dim dbTable As DataTable

        ' CreateDirectory does nothing when the folder already exists, so the call can repeat on
        ' every start.
        IO.Directory.CreateDirectory("C:\SierraDocs")

        If Not File.Exists(dbFile) Then
            ' The file is created only when missing, so an existing database and its data are
            ' kept.
            SQLiteConnection.CreateFile(dbFile)
        End If

        Try
            cnn.ConnectionString = "Data Source=" & dbFile & ";Version=3;New=False;Compress=True;"

            cnn.Open()

            cmd.Connection = cnn
            str_sql = "CREATE TABLE IF NOT EXISTS [setque]([id] INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, [fecha] DATETIME default (datetime('now','localtime')), [fecha_bk] VARCHAR(6), [folio_ini] VARCHAR(6), [folio_fin] VARCHAR(6), [folios] VARCHAR(6), [folios_mod] VARCHAR(6), [folios_snc_i] VARCHAR(6), [folios_snc_f] VARCHAR(6))"
            ' IF NOT EXISTS leaves an existing setque with whatever layout it already has. Only
            ' cardex gets missing columns added further down.
            str_sql = "CREATE TABLE IF NOT EXISTS [setque]([id] INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, [fecha] DATETIME DEFAULT (DATETIME ('now', 'localtime')), 
                        [fecha_bk] VARCHAR(6), [folio_ini_i] VARCHAR(6), [folio_fin_i] VARCHAR(6), [folios_i] VARCHAR(6), [folio_snc_i] VARCHAR(6), 
                        [folio_ini_f] VARCHAR(6), [folio_fin_f] VARCHAR(6), [folios_f] VARCHAR(6), [folio_snc_f] VARCHAR(6), [folios_mod] VARCHAR(6), [proceso] VARCHAR(1))"
            cmd.CommandText = str_sql
            cmd.ExecuteNonQuery()

            str_sql = "CREATE TABLE IF NOT EXISTS [cardex]([id] VARCHAR(8), [reg] VARCHAR(5), [folio_ant] VARCHAR(6), [folio_nuevo] VARCHAR(6))"
            cmd.CommandText = str_sql
            cmd.ExecuteNonQuery()

            str_sql = "CREATE TABLE IF NOT EXISTS [cardex_email]([id] INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, [fecha] DATETIME DEFAULT (DATETIME ('now', 'localtime')), [sendto] VARCHAR(100), [setque_proc] INTEGER, [status] VARCHAR(1))"
            cmd.CommandText = str_sql
            cmd.ExecuteNonQuery()

            str_sql = "CREATE TABLE IF NOT EXISTS [log]([id] Integer PRIMARY KEY AUTOINCREMENT NOT NULL,[fecha] DateTime DEFAULT (DATETIME ('now', 'localtime')),[opcion] VARCHAR(10),[descripcion] VARCHAR(35565))"
            cmd.CommandText = str_sql
            cmd.ExecuteNonQuery()

            ' One snapshot of all columns is read before any ALTER. The two checks look for
            ' different columns, so the one snapshot serves both.
            dbTable = cnn.GetSchema("Columns")

            ' Adding a column only when it is absent keeps reruns from failing with a
            ' duplicate-column error. Rows that already exist get NULL in the new column.
            If dbTable.Select("COLUMN_NAME = 'terminal' AND TABLE_NAME = 'cardex'").Length = 0 Then
                str_sql = "ALTER TABLE cardex ADD COLUMN [terminal] VARCHAR(3);"
                cmd.CommandText = str_sql
                cmd.ExecuteNonQuery()
            End If

            If dbTable.Select("COLUMN_NAME = 'rec' AND TABLE_NAME = 'cardex'").Length = 0 Then
                str_sql = "ALTER TABLE cardex ADD COLUMN [rec] VARCHAR(512);"
                cmd.CommandText = str_sql
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' Any failure skips the remaining statements. The error goes to the user, not to the
            ' log table.
            MsgBox("Error while inserting record on table..." & ex.Message & "Insert Records")
        Finally
            cnn.Close()
        End Try

        ' Runs after the connection is closed, whether or not the statements above succeeded.
        Create_BKdb()

    End Sub

    ''' <summary>
    ''' Reads the module fields set beforehand. On any error it returns 0.
    ''' </summary>
    Public Function Save_db_SetQue(ordDate As String) As Integer
        ' Resetting first means a failure before ExecuteScalar returns 0, not the id from an
        ' earlier call.
        idOrderDate = 0
        Try

            Dim connString As String = connectionString

            Using connection As New SQLiteConnection(connString)
                connection.Open()

                Dim cmd As New SQLiteCommand(connection)
                ' The batch ends with SELECT LAST_INSERT_ROWID() on the same connection, so
                ' ExecuteScalar yields the id of the row just inserted.
                cmd.CommandText = "INSERT INTO setque (fecha_bk, folio_ini_i, folio_fin_i, folios_i, folio_snc_i, folio_ini_f, folio_fin_f, folios_f, folio_snc_f, folios_mod, proceso) 
                                VALUES (@fecha_bk, @folio_ini_i, @folio_fin_i, @folios_i, @folios_snc_i, @folio_ini_f, @folio_fin_f, @folios_f, @folio_snc_f, @folios_mod, @proceso); 
                                SELECT LAST_INSERT_ROWID()"

                cmd.Parameters.Add("@fecha_bk", DbType.String)
                cmd.Parameters("@fecha_bk").Value = ordDate
                cmd.Parameters.Add("@folio_ini_i", DbType.String)
                ' Example: "45" becomes "000045", and a value of six or more characters is left as
                ' is. A field still Nothing throws here, and the function returns 0.
                cmd.Parameters("@folio_ini_i").Value = folIni_i.PadLeft(6, "0")
                cmd.Parameters.Add("@folio_fin_i", DbType.String)
                cmd.Parameters("@folio_fin_i").Value = folFin_i.PadLeft(6, "0")
                cmd.Parameters.Add("@folios_i", DbType.String)
                cmd.Parameters("@folios_i").Value = fols_i
                cmd.Parameters.Add("@folios_snc_i", DbType.String)
                cmd.Parameters("@folios_snc_i").Value = folSNC_i.PadLeft(6, "0")
                cmd.Parameters.Add("@folio_ini_f", DbType.String)
                cmd.Parameters("@folio_ini_f").Value = folIni_f.PadLeft(6, "0")
                cmd.Parameters.Add("@folio_fin_f", DbType.String)
                cmd.Parameters("@folio_fin_f").Value = folFin_f.PadLeft(6, "0")
                cmd.Parameters.Add("@folios_f", DbType.String)
                cmd.Parameters("@folios_f").Value = fols_f
                cmd.Parameters.Add("@folio_snc_f", DbType.String)
                cmd.Parameters("@folio_snc_f").Value = folSNC_f.PadLeft(6, "0")
                cmd.Parameters.Add("@folios_mod", DbType.String)
                cmd.Parameters("@folios_mod").Value = folMod
                cmd.Parameters.Add("@proceso", DbType.String)
                cmd.Parameters("@proceso").Value = proceso
                ' The rowid comes back as a 64-bit integer; CInt narrows it to the Integer return
                ' value.
                idOrderDate = CInt(cmd.ExecuteScalar())
                connection.Close()

            End Using
        Catch ex As Exception
        End Try
        Return idOrderDate
    End Function

    ''' <summary>
    ''' Writes one cardex row per recCardex entry, each tagged with intID.
    ''' </summary>
    Public Sub Save_db_recCardex(intID As Integer)
        Try

            Dim connString As String = connectionString

            Using connection As New SQLiteConnection(connString)
                connection.Open()

                ' All rows share one transaction. If any insert throws, nothing is committed and
                ' the error goes to the log, so either every row is saved or none is. An empty
                ' list commits no rows.
                Using tx = connection.BeginTransaction()
                    For Each cx_row In recCardex
                        Dim reg As String
                        Dim folioAnt As String
                        Dim folioNuevo As String
                        Dim terminal As String
                        Dim rec As String

                        Try
                            ' Each field is cut from the entry by splitting on commas. Example:
                            ' "12,000045,000046" gives reg "12", folioAnt "000045" and folioNuevo
                            ' "000046".
                            reg = cx_row.Split(",")(0)
                        Catch ex As Exception
                            reg = 0
                        End Try

                        Try
                            folioAnt = cx_row.Split(",")(1)
                        Catch ex As Exception
                            folioAnt = 0
                        End Try

                        Try
                            folioNuevo = cx_row.Split(",")(2)
                        Catch ex As Exception
                            folioNuevo = 0
                        End Try

                        Try
                            terminal = cx_row.Split(",")(3)
                        Catch ex As Exception
                            ' A missing field throws an index error and gets 0, which is stored as
                            ' the text "0". In the example above, terminal and rec both become
                            ' "0".
                            terminal = 0
                        End Try

                        Try
                            ' Only the fifth piece is kept, so a comma inside rec cuts it short
                            ' and everything after it is dropped.
                            rec = cx_row.Split(",")(4)
                        Catch ex As Exception
                            rec = 0
                        End Try

                        Dim cmd As New SQLiteCommand(connection)
                        cmd.CommandText = "INSERT INTO cardex (id, reg, folio_ant, folio_nuevo, terminal, rec) VALUES (@id, @reg, @folio_ant, @folio_nuevo, @terminal, @rec)"
                        ' intID goes into cardex.id, which is declared VARCHAR(8).
                        cmd.Parameters.AddWithValue("@id", intID)
                        cmd.Parameters.AddWithValue("@reg", reg)
                        cmd.Parameters.AddWithValue("@folio_ant", folioAnt)
                        cmd.Parameters.AddWithValue("@folio_nuevo", folioNuevo)
                        cmd.Parameters.AddWithValue("@terminal", terminal)
                        cmd.Parameters.AddWithValue("@rec", rec)
                        cmd.ExecuteNonQuery()

                    Next

                    tx.Commit()
                End Using

                connection.Close()

            End Using
        Catch ex As Exception
            ' By the time this runs, the Using blocks have already rolled back the transaction and
            ' closed the connection. The log entry is then written on a separate connection under
            ' the current proceso.
            Save_db_log(proceso, "Cardex no grabado: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one cardex_email row; fecha takes the table default of local time. Errors are
    ''' ignored, so the caller cannot tell whether the row was saved.
    ''' </summary>
    Public Sub Save_db_emailCardex(sendto As String, intID As Integer, status As String)
        Try

            Dim connString As String = connectionString

            Using connection As New SQLiteConnection(connString)
                connection.Open()

                Dim cmd As New SQLiteCommand(connection)
                cmd.CommandText = "INSERT INTO cardex_email (sendto, setque_proc, status) VALUES (@sendto, @setque_proc, @status)"

                cmd.Parameters.Add("@sendto", DbType.String)
                cmd.Parameters("@sendto").Value = sendto
                cmd.Parameters.Add("@setque_proc", DbType.Int32)
                cmd.Parameters("@setque_proc").Value = intID
                cmd.Parameters.Add("@status", DbType.String)
                cmd.Parameters("@status").Value = status
                cmd.ExecuteNonQuery()
                connection.Close()

            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one log row stamped with local time. Errors are swallowed, so calling this from a
    ''' Catch block cannot raise a second exception.
    ''' </summary>
    Public Sub Save_db_log(opcion As String, descripcion As String)
        Try

            Dim connString As String = connectionString

            Using connection As New SQLiteConnection(connString)
                connection.Open()

                Dim cmd As New SQLiteCommand(connection)
                cmd.CommandText = "INSERT INTO log (opcion, descripcion) VALUES (@opcion, @descripcion)"

                cmd.Parameters.Add("@opcion", DbType.String)
                cmd.Parameters("@opcion").Value = opcion
                cmd.Parameters.Add("@descripcion", DbType.String)
                cmd.Parameters("@descripcion").Value = descripcion
                cmd.ExecuteNonQuery()
                connection.Close()

            End Using
        Catch ex As Exception
        End Try
    End Sub

End Module
