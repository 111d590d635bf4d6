' STAND-IN for Insertar_PC.exe, the tool that records this machine in Configuraciones.mdb: it writes
' the table configuraciones (SQLite, as the OleDb stand-in reads it) beside itself with one row,
' the machine name as disco_numero and the processor count as procesador.
Imports System.IO
Imports Mono.Data.Sqlite

Module Insertar_PC
    Sub Main()
        ' The program starts this tool by a Windows path ("<folder>\Insertar_PC.exe"); read "\" as a separator.
        Dim ubicacion As String = Reflection.Assembly.GetExecutingAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
        Dim archivo As String = Path.Combine(Path.GetDirectoryName(ubicacion), "Configuraciones.mdb")
        Using con As New SqliteConnection("Data Source=" & archivo & ";Version=3")
            con.Open()
            Using cmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS configuraciones (disco_numero text, procesador text); " &
                                           "DELETE FROM configuraciones; INSERT INTO configuraciones VALUES (@disco, @procesador)", con)
                cmd.Parameters.AddWithValue("@disco", Environment.MachineName)
                cmd.Parameters.AddWithValue("@procesador", Environment.ProcessorCount.ToString())
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
