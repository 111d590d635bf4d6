' STAND-IN for System.Data.OleDb with the Jet 4.0 engine (.mdb files) and for SQL Server reached
' through the SQLNCLI11/SQLOLEDB providers. Mono has no OleDb and this machine has neither Jet nor
' SQL Server, so every connection opens a SQLite file through Mono.Data.Sqlite:
' - Jet: "Data Source=...\X.mdb" opens the SQLite file X.mdb (the password is not checked).
' - SQL Server: "Database=X" opens the SQLite file X, looked for in the folder named by the
'   environment variable CONTROLGASTOS_SQLSERVER_DIR (default: the application folder); a full
'   path is used as it is. The Server named in the string is never contacted.
' The Jet and T-SQL pieces the program sends are turned into SQLite: #M/d/yyyy# literals and quoted
' date texts become one stored form (yyyy-MM-dd HH:mm:ss) read back as Date, [names] and [T].col in
' UPDATE, GETDATE(), and unnamed expression columns take Jet's ExprNNNN names. Positional ?
' parameters are bound in the order they are added.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbException
        Inherits DbException
        Public Sub New(mensaje As String, interna As Exception)
            MyBase.New(mensaje, interna)
        End Sub
    End Class

    Public Class OleDbConnection
        Private ReadOnly propiedades As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend sqlite As SqliteConnection
        Friend esSqlServer As Boolean
        Public ReadOnly Property ConnectionString As String

        Public Sub New(cadena As String)
            ConnectionString = cadena
            For Each parte As String In cadena.Split(";"c)
                Dim igual As Integer = parte.IndexOf("="c)
                If igual > 0 Then propiedades(parte.Substring(0, igual).Trim()) = parte.Substring(igual + 1).Trim()
            Next
            Dim proveedor As String = LCase(Propiedad("Provider"))
            esSqlServer = proveedor.Contains("sqlncli") Or proveedor.Contains("sqloledb")
        End Sub

        Private Function Propiedad(nombre As String) As String
            Dim valor As String = ""
            propiedades.TryGetValue(nombre, valor)
            Return If(valor, "")
        End Function

        Public ReadOnly Property DataSource As String
            Get
                Return If(esSqlServer, Propiedad("Server"), Propiedad("Data Source"))
            End Get
        End Property

        Public ReadOnly Property Database As String
            Get
                Return If(esSqlServer, Propiedad("Database"), "")
            End Get
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(sqlite IsNot Nothing AndAlso sqlite.State = ConnectionState.Open, ConnectionState.Open, ConnectionState.Closed)
            End Get
        End Property

        Public Sub Open()
            Dim archivo As String = If(esSqlServer, Database, DataSource).Replace("\"c, Path.DirectorySeparatorChar)
            If esSqlServer And Not Path.IsPathRooted(archivo) Then
                Dim carpeta As String = Environment.GetEnvironmentVariable("CONTROLGASTOS_SQLSERVER_DIR")
                archivo = Path.Combine(If(String.IsNullOrEmpty(carpeta), Windows.Forms.Application.StartupPath, carpeta), archivo)
            End If
            If Not File.Exists(archivo) Then Throw New OleDbException("No se encuentra la base de datos " & archivo, Nothing)
            sqlite = New SqliteConnection("Data Source=" & archivo & ";Version=3")
            sqlite.Open()
        End Sub

        Public Sub Close()
            If sqlite IsNot Nothing Then sqlite.Close()
        End Sub

        ''' <summary>
        ''' Both arguments are ignored in this stub: every call lists the SQLite tables, with only
        ''' the columns TABLE_NAME and TABLE_TYPE. The library's GetOleDbSchemaTable instead returns
        ''' the schema rowset that the Guid selects, filtered by the restrictions and with more
        ''' columns.
        ''' </summary>
        Public Function GetOleDbSchemaTable(esquema As Guid, restricciones As Object()) As DataTable
            Return New OleDbDataAdapter("SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%'", Me).Rellenar(New DataTable)
        End Function

        ''' <summary>Rewrites Jet / T-SQL pieces outside the quoted literals into SQLite.</summary>
        Friend Shared Function Traducir(sql As String) As String
            Dim partes() As String = sql.Split("'"c)
            Dim esUpdate As Boolean = sql.TrimStart().StartsWith("UPDATE", StringComparison.OrdinalIgnoreCase)
            For i As Integer = 0 To partes.Length - 1
                If i Mod 2 = 1 Then
                    If Regex.IsMatch(partes(i), "^\d{1,4}[/.-]\d{1,2}[/.-]\d{1,4}( \d{1,2}:\d{2}(:\d{2})?( ?[AaPp]\.? ?[Mm]\.?)?)?$") Then partes(i) = FechaGuardada(partes(i), CultureInfo.CurrentCulture)
                Else
                    partes(i) = Regex.Replace(partes(i), "#([^#]+)#", Function(m) "'" & FechaGuardada(m.Groups(1).Value, CultureInfo.InvariantCulture) & "'")
                    If esUpdate Then partes(i) = Regex.Replace(partes(i), "\[[^\]]+\]\.", "")
                    partes(i) = Regex.Replace(partes(i), "\[([^\]]+)\]", """$1""")
                    partes(i) = Regex.Replace(partes(i), "\bGETDATE\(\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)
                End If
            Next
            Return String.Join("'", partes)
        End Function

        Private Shared Function FechaGuardada(texto As String, cultura As CultureInfo) As String
            Dim fecha As Date
            If Not Date.TryParse(texto, cultura, DateTimeStyles.None, fecha) Then
                If Not Date.TryParse(texto, CultureInfo.InvariantCulture, DateTimeStyles.None, fecha) Then Return texto
            End If
            Return fecha.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Friend Function Comando(sql As String) As SqliteCommand
            If State <> ConnectionState.Open Then Throw New OleDbException("La conexión no está abierta", Nothing)
            Return New SqliteCommand(Traducir(sql), sqlite)
        End Function
    End Class

    ''' <summary>Values for the positional ? parameters, bound in the order they are added.</summary>
    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        ''' <summary>
        ''' The name is ignored and nothing is returned. The library also binds OleDb parameters by
        ''' position, but its AddWithValue returns the new OleDbParameter.
        ''' </summary>
        Public Sub AddWithValue(nombre As String, valor As Object)
            Add(valor)
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly conexion As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(consulta As String, con As OleDbConnection)
            sql = consulta
            conexion = con
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Try
                Using cmd As SqliteCommand = conexion.Comando(sql)
                    For Each valor As Object In Parameters
                        cmd.Parameters.Add(New SqliteParameter With {.Value = valor})
                    Next
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(New OleDbDataAdapter(sql, conexion).Rellenar(New DataTable))
        End Function

        ''' <summary>
        ''' This stub's Dispose has an empty body, whereas the library's OleDbCommand.Dispose
        ''' releases the command.
        ''' </summary>
        Public Sub Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly sql As String
        Private ReadOnly conexion As OleDbConnection

        Public Sub New(consulta As String, con As OleDbConnection)
            sql = consulta
            conexion = con
        End Sub

        Public Function Fill(tabla As DataTable) As Integer
            Return Rellenar(tabla).Rows.Count
        End Function

        ''' <summary>
        ''' This stub always adds a new table named nombre, so filling one DataSet twice under the
        ''' same name throws here. The library's Fill(DataSet, String) fills the existing table of
        ''' that name and appends rows to it.
        ''' </summary>
        Public Function Fill(datos As DataSet, nombre As String) As Integer
            Return Fill(datos.Tables.Add(nombre))
        End Function

        Friend Function Rellenar(tabla As DataTable) As DataTable
            Try
                Using cmd As SqliteCommand = conexion.Comando(sql), lector As SqliteDataReader = cmd.ExecuteReader()
                    For i As Integer = 0 To lector.FieldCount - 1
                        Dim nombre As String = lector.GetName(i)
                        ' Jet names an unaliased expression column ExprNNNN after its position
                        If Not Regex.IsMatch(nombre, "^\w+$") Then nombre = "Expr" & (1000 + i)
                        Dim tipo As Type = lector.GetFieldType(i)
                        If tipo Is Nothing OrElse tipo Is GetType(DBNull) Then tipo = GetType(Object)
                        tabla.Columns.Add(nombre, tipo)
                    Next
                    While lector.Read()
                        Dim fila As DataRow = tabla.NewRow()
                        For i As Integer = 0 To lector.FieldCount - 1
                            fila(i) = If(lector.IsDBNull(i), DBNull.Value, lector.GetValue(i))
                        Next
                        tabla.Rows.Add(fila)
                    End While
                End Using
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Return tabla
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly lector As DataTableReader

        Friend Sub New(tabla As DataTable)
            lector = tabla.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return lector.Read()
        End Function

        Default Public ReadOnly Property Item(columna As String) As Object
            Get
                Return lector(columna)
            End Get
        End Property

        Public Sub Close()
            lector.Close()
        End Sub
    End Class

End Namespace
