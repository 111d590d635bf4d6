' Wraps one OleDbConnection and runs SQL text against it, returning live readers, disconnected
' readers or DataTables, or the affected-row count of a write with positional parameters. Two
' shared factories build a SQLNCLI11 connection string from a name, open it and hand back a
' wrapper or Nothing. On a SQL Server connection, flagged once in the constructor, every query
' method first rewrites Jet-style tokens in the SQL text. Insert_BD_Local, Update_BD_Local and
' Delete_BD_Local turn a delimited name=value string into a statement, with each literal formatted
' by the column's .NET type, and run it through GrabacionBD. If that write succeeds they can
' append the statement to a migration file beside the assembly, and an update can first store an
' audit row in INCIDENCIAS comparing stored and new values.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

''' <summary>
''' Esta clase permite establecer conexion con  bases de datos.
''' Básicamente está definida para conectarse con bases con motor Microsoft Access.
''' La consulta debe especificar parámetros, por lo que no devuelve en ningun caso un DataSet.
''' </summary>
Public Class ConexionBD
    ''' <summary>
    ''' Every instance method runs its commands on this connection. The constructor only stores it
    ''' and never opens it. Both factories open it before wrapping it, so a caller building the
    ''' wrapper directly must pass an open connection, or the ExecuteReader and ExecuteNonQuery
    ''' calls will fail.
    ''' </summary>
    Public Property _conexion As OleDbConnection
    ''' <summary>
    ''' This is captured once from the current thread's culture at construction, so later culture
    ''' changes are not seen. The three Concatena functions use it to decide how to normalise
    ''' decimal strings before embedding them in SQL.
    ''' </summary>
    Dim separadorDecimal As String
    ''' <summary>
    ''' When True, each query method rewrites Jet-style tokens before executing. It also makes
    ''' Update_BD_Local build the unbracketed SQL Server form of the statement instead of the
    ''' bracketed Jet form.
    ''' </summary>
    Dim esBaseSQL As Boolean = False


    Public Sub New(Conexion As OleDbConnection)
        _conexion = Conexion
        separadorDecimal = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' The connection string is lowercased before the case-sensitive Contains check, so the
        ' provider constants can only match if they are themselves written in lowercase.
        If LCase(Conexion.ConnectionString).Contains(PROVEEDOR_SQLNCLI) Or LCase(Conexion.ConnectionString).Contains(PROVEEDOR_SQLOLEDB) Then
            esBaseSQL = True
        End If
    End Sub

    ''' <summary>
    ''' Permite abrir conexion a una base de datos seleccionada por el usuario.
    ''' </summary>
    ''' <returns>Un ConexionBD abierto y asignado o Nothing en el caso de que se produzca algún error.</returns>
    Public Shared Function AbrirConexion() As ConexionBD

        ' InputBox returns an empty string when the user cancels, which leads to the Nothing
        ' return below.
        Dim nombre As String
        ' Only the CONSOLIDADO entry sets this flag, and the flag alone picks the second server.
        ' That is why CONSOLIDADO and TIENDA_03 resolve to the same database name yet connect to
        ' different servers.
        Dim consolidado As Boolean = False
        Dim BaseConexion As String = ""

        ' Mostrar un mensaje para seleccionar la base de datos
        nombre = InputBox("Base de datos a abrir", "Abrir bases", "")
        Dim cadenaConexion As String = ""

        ' The trimmed text is used only for matching. Case Else passes the name exactly as typed,
        ' spaces included, so any unlisted text is tried directly as a database name.
        Select Case Trim(nombre)
            Case "CONSOLIDADO"
                BaseConexion = "BD_CONTROL_GASTOS"
                consolidado = True
            Case "TIENDA_01"
                BaseConexion = "CONTROL_GASTOS_LOCAL_1"
            Case "TIENDA_02"
                BaseConexion = "BD_CONTROL_GASTOS_EN"
            Case "TIENDA_03"
                BaseConexion = "BD_CONTROL_GASTOS"
            Case "TIENDA_04"
                BaseConexion = "BD_CONTROL_GASTOS_CA"
            Case "TIENDA_05"
                BaseConexion = "CONTROL_GASTOS_LOCAL_6"
            Case "TIENDA_06"
                BaseConexion = "CONTROL_GASTOS_LOCAL_10"
            Case "TIENDA_07"
                BaseConexion = "CONTROL_GASTOS_LOCAL_12"
            Case "TIENDA_08"
                BaseConexion = "CONTROL_GASTOS_LOCAL_15"
            Case "TIENDA_09"
                BaseConexion = "BD_CONTROL_GASTOS_2"
            Case "TIENDA_10"
                BaseConexion = "BD_CONTROL_GASTOS_3"
            Case "TIENDA_11"
                BaseConexion = "CONTROL_GASTOS_LOCAL_16"
            Case "TIENDA_12"
                BaseConexion = "CONTROL_GASTOS_LOCAL_17"
            Case "TIENDA_13"
                BaseConexion = "CONTROL_GASTOS_LOCAL_18"
            Case "TIENDA_14"
                BaseConexion = "CONTROL_GASTOS_LOCAL_19"
            Case Else
                BaseConexion = nombre
        End Select

        ' An empty name, including a cancelled dialog, skips the connection attempt. A name made
        ' only of spaces is not empty here, because Case Else kept it untrimmed.
        If BaseConexion.Length > 0 Then

            ' Abrir conexion a la BD seleccionada
            cadenaConexion = "Provider=SQLNCLI11;" & _
                             "Server=pc-local.example\SQLEXPRESS;" & _
                             "Database=" & BaseConexion & ";" & _
                             "Trusted_Connection=True;" & _
                             "DataTypeCompatibility=80;"

            ' The string is replaced as a whole, and only the server part differs from the default
            ' string above.
            If consolidado Then
                cadenaConexion = "Provider=SQLNCLI11;" & _
                                 "Server=pc-oficina.example;" & _
                                 "Database=" & BaseConexion & ";" & _
                                 "Trusted_Connection=True;" & _
                                 "DataTypeCompatibility=80;"
            End If

            Dim Conexion As System.Data.OleDb.OleDbConnection
            Conexion = New OleDb.OleDbConnection(cadenaConexion)

            ' When Open fails, the exception is dropped and control falls through to Return
            ' Nothing. A caller therefore gets the same result for a cancelled dialog and for a
            ' failed connection.
            Try ' Realizar el proceso de conexión
                Conexion.Open()
                ' The constructor examines this same connection string to set esBaseSQL.
                Return New ConexionBD(Conexion)
            Catch ex As Exception

            End Try

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Permite abrir conexion a una base de datos en funcion del tipo de programa, ya que se utiliza el tipo de programa para determinar la BD 
    ''' donde realizar la conexión (Producción, Pruebas, etc). La base debe estar en la misma ruta 
    ''' donde estan los ejecutables de la aplicacion.
    ''' </summary>
    ''' <returns>Un ConexionBD abierto y asignado o Nothing en el caso de que se produzca algún error.</returns>
    Public Shared Function AbrirConexionXTipoPrograma(tipoPrograma As String) As ConexionBD

        ' tipoPrograma must not be Nothing, because .Length is read on it directly. An empty value
        ' returns Nothing without trying to connect.
        If tipoPrograma.Length > 0 Then

            ' Abrir conexion a la BD del tipo de programa
            Dim cadenaConexion As String = ""

            ' The Database value is a path: the application startup folder, then BARRA_INVERTIDA,
            ' then tipoPrograma.
            cadenaConexion = "Provider=SQLNCLI11;" & _
                             "Server=pc-oficina.example\SQLEXPRESS;" & _
                             "Database=" & Application.StartupPath & BARRA_INVERTIDA & tipoPrograma & ";" & _
                             "Trusted_Connection=True;" & _
                             "DataTypeCompatibility=80;"

            Dim Conexion As System.Data.OleDb.OleDbConnection
            Conexion = New OleDb.OleDbConnection(cadenaConexion)

            ' As in AbrirConexion, a failed Open gives Nothing, with no message and no exception
            ' reaching the caller.
            Try ' Realizar el proceso de conexión
                Conexion.Open()
                Return New ConexionBD(Conexion)
            Catch ex As Exception

            End Try

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Permite realizar cualquier operación de consulta.  No incluye ejecución de sentencias que puedan devolver un valor.
    ''' </summary>
    ''' <param name="consulta">Ha de ser una consulta SQL</param>
    ''' <returns>Un OleDbDataReader</returns>
    Public Function ConsultaBD(consulta As String) As System.Data.OleDb.OleDbDataReader
        ' Nothing stays the result whenever building or executing the command raises an exception.
        ConsultaBD = Nothing

        ' These replacements run in a fixed order: COMILLA_DOBLE becomes COMILLA_SIMPLE, then
        ' TIPO_LONG_JET becomes TIPO_INT_SQL, then two case-insensitive regex substitutions
        ' follow. FUNCION_NOW_JET and VERDADERO_JET are treated as regular-expression patterns, so
        ' any regex metacharacters in them take effect. The same block is repeated in the other
        ' three query methods.
        If esBaseSQL Then
            consulta = consulta.Replace(COMILLA_DOBLE, COMILLA_SIMPLE)
            consulta = consulta.Replace(TIPO_LONG_JET, TIPO_INT_SQL)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, FUNCION_NOW_JET, FUNCION_GETDATE_SQL, RegexOptions.IgnoreCase)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, VERDADERO_JET, VERDADERO_SQL, RegexOptions.IgnoreCase)
        End If

        Dim cmd As New System.Data.OleDb.OleDbCommand
        Try
            cmd = New System.Data.OleDb.OleDbCommand(consulta, _conexion)
            ' The reader stays bound to _conexion, so the caller must close it before another
            ' command is run on the same connection.
            ConsultaBD = cmd.ExecuteReader()
        Catch exOLEDB As OleDb.OleDbException

        Catch ex As Exception

        End Try

        If cmd IsNot Nothing Then
            cmd.Dispose()
        End If

    End Function

    ''' <summary>
    ''' Permite realizar cualquier operación de consulta. No incluye ejecución de sentencias que puedan devolver un valor
    ''' </summary>
    ''' <param name="consulta">Ha de ser una consulta SQL</param>
    ''' <returns>Un DataTableReader</returns>
    Public Function ConsultaBD_DataTableReader(consulta As String) As System.Data.DataTableReader

        ' The whole result is filled into a DataTable first, and a reader over that table is
        ' returned. The connection is therefore not held open after the call, which is why
        ' SeHanModificadoCampos can use this method.
        ConsultaBD_DataTableReader = Nothing

        If esBaseSQL Then
            consulta = consulta.Replace(COMILLA_DOBLE, COMILLA_SIMPLE)
            consulta = consulta.Replace(TIPO_LONG_JET, TIPO_INT_SQL)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, FUNCION_NOW_JET, FUNCION_GETDATE_SQL, RegexOptions.IgnoreCase)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, VERDADERO_JET, VERDADERO_SQL, RegexOptions.IgnoreCase)
        End If

        Try

            Dim ad = New OleDbDataAdapter(consulta, _conexion)
            Dim dt = New DataTable

            ' Fill leaves the connection in the state it found it, so an open connection stays
            ' open.
            ad.Fill(dt)

            ConsultaBD_DataTableReader = dt.CreateDataReader()

        Catch ex As System.Data.OleDb.OleDbException
            ' Only OleDb errors on SQL Server connections are shown to the user, together with the
            ' rewritten query. Every other failure returns Nothing silently.
            If esBaseSQL Then MsgBox("Error al ejecutar esta consulta: " & consulta & vbCrLf & vbCrLf & "Descripción del error que da el programa: " & ex.ToString & vbCrLf & "ErrorCode: " & ex.ErrorCode, vbInformation, "ATENCION - Error de consulta")
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Permite realizar cualquier operación de consulta. No incluye ejecución de sentencias que puedan devolver un valor
    ''' </summary>
    ''' <param name="consulta">Ha de ser una consulta SQL</param>
    ''' <returns>Un datatable</returns>
    Public Function ConsultaBD_DataTable(consulta As String) As DataTable

        ' The result is Nothing only if the failure happens before the DataTable is created. If
        ' Fill itself fails, the caller receives an empty or partly filled table instead.
        ConsultaBD_DataTable = Nothing

        If esBaseSQL Then
            consulta = consulta.Replace(COMILLA_DOBLE, COMILLA_SIMPLE)
            consulta = consulta.Replace(TIPO_LONG_JET, TIPO_INT_SQL)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, FUNCION_NOW_JET, FUNCION_GETDATE_SQL, RegexOptions.IgnoreCase)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, VERDADERO_JET, VERDADERO_SQL, RegexOptions.IgnoreCase)
        End If

        Try

            Dim ad = New OleDbDataAdapter(consulta, _conexion)
            ConsultaBD_DataTable = New DataTable

            ' Fill adds the columns and rows to the table that is being returned.
            ad.Fill(ConsultaBD_DataTable)

        Catch ex As System.Data.OleDb.OleDbException

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Permite realizar cualquier operación de grabación. No incluye ejecución de sentencias que puedan devolver un valor
    ''' </summary>
    ''' <param name="consulta">Ha de ser una consulta SQL</param>
    ''' <param name="valores">Valores de los parámetros ? de la consulta, en su orden</param>
    ''' <returns>Un entero con los registros afectados por consulta, o -1 si la sentencia falla</returns>
    Public Function GrabacionBD(consulta As String, ParamArray valores() As Object) As Integer

        ' 0 is the starting value, so a statement that runs but touches no rows cannot be told
        ' apart by its result.
        GrabacionBD = 0

        If esBaseSQL Then
            consulta = consulta.Replace(COMILLA_DOBLE, COMILLA_SIMPLE)
            consulta = consulta.Replace(TIPO_LONG_JET, TIPO_INT_SQL)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, FUNCION_NOW_JET, FUNCION_GETDATE_SQL, RegexOptions.IgnoreCase)
            consulta = Text.RegularExpressions.Regex.Replace(consulta, VERDADERO_JET, VERDADERO_SQL, RegexOptions.IgnoreCase)
        End If


        Dim cmd As New System.Data.OleDb.OleDbCommand
        Try
            cmd = New System.Data.OleDb.OleDbCommand(consulta, _conexion)
            ' Values are bound by position to the ? markers in their order, and the name "?" given
            ' to each has no effect on matching. AddWithValue infers each OleDb type from the
            ' runtime type of the value. The Insert, Update and Delete helpers pass no values, so
            ' their statements carry all literals inline.
            For Each valor As Object In valores
                cmd.Parameters.AddWithValue("?", valor)
            Next
            ' ExecuteNonQuery returns the number of rows the statement affected.
            GrabacionBD = cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' Any exception turns the result into -1 and shows a message box with the rewritten
            ' statement. Callers test for a value below 0 to skip the migration log.
            GrabacionBD = -1
            MsgBox("Error al ejecutar esta sentencia: " & consulta & vbCrLf & vbCrLf & "Descripción del error que da el programa: " & ex.Message, vbInformation, "ATENCION - Error de grabación")
        End Try

        If cmd IsNot Nothing Then
            cmd.Dispose()
        End If

    End Function

    ''' <summary>
    ''' Campos_Valores holds name=value pairs, each followed by SEPARADOR_CAMPOS_VALORES, so its
    ''' last split element is the empty text after the final separator. For example,
    ''' A=1&lt;sep&gt;B=x&lt;sep&gt; splits into "A=1", "B=x" and "". That gives the column list (A,
    ''' B), or (A, B, Tienda) when tienda is set, and the values (1, 'x') formatted by column type.
    ''' </summary>
    Public Sub Insert_BD_Local(Tabla As String, Campos_Valores As String, tienda As String, Migracion As Boolean, Optional condicion As String = "")

        Dim cadenaCampos As String
        Dim i As Integer
        Dim cadenatotal As String
        Dim camposv() As String
        Dim campos1() As String
        Dim campos() As String

        cadenatotal = PARENTESIS_ABIERTO

        ' Both loops stop at UBound(campos) - 1, so the last split element is never read. This
        ' relies on the trailing separator shown above.
        campos = Split(Campos_Valores, SEPARADOR_CAMPOS_VALORES)


        For i = 0 To UBound(campos) - 1
            ' Any element without SIGNO_IGUAL is appended to the previous one and then blanked.
            ' For that reason the first element must contain SIGNO_IGUAL, or index i - 1 becomes
            ' -1.
            If InStr(campos(i), SIGNO_IGUAL) <> 0 Then
            Else
                campos(i - 1) = campos(i - 1) + campos(i)
                campos(i) = ""
            End If
        Next

        ' Both arrays get one slot more than the loop fills. The Concatena functions loop to
        ' UBound - 1, so they never read that extra slot.
        ReDim campos1(UBound(campos))
        ReDim camposv(UBound(campos))

        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then

                ' The name is the text before the first SIGNO_IGUAL. The value is only the text
                ' between the first and second SIGNO_IGUAL, so anything after a second one is
                ' dropped.
                campos1(i) = Split(campos(i), SIGNO_IGUAL)(0)

                camposv(i) = Replace(Split(campos(i), SIGNO_IGUAL)(1), SEPARADOR_CAMPOS_VALORES, ESPACIO, 1)

                ' The closing parenthesis is added only when the last examined element is a real
                ' pair. If that element was merged into the one before it, the column list is left
                ' unclosed.
                If i < UBound(campos) - 1 Then
                    cadenatotal = cadenatotal + campos1(i) + COMA_Y_ESPACIO
                Else
                    If tienda.Length > 0 Then
                        cadenatotal = cadenatotal + campos1(i) + COMA_Y_ESPACIO + "Tienda" + PARENTESIS_CERRADO
                    Else
                        cadenatotal = cadenatotal + campos1(i) + PARENTESIS_CERRADO
                    End If
                End If

            End If

        Next

        ' An empty field list makes the final Mid in ConcatenaTodosLosCamposString get a negative
        ' length, which raises an exception.
        cadenaCampos = ConcatenaTodosLosCamposString(Tabla, campos1, camposv)

        If cadenaCampos.Length > 0 Then
            If tienda.Length > 0 Then
                ' The closing parenthesis is removed and then restored after the quoted store
                ' code. For example, (1, 'x') becomes (1, 'x', 'T01'), matching the extra Tienda
                ' column added to cadenatotal.
                cadenaCampos = Mid(cadenaCampos, 1, Len(cadenaCampos) - 1)
                cadenaCampos = cadenaCampos & COMA_Y_ESPACIO & "'" & tienda & "'" & PARENTESIS_CERRADO
            End If

            Dim consulta As String
            ' The statement is the keyword, the table name, a space, the column list, the VALUES
            ' keyword and the value list. Every value is embedded as a literal.
            consulta = PALABRAS_CLAVE_INS & Tabla & ESPACIO & cadenatotal & PALABRAS_CLAVE_VALUES & cadenaCampos
            ' If the write fails, the migration log is skipped. GrabacionBD has already told the
            ' user about the error.
            If GrabacionBD(consulta) < 0 Then Exit Sub

            ' Grabacion de la sentencia en BD migracion

            If Migracion Then
                ' The store code only decides which migration file receives the statement.
                GrabaSentenciasMigracion(consulta, tienda)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Campos_Valores is parsed exactly as in Insert_BD_Local. Two dialects follow: on SQL Server
    ''' the SET list uses plain column names and the filter is TIENDA='...'. On Jet both the table
    ''' and the tienda filter are bracketed, and each column is qualified as [Tabla].column.
    ''' </summary>
    Public Sub Update_BD_Local(Tabla As String, Campos_Valores As String, tienda As String, Migracion As Boolean, Optional condicion As String = "", Optional GeneraIncidencia As Boolean = False, Optional CodIncidencia As String = "", Optional DetalleModificacion As String = "", Optional textolibreincidencia As String = "", Optional codEmpleado_autor As Long = -1)

        Dim cadenaCampos As String
        Dim consulta As String
        Dim i As Integer
        Dim cadenatotal As String
        Dim camposv() As String
        Dim campos1() As String
        Dim campos() As String

        cadenatotal = PARENTESIS_ABIERTO

        campos = Split(Campos_Valores, SEPARADOR_CAMPOS_VALORES)


        For i = 0 To UBound(campos) - 1
            If InStr(campos(i), SIGNO_IGUAL) <> 0 Then
            Else
                campos(i - 1) = campos(i - 1) + campos(i)
                campos(i) = ""
            End If
        Next

        ReDim campos1(UBound(campos))
        ReDim camposv(UBound(campos))

        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then

                campos1(i) = Split(campos(i), SIGNO_IGUAL)(0)

                camposv(i) = Replace(Split(campos(i), SIGNO_IGUAL)(1), SEPARADOR_CAMPOS_VALORES, ESPACIO, 1)

                If i < UBound(campos) - 1 Then
                    cadenatotal = cadenatotal + campos1(i) + COMA_Y_ESPACIO
                Else
                    cadenatotal = cadenatotal + campos1(i) + "¡ó%&"
                End If

            End If

        Next

        If esBaseSQL Then
            cadenaCampos = ConcatenaTodosLosCamposUpdate(Tabla, campos1, camposv)

            If tienda.Length > 0 Then
                ' condicion is a ByVal copy, so the caller's string is unchanged. However, the
                ' extended condition, store filter included, is the one later passed to
                ' GenerarIncidencia.
                condicion = IIf(condicion = "", "", condicion & " AND ") & "TIENDA='" & tienda & "'"
            End If


            ' Without a condition the statement has no WHERE clause, so the UPDATE applies to
            ' every row of the table.
            If (condicion = "") Then
                consulta = PALABRAS_CLAVE_UPD & Tabla & PALABRAS_CLAVE_SET & cadenaCampos
            Else
                consulta = PALABRAS_CLAVE_UPD & Tabla & PALABRAS_CLAVE_SET & cadenaCampos & PALABRAS_CLAVE_WHERE & condicion

            End If

        Else
            ' The trimmed and qualified SET list built here is also the cadenaValores that
            ' ConsultaValorTokenParaCampoYLinea later searches for the audit comparison.
            cadenaCampos = ConcatenaTodosLosCamposUpdateString(Tabla, campos1, camposv)

            If tienda.Length > 0 Then
                condicion = IIf(condicion = "", "", condicion & " AND ") & "[TIENDA]='" & tienda & "'"
            End If

            If (condicion = "") Then

                Dim tb = "[" & Tabla & "]"
                consulta = PALABRAS_CLAVEACC_UPD & tb & PALABRAS_CLAVE_SET & cadenaCampos

            Else
                Dim tb = "[" & Tabla & "]"

                consulta = PALABRAS_CLAVEACC_UPD & tb & PALABRAS_CLAVE_SET & cadenaCampos
                ' The check lowercases condicion, but the Split below uses the original text,
                ' which is case-sensitive. Each split piece gets PALABRAS_CLAVE_AND before it and
                ' CONECTOR_AND after it, except the last piece. For example, X=1<and>Y=2 becomes
                ' <K>X=1<and><K>Y=2, where <K> is PALABRAS_CLAVE_AND.
                If LCase(condicion).Contains(CONECTOR_AND) Then
                    Dim separador() As String = {CONECTOR_AND}
                    Dim cadena() As String
                    Dim cadenaAConstruir As String = ""


                    cadena = condicion.Split(separador, StringSplitOptions.None)

                    For i = 0 To cadena.Count - 1
                        If i = cadena.Count - 1 Then
                            cadenaAConstruir = cadenaAConstruir & PALABRAS_CLAVE_AND & cadena(i).ToString
                        Else
                            cadenaAConstruir = cadenaAConstruir & PALABRAS_CLAVE_AND & cadena(i).ToString & CONECTOR_AND
                        End If
                    Next
                    consulta = consulta & PALABRAS_CLAVE_WHERE & cadenaAConstruir

                Else
                    consulta = consulta & PALABRAS_CLAVE_WHERE & condicion
                End If

            End If
        End If


        ' The audit runs before the UPDATE, so SeHanModificadoCampos reads the values as they were
        ' before the change. The audit row is written even if the update then fails.
        If GeneraIncidencia Then
            GenerarIncidencia(Tabla, condicion, cadenaCampos, DetalleModificacion, CodIncidencia, codEmpleado_autor, textolibreincidencia)
        End If

        ' As in the insert, a failed write skips the migration log.
        If GrabacionBD(consulta) < 0 Then Exit Sub

        ' Grabacion de la sentencia en BD migracion
        If Migracion Then
            GrabaSentenciasMigracion(consulta, tienda)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the update, tienda is not added to the condition here and only chooses the migration
    ''' file. An empty condition deletes every row of the table.
    ''' </summary>
    Public Sub Delete_BD_Local(Tabla As String, tienda As String, Migracion As Boolean, Optional condicion As String = "")

        Dim consulta As String

        If (condicion = "") Then
            consulta = PALABRAS_CLAVE_DEL & Tabla
        Else
            consulta = PALABRAS_CLAVE_DEL & Tabla & PALABRAS_CLAVE_WHERE & condicion
        End If

        If GrabacionBD(consulta) < 0 Then Exit Sub

        ' Grabacion de la sentencia en BD migracion
        If Migracion Then
            GrabaSentenciasMigracion(consulta, tienda)
        End If

    End Sub

    ''' <summary>
    ''' The query built from PALABRAS_CLAVE_SEL and the table name is filled only so the DataType of
    ''' each named column can be read. The result is the parenthesised value list for an INSERT,
    ''' with the values in the same order as the names.
    ''' </summary>
    Private Function ConcatenaTodosLosCamposString(tabla As String, campos() As String, valores() As String) As String
        Dim i As Integer
        Dim cadena As String = ""
        Dim ds As New DataSet
        Dim adaptador As New OleDbDataAdapter(PALABRAS_CLAVE_SEL & tabla, _conexion)

        adaptador.Fill(ds, TABLA_ESQUEMA)
        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then

                ' Quotes are doubled in the caller's array itself, because the array is passed by
                ' reference.
                If valores(i) IsNot Nothing Then
                    If valores(i).Contains(COMILLA_SIMPLE) Then
                        valores(i) = valores(i).Replace(COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)
                    End If
                End If

                ' The name is used exactly as parsed, including any spaces next to SIGNO_IGUAL. A
                ' name that is not a column makes Columns return Nothing, and reading DataType
                ' then raises an exception.
                Dim tipoColumna As String = ds.Tables(TABLA_ESQUEMA).Columns(campos(i)).DataType.ToString()
                ' DataType.ToString gives the full type name, such as System.Int32, so the
                ' COLUMNA_TIPO constants are compared against names in that form.
                Select Case tipoColumna
                    Case COLUMNA_TIPO_BYTE
                        cadena = cadena & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT16
                        cadena = cadena & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT32
                        cadena = cadena & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT64
                        cadena = cadena & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DECIMAL
                        Dim valorDecimal As String = valores(i)
                        ' When the culture separator equals COMA, every PUNTO is removed and each
                        ' COMA becomes PUNTO. For example, 1<PUNTO>234<COMA>5 becomes
                        ' 1234<PUNTO>5. Otherwise only COMA is removed.
                        If separadorDecimal = COMA Then
                            valorDecimal = valorDecimal.Replace(PUNTO, "")
                            valorDecimal = valorDecimal.Replace(COMA, PUNTO)
                        Else
                            valorDecimal = valorDecimal.Replace(COMA, "")
                        End If

                        cadena = cadena & valorDecimal & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_BOOLEAN
                        ' An empty boolean value is written as 0, and any other value is written
                        ' as given.
                        cadena = cadena & IIf(valores(i).Length = 0, 0, valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DATETIME
                        cadena = cadena & COMILLA_SIMPLE & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_TEXTO
                        cadena = cadena & COMILLA_SIMPLE & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DOBLEBYTE
                        cadena = cadena & COMILLA_SIMPLE & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case Else
                        cadena = cadena & COMILLA_SIMPLE & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                End Select
            End If
        Next
        ' This removes the last two characters, which is the final COMA_Y_ESPACIO when that
        ' constant is two characters long. It then wraps the list in parentheses.
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        cadena = PARENTESIS_ABIERTO & cadena & PARENTESIS_CERRADO
        ConcatenaTodosLosCamposString = cadena
    End Function

    ''' <summary>
    ''' This builds the unqualified SET list for SQL Server. Numeric and boolean types use
    ''' FIGURA_IGUAL_CON_ESPACIOS with no quotes, and every other type uses FIGURA_IGUAL_CON_COMILLA
    ''' followed by a closing COMILLA_SIMPLE. Decimals and booleans follow the same rules as in the
    ''' insert builder.
    ''' </summary>
    Private Function ConcatenaTodosLosCamposUpdate(tabla As String, campos() As String, valores() As String) As String
        Dim i As Integer
        Dim cadena As String = ""
        Dim ds As New DataSet
        Dim adaptador As New OleDbDataAdapter(PALABRAS_CLAVE_SEL & tabla, _conexion)

        adaptador.Fill(ds, TABLA_ESQUEMA)
        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then

                If valores(i) IsNot Nothing Then
                    If valores(i).Contains(COMILLA_SIMPLE) Then
                        valores(i) = valores(i).Replace(COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)
                    End If
                End If

                Dim tipoColumna As String = ds.Tables(TABLA_ESQUEMA).Columns(campos(i)).DataType.ToString()
                Select Case tipoColumna

                    Case COLUMNA_TIPO_BYTE
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT16
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT32
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT64
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & valores(i) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DECIMAL
                        Dim valorDecimal As String = valores(i)
                        If separadorDecimal = COMA Then
                            valorDecimal = valorDecimal.Replace(PUNTO, "")
                            valorDecimal = valorDecimal.Replace(COMA, PUNTO)
                        Else
                            valorDecimal = valorDecimal.Replace(COMA, "")
                        End If
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & valorDecimal & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_BOOLEAN
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_ESPACIOS & IIf(valores(i).Length = 0, 0, valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DATETIME
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_COMILLA & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_TEXTO
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_COMILLA & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DOBLEBYTE
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_COMILLA & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case Else
                        cadena = cadena & campos(i) & FIGURA_IGUAL_CON_COMILLA & valores(i) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                End Select
            End If
        Next
        ' As in the insert builder, an empty list gives Mid a negative length, which raises an
        ' exception.
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        ConcatenaTodosLosCamposUpdate = cadena
    End Function

    ''' <summary>
    ''' This is the Jet form of the SET list. Each column is written as [tabla] followed by PUNTO
    ''' and the column name, and names and values are trimmed first.
    ''' ConsultaValorTokenParaCampoYLinea strips that bracketed prefix again when it searches this
    ''' list.
    ''' </summary>
    Private Function ConcatenaTodosLosCamposUpdateString(tabla As String, campos() As String, valores() As String) As String
        Dim prefijo As String = "[" & tabla & "]"
        Dim i As Integer
        Dim cadena As String = ""
        Dim ds As New DataSet
        Dim adaptador As New OleDbDataAdapter(PALABRAS_CLAVE_SEL & tabla, _conexion)

        adaptador.Fill(ds, TABLA_ESQUEMA)
        For i = 0 To UBound(campos) - 1
            If campos(i) <> "" Then

                If valores(i) IsNot Nothing Then
                    If valores(i).Contains(COMILLA_SIMPLE) Then
                        valores(i) = valores(i).Replace(COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)
                    End If
                End If

                ' The name is trimmed here before the lookup, so spaces around SIGNO_IGUAL in
                ' Campos_Valores do not break this path.
                Dim tipoColumna As String = ds.Tables(TABLA_ESQUEMA).Columns(Trim(campos(i))).DataType.ToString()
                Select Case tipoColumna

                    Case COLUMNA_TIPO_BYTE
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & Trim(valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT16
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & Trim(valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT32
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & Trim(valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_INT64
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & Trim(valores(i)) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DECIMAL
                        Dim valorDecimal As String = Trim(valores(i))
                        If separadorDecimal = COMA Then
                            valorDecimal = valorDecimal.Replace(PUNTO, "")
                            valorDecimal = valorDecimal.Replace(COMA, PUNTO)
                        Else
                            valorDecimal = valorDecimal.Replace(COMA, "")
                        End If
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & valorDecimal & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_BOOLEAN
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_ESPACIOS & IIf(valores(i).Length = 0, 0, Trim(valores(i))) & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DATETIME
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_COMILLA & Trim(valores(i)) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_TEXTO
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_COMILLA & Trim(valores(i)) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case COLUMNA_TIPO_DOBLEBYTE
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_COMILLA & Trim(valores(i)) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                    Case Else
                        cadena = cadena & prefijo & PUNTO & Trim(campos(i)) & FIGURA_IGUAL_CON_COMILLA & Trim(valores(i)) & COMILLA_SIMPLE & COMA_Y_ESPACIO
                End Select
            End If
        Next
        cadena = Mid(cadena, 1, Len(cadena) - 2)
        ConcatenaTodosLosCamposUpdateString = cadena
    End Function

    ''' <summary>
    ''' With no DetalleModificacion, one general row is inserted that stores the condition as
    ''' Campo_Incidencia. Otherwise DetalleModificacion names up to three fields, and a row is
    ''' inserted only when at least one of them differs from the stored value. In both cases the
    ''' date uses an invariant MM/dd/yyyy literal, while the time comes from ToShortTimeString and
    ''' so depends on the culture.
    ''' </summary>
    Public Sub GenerarIncidencia(Tabla As String, condicion As String, cadenaValores As String, DetalleModificacion As String, codigoIncidencia As String, codEmpleado_Autor As Long, Optional textolibreincidencia As String = "")
        Dim consulta As String = ""
        Dim valorAnteriorTipo As String = ""
        Dim valorNuevoTipo As String = ""
        Dim valorAnteriorTexto As String = ""
        Dim valorNuevoTexto As String = ""
        Dim valorAnteriorDetalle As String = ""
        Dim valorNuevoDetalle As String = ""
        Dim tipoincidencia As String = ""
        Dim textoincidencia As String = ""
        Dim detalleincidencia As String = ""

        If DetalleModificacion = "" Then

            consulta = "INSERT INTO INCIDENCIAS (Fecha_Inc,Hora_Inc," &
                 "Tipo_Incidencia," &
                 "Fichero_incidencia," &
                 "Campo_Incidencia," &
                 "Valor_Inicial_Incidencia," &
                 "Valor_Final_Incidencia," &
                 "Texto_Libre_Incidencia," &
                 "Autor_Incidencia) " &
                 "VALUES (" & "#" & Date.Now.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#" & ",#" & Date.Now.ToShortTimeString & "#" &
                 ",'" & codigoIncidencia & "'" &
                 ",'" & Tabla & "'" &
                 ",'" & Replace(condicion, COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA) & "'" &
                 ",''" &
                 ",''" &
                 ",?" &
                 "," & codEmpleado_Autor & ")"
            GrabacionBD(consulta, textolibreincidencia)

        Else


            ' DetalleModificacion must contain at least two SEPARADOR_INCIDENCIA separators,
            ' because index 2 is read. The three parts are the field names compared for the type,
            ' text and detail columns of the audit row.
            tipoincidencia = Split(DetalleModificacion, SEPARADOR_INCIDENCIA)(0)
            textoincidencia = Split(DetalleModificacion, SEPARADOR_INCIDENCIA)(1)
            detalleincidencia = Split(DetalleModificacion, SEPARADOR_INCIDENCIA)(2)

            ' The ByRef arguments receive the old and new values of each field that changed.
            ' Fields that did not change keep their empty strings.
            If SeHanModificadoCampos(Tabla, condicion, cadenaValores, tipoincidencia, valorAnteriorTipo, valorNuevoTipo, textoincidencia, valorAnteriorTexto, valorNuevoTexto, detalleincidencia, valorAnteriorDetalle, valorNuevoDetalle) Then

                consulta = "INSERT INTO INCIDENCIAS (Fecha_Inc,Hora_Inc," &
                     "Tipo_Incidencia," &
                     "Fichero_incidencia," &
                     "Campo_Incidencia," &
                     "Tipo_Incidencia_Modificacion,Valor_Inicial_Incidencia,Valor_Final_Incidencia," &
                     "Texto_Incidencia,Valor_Inicial_Texto,Valor_Final_Texto," &
                     "Detalle_Incidencia,Valor_Inicial_Detalle,Valor_Final_Detalle," &
                     "Texto_Libre_Incidencia," &
                     "Autor_Incidencia) " &
                     "VALUES (" & "#" & Date.Now.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#" & ",#" & Date.Now.ToShortTimeString & "#" &
                     ",'" & codigoIncidencia & "'" &
                     ",'" & Tabla & "'" &
                     ",'" & Replace(condicion, COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA) & "'" &
                     ",'" & tipoincidencia & "','" & valorAnteriorTipo & "','" & valorNuevoTipo & "'" &
                     ",'" & textoincidencia & "','" & valorAnteriorTexto & "','" & valorNuevoTexto & "'" &
                     ",'" & detalleincidencia & "','" & valorAnteriorDetalle & "','" & valorNuevoDetalle & "',?" &
                     "," & codEmpleado_Autor & ")"

                ' The previous values come back from SeHanModificadoCampos with their quotes
                ' doubled, ready for this literal concatenation.
                GrabacionBD(consulta, textolibreincidencia)

            End If
        End If

    End Sub

    ''' <summary>
    ''' This selects the named fields with the given condition and compares only the first row
    ''' returned with the values in the SET list. If no row is returned, it reports no change. If
    ''' the query fails, ConsultaBD_DataTableReader returns Nothing and the result is False.
    ''' </summary>
    Private Function SeHanModificadoCampos(tabla As String, condicion As String, cadenaValores As String, campo1 As String, ByRef valorAnterior1 As String, ByRef valorNuevo1 As String, campo2 As String, ByRef valorAnterior2 As String, ByRef valorNuevo2 As String, campo3 As String, ByRef valorAnterior3 As String, ByRef valorNuevo3 As String) As Boolean

        Dim modificado As Boolean = False
        Dim consulta As String = PALABRAS_CLAVE_SELECT + campo1

        If campo2 <> "" Then
            consulta = consulta & COMA & campo2
        End If

        If campo3 <> "" Then
            consulta = consulta & COMA & campo3
        End If

        consulta = consulta & PALABRAS_CLAVE_FROM & tabla & PALABRAS_CLAVE_WHERE & condicion

        ' The disconnected reader ensures nothing is left open on the connection before the UPDATE
        ' runs.
        Dim lector As DataTableReader = ConsultaBD_DataTableReader(consulta)
        Dim valorToken As String

        If lector Is Nothing Then Return False

        If lector.Read Then
            ' The token comes back uppercased, so the database value is uppercased too, which
            ' makes the comparison ignore case.
            valorToken = ConsultaValorTokenParaCampoYLinea(cadenaValores, campo1)

            ' Str is tried first, with its leading sign space trimmed. If reading or converting
            ' raises an error, the Err check below compares CStr of the trimmed value instead. On
            ' Error GoTo 0 ends this error-skipping scope.
            On Error Resume Next

            Err.Clear()
            If Trim(UCase(Str(lector(0)))) = Trim(valorToken) Then

            Else
                valorAnterior1 = UCase(Str(lector(0)))
                valorNuevo1 = valorToken
                modificado = True
            End If

            If Err.Number <> 0 Then
                If Trim(UCase(CStr(Trim(lector(0))))) = Trim(valorToken) Then

                Else
                    valorAnterior1 = CStr(Trim(lector(0)))
                    valorNuevo1 = valorToken
                    modificado = True
                End If
            End If
            On Error GoTo 0


            If campo2 <> "" Then
                valorToken = ConsultaValorTokenParaCampoYLinea(cadenaValores, campo2)
                On Error Resume Next

                Err.Clear()
                ' The second field is compared at column index 1 of the row, in the same order as
                ' the SELECT list.
                If Trim(UCase(Str(lector(1)))) = Trim(valorToken) Then

                Else
                    valorAnterior2 = UCase(Str(lector(1)))
                    valorNuevo2 = valorToken
                    modificado = True
                End If

                If Err.Number <> 0 Then
                    If Trim(UCase(CStr(Trim(lector(1))))) = Trim(valorToken) Then

                    Else
                        valorAnterior2 = CStr(Trim(lector(1)))
                        valorNuevo2 = valorToken
                        modificado = True
                    End If
                End If

                On Error GoTo 0

            End If


            If campo3 <> "" Then
                valorToken = ConsultaValorTokenParaCampoYLinea(cadenaValores, campo3)

                On Error Resume Next

                Err.Clear()
                ' The third field is compared at column index 2 of the row.
                If Trim(UCase(Str(lector(2)))) = Trim(valorToken) Then

                Else
                    valorAnterior3 = UCase(Str(lector(2)))
                    valorNuevo3 = valorToken
                    modificado = True
                End If

                If Err.Number <> 0 Then
                    If Trim(UCase(CStr(Trim(lector(2))))) = Trim(valorToken) Then

                    Else
                        valorAnterior3 = CStr(Trim(lector(2)))
                        valorNuevo3 = valorToken
                        modificado = True
                    End If


                End If

                On Error GoTo 0
            End If

        End If

        ' The previous values are concatenated into an INSERT in GenerarIncidencia, so their
        ' quotes are doubled here.
        lector.Close()

        valorAnterior1 = Replace(valorAnterior1, COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)
        valorAnterior2 = Replace(valorAnterior2, COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)
        valorAnterior3 = Replace(valorAnterior3, COMILLA_SIMPLE, COMILLA_SIMPLE_DOBLADA)

        Return modificado
    End Function

    ''' <summary>
    ''' cadenaValores is split on COMA, and each piece is split on FIGURA_IGUAL_CON_ESPACIOS. The
    ''' left part is trimmed and uppercased, and a leading bracketed prefix followed by a period is
    ''' removed. The first piece whose name matches returns its right part, uppercased and trimmed,
    ''' with one leading and one trailing COMILLA_SIMPLE removed. For example, [T].CANTIDAD = 5
    ''' gives 5 for CANTIDAD. If nothing matches, the result is an empty string.
    ''' </summary>
    Private Function ConsultaValorTokenParaCampoYLinea(cadenaValores As String, campo As String) As String

        Dim campos() As String = Split(cadenaValores, COMA)

        Dim indice As Integer
        Dim encontrado As Boolean = False
        Dim valorencontrado As String = ""


        indice = 0

        ' A list with a single piece is checked once without the loop. The result is the same as
        ' one pass of the loop would give.
        If UBound(campos) > 0 Then

            While indice <= UBound(campos) And encontrado = False
                ' The regex is greedy, so it removes everything up to the last "]." at the start
                ' of the name.
                If Regex.Replace(Trim(UCase(Split(campos(indice), FIGURA_IGUAL_CON_ESPACIOS)(0))), "^\[.*\]\.", "") = UCase(campo) Then
                    valorencontrado = UCase(Split(campos(indice), FIGURA_IGUAL_CON_ESPACIOS)(1))
                    valorencontrado = Trim(valorencontrado)
                    If Left(valorencontrado, 1) = COMILLA_SIMPLE Then
                        valorencontrado = Mid(valorencontrado, 2)
                    End If
                    If Right(valorencontrado, 1) = COMILLA_SIMPLE Then
                        valorencontrado = Mid(valorencontrado, 1, Len(valorencontrado) - 1)
                    End If
                    encontrado = True
                Else
                    indice += 1
                End If
            End While

        Else
            If Regex.Replace(Trim(UCase(Split(campos(indice), FIGURA_IGUAL_CON_ESPACIOS)(0))), "^\[.*\]\.", "") = UCase(campo) Then
                valorencontrado = UCase(Split(campos(indice), FIGURA_IGUAL_CON_ESPACIOS)(1))
                valorencontrado = Trim(valorencontrado)
                If Left(valorencontrado, 1) = COMILLA_SIMPLE Then
                    valorencontrado = Mid(valorencontrado, 2)
                End If
                If Right(valorencontrado, 1) = COMILLA_SIMPLE Then
                    valorencontrado = Mid(valorencontrado, 1, Len(valorencontrado) - 1)
                End If
            End If

        End If

        Return valorencontrado
    End Function

    ''' <summary>
    ''' The statement is appended as one line to a file chosen by tienda: SIN_TIENDA selects the
    ''' first migration file, and any other value selects the second. The path is the assembly
    ''' directory with no separator added, so the file constants must supply their own leading
    ''' separator.
    ''' </summary>
    Private Sub GrabaSentenciasMigracion(sentencia As String, tienda As String)

        Const PALABRAS_CLAVE_A_SUSTITUIR As String = ""

        sentencia = Replace(sentencia, FIN_DE_SENTENCIA, PALABRAS_CLAVE_A_SUSTITUIR)

        Dim ruta As String = ObtenerRutaEnsamblado()

        Dim archivo As String
        If tienda = SIN_TIENDA Then
            archivo = ruta & ARCHIVO_COMANDOS_MIGRACION_1

        Else
            archivo = ruta & ARCHIVO_COMANDOS_MIGRACION_2
        End If
        ' True opens the file for appending, and the file is created if it does not exist.
        Dim escritor As New System.IO.StreamWriter(archivo, True)
        escritor.WriteLine(sentencia)
        escritor.Close()

    End Sub

    ''' <summary>
    ''' For file-based sources, the name is the DataSource file name up to its first PUNTO. For the
    ''' SQL providers it is the Database name instead. Both are returned uppercased, and the
    ''' provider check has the same lowercase requirement as the constructor.
    ''' </summary>
    Public Function obtenerNombreBD() As String
        Dim nombre As String = ""

        nombre = Split(System.IO.Path.GetFileName(_conexion.DataSource), PUNTO)(0)

        If LCase(_conexion.ConnectionString).Contains(PROVEEDOR_SQLNCLI) Or LCase(_conexion.ConnectionString).Contains(PROVEEDOR_SQLOLEDB) Then
            nombre = _conexion.Database
        End If

        Return UCase(nombre)
    End Function

    ''' <summary>
    ''' This returns the directory of the assembly that called it, which for the calls shown is this
    ''' class's own assembly. BARRA_INVERTIDA is added only when conBarra is True.
    ''' </summary>
    Private Function ObtenerRutaEnsamblado(Optional conBarra As Boolean = False) As String
        Dim ruta As String

        ruta = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetCallingAssembly.Location)

        If conBarra Then
            ruta = ruta & BARRA_INVERTIDA
        End If

        Return ruta
    End Function

End Class
