' Drives the expense form. The constructor picks a database file from the application folder,
' opens one shared OleDb connection and creates the Indices and importes tables when the schema
' does not list them; Load then fills the grids. CargarGrid is the refresh path: it lists each
' category from Indices, places each amount from importes in the month column whose Tag has the
' same month and year, and sums the columns into gridTotales and the grand total box. Clicking a
' month cell stores the category code and column date in form fields, which cmdGuardar_Click uses
' to replace that month's amount. New categories go through the concept panel with code max+1, and
' each saving, adding or deleting handler ends by calling CargarGrid again.
Imports System.Data.OleDb
Public Class frmPrincipal

    ''' <summary>
    ''' Set by ObtenerNombreBD together with clave_bd; LeerCadenaConexion reads both, so
    ''' ObtenerNombreBD has to run before the connection string is built.
    ''' </summary>
    Dim nombre_bd As String = ""
    Dim clave_bd As String = ""
    ''' <summary>
    ''' Single connection opened in the constructor and handed to ConexionBD, Redimensionar and
    ''' Colorear; FormClosing closes it.
    ''' </summary>
    Public con As OleDbConnection
    Dim objConexionBD As ConexionBD
    Dim cadenaDB As String
    ''' <summary>
    ''' Category code of the last clicked row, or of the category just created; cmdGuardar_Click
    ''' writes the amount under this code and the Eliminar column deletes by it.
    ''' </summary>
    Dim indice_seleccionado As Long = 0
    ''' <summary>
    ''' Date copied from the Tag of the clicked month column; only its month and year decide which
    ''' column later shows an amount and which rows the delete condition replaces, but the full
    ''' value is stored in the inserted row.
    ''' </summary>
    Dim fecha_seleccionada As Date
    ''' <summary>
    ''' Holds "Nuevo" after cmdNuevoGasto is pressed and "Editar" after a month cell is clicked;
    ''' btnGuardarDescrip_Click inserts only while it is "Nuevo".
    ''' </summary>
    Dim accion As String = ""
    Dim objColor As Colorear
    ''' <summary>
    ''' Passed to the Redimensionar and Colorear constructors together with procesador, as they
    ''' stand when the constructor runs.
    ''' </summary>
    Public disco_num As String
    Public procesador As String
    Public tam As Redimensionar

    ''' <summary>
    ''' Order matters here: the file name and password are chosen before the connection string is
    ''' built, the connection is opened before ConexionBD wraps it, and crearTablas needs
    ''' objConexionBD. An exception inside the Try is shown when the connection could not be opened,
    ''' and Load then closes the form; other exceptions are discarded, so the form still shows, and
    ''' members assigned after the failing step keep Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ObtenerNombreBD()
        cadenaDB = LeerCadenaConexion()
        ' The OleDbConnection is created outside the Try, so con is assigned even when opening
        ' fails, and FormClosing can call Close on it.
        con = New OleDbConnection(cadenaDB)
        Try
            con.Open()
            objConexionBD = New ConexionBD(con)
            crearTablas()
            tam = New Redimensionar(con, disco_num, procesador)
            ' Colorear receives, as its fourth argument, the assembly name joined by "-" to the
            ' form's full type name, so the text before the hyphen is its table prefix.
            objColor = New Colorear(con, disco_num, procesador,
                                    System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + "-" + Me.GetType.ToString)
            objColor.ColorearFormulario(Me)
            ' Passes the form's designed size and the primary screen's working area (the screen
            ' without the taskbar) to CambiarTamaño.
            tam.CambiarTamaño(Me, Me.Width, Me.Height, Screen.PrimaryScreen.WorkingArea.Width, Screen.PrimaryScreen.WorkingArea.Height, True)
        Catch ex As Exception
            If objConexionBD Is Nothing Then MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a Jet 4.0 OLE DB string for the chosen file in the application folder; "Jet
    ''' OLEDB:Database Password" is the Jet property for opening a password-protected .mdb. A wrong
    ''' name or password makes Open in the constructor throw, and that error is caught there.
    ''' </summary>
    Private Function LeerCadenaConexion() As String
        '"Provider = System.Data.OleDb "Microsoft.Jet.OLEDB.4.0; 4.0 para bases de Access 97, y 12.0 para Access  07 en adelante
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" +
                Application.StartupPath + "\" + nombre_bd + ";Jet OLEDB:Database Password=" +
                clave_bd + ";"
    End Function

    ''' <summary>
    ''' Paints the grand-total box yellow, then does the first fill of both grids; this uses
    ''' objConexionBD created in the constructor, and without it the form closes once Load ends.
    ''' </summary>
    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtTotalGeneral.BackColor = Color.Yellow
        If objConexionBD Is Nothing Then
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Exit Sub
        End If

        CargarGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds both grids in three passes: headers and date Tags from dtpFecha, one row per
    ''' category, then amounts placed by month and year. The window spans twelve months starting one
    ''' month before the picker: with the picker on 15 March 2024, fecha_1 is February 2024, Fecha_2
    ''' March 2024 and fecha_12 January 2025. AddMonths clamps the day, so 31 March 2024 minus one
    ''' month gives 29 February 2024, still the right month.
    ''' </summary>
    Public Sub CargarGrid()
        Dim fecha As Date
        Dim sql As String
        Dim dr As DataTableReader
        Dim f As Date
        Dim valor_importe As Double

        ' Rows are cleared so each call rebuilds the grid instead of appending; the categories are
        ' read again below.
        If gridGastos.Rows.Count > 0 Then
            gridGastos.Rows.Clear()
        End If

        ' Each header comes from a fresh copy of the picker value plus an offset: -1 for fecha_1,
        ' 0 for Fecha_2 and +1 to +10 for the rest.
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(-1)
        gridGastos.Columns("fecha_1").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        gridGastos.Columns("Fecha_2").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(1)
        gridGastos.Columns("Fecha_3").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(2)
        gridGastos.Columns("fecha_4").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(3)
        gridGastos.Columns("fecha_5").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(4)
        gridGastos.Columns("fecha_6").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(5)
        gridGastos.Columns("fecha_7").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(6)
        gridGastos.Columns("fecha_8").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(7)
        gridGastos.Columns("fecha_9").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(8)
        gridGastos.Columns("fecha_10").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(9)
        gridGastos.Columns("fecha_11").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(10)
        gridGastos.Columns("fecha_12").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        ' Tags hold full Date values per column; the amount loop compares their month and year
        ' with importes.Fecha, and gridGastos_CellClick copies them into fecha_seleccionada, so
        ' headers and Tags have to use the same offsets.
        gridGastos.Columns("fecha_1").Tag = fecha.AddMonths(-1)
        gridGastos.Columns("Fecha_2").Tag = dtpFecha.Value
        gridGastos.Columns("Fecha_3").Tag = fecha.AddMonths(1)
        gridGastos.Columns("fecha_4").Tag = fecha.AddMonths(2)
        gridGastos.Columns("fecha_5").Tag = fecha.AddMonths(3)
        gridGastos.Columns("fecha_6").Tag = fecha.AddMonths(4)
        gridGastos.Columns("fecha_7").Tag = fecha.AddMonths(5)
        gridGastos.Columns("fecha_8").Tag = fecha.AddMonths(6)
        gridGastos.Columns("fecha_9").Tag = fecha.AddMonths(7)
        gridGastos.Columns("fecha_10").Tag = fecha.AddMonths(8)
        gridGastos.Columns("fecha_11").Tag = fecha.AddMonths(9)
        gridGastos.Columns("fecha_12").Tag = fecha.AddMonths(10)
        '*************************************************
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(-1)
        ' The totals grid gets the same month names on matching columns, so total_n lines up under
        ' fecha_n.
        gridTotales.Columns("total_1").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        gridTotales.Columns("total_2").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(1)
        gridTotales.Columns("total_3").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(2)
        gridTotales.Columns("total_4").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(3)
        gridTotales.Columns("total_5").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(4)
        gridTotales.Columns("total_6").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(5)
        gridTotales.Columns("total_7").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(6)
        gridTotales.Columns("total_8").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(7)
        gridTotales.Columns("total_9").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(8)
        gridTotales.Columns("total_10").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(9)
        gridTotales.Columns("total_11").HeaderText = retornaMes(fecha.Month)
        fecha = dtpFecha.Value
        fecha = fecha.AddMonths(10)
        gridTotales.Columns("total_12").HeaderText = retornaMes(fecha.Month)

        '--------------------------------------------------------------------
        sql = "select * From Indices order by codigo_indice"
        ' One grid row per category in code order; the hidden codigo_indice cell carries the key
        ' used by the amount query and by CellClick.
        dr = objConexionBD.ConsultaBD_DataTableReader(sql)
        Dim row As Integer
        While dr.Read
            row = gridGastos.Rows.Add()
            gridGastos.Rows(row).Cells("Concepto").Value = dr("Concepto")
            gridGastos.Rows(row).Cells("codigo_indice").Value = dr("codigo_indice")
        End While
        dr.Close()
        '--------------------------------------------------------------------

        'Carga de los gastos de cada Mes
        For Each fila As DataGridViewRow In gridGastos.Rows
            Dim m As Integer
            m = -1
            ' The code is concatenated into the SQL text as a number; each category gets its own
            ' query, so the number of queries grows with the number of categories.
            sql = "Select * From importes Where Codigo_Indice=" & fila.Cells("codigo_indice").Value
            dr = objConexionBD.ConsultaBD_DataTableReader(sql)
            While dr.Read
                ' The amount is read into a Double, and the record's month and year are then
                ' compared against each column Tag; a record outside the twelve-month window
                ' matches no column and is not shown.
                valor_importe = dr("Importe")
                f = dr("Fecha")
                m = f.Month
                Dim y As Integer = f.Year
                ' The loop walks every column but only the twelve month columns have a branch, so
                ' each record is tested once against each month column. Example: a record dated 10
                ' April 2024 with the picker in March 2024 matches only Fecha_3, whose Tag is
                ' April 2024. When two records fall in the same month and year, the one read last
                ' overwrites the cell.
                For i As Integer = 0 To (gridGastos.Columns.Count - 1)
                    If gridGastos.Columns("fecha_1").Index = i Then
                        If (Month(gridGastos.Columns("fecha_1").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_1").Tag) = y) Then
                            fila.Cells("fecha_1").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("Fecha_2").Index = i Then
                        If (Month(gridGastos.Columns("Fecha_2").Tag) = m) And
                            (Year(gridGastos.Columns("Fecha_2").Tag) = y) Then
                            fila.Cells("Fecha_2").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("Fecha_3").Index = i Then
                        If (Month(gridGastos.Columns("Fecha_3").Tag) = m) And
                            (Year(gridGastos.Columns("Fecha_3").Tag) = y) Then
                            fila.Cells("Fecha_3").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_4").Index = i Then
                        If (Month(gridGastos.Columns("fecha_4").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_4").Tag) = y) Then
                            fila.Cells("fecha_4").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_5").Index = i Then
                        If (Month(gridGastos.Columns("fecha_5").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_5").Tag) = y) Then
                            fila.Cells("fecha_5").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_6").Index = i Then
                        If (Month(gridGastos.Columns("fecha_6").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_6").Tag) = y) Then
                            fila.Cells("fecha_6").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_7").Index = i Then
                        If (Month(gridGastos.Columns("fecha_7").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_7").Tag) = y) Then
                            fila.Cells("fecha_7").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_8").Index = i Then
                        If (Month(gridGastos.Columns("fecha_8").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_8").Tag) = y) Then
                            fila.Cells("fecha_8").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_9").Index = i Then
                        If (Month(gridGastos.Columns("fecha_9").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_9").Tag) = y) Then
                            fila.Cells("fecha_9").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_10").Index = i Then
                        If (Month(gridGastos.Columns("fecha_10").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_10").Tag) = y) Then
                            fila.Cells("fecha_10").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_11").Index = i Then
                        If (Month(gridGastos.Columns("fecha_11").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_11").Tag) = y) Then
                            fila.Cells("fecha_11").Value = valor_importe
                        End If
                    ElseIf gridGastos.Columns("fecha_12").Index = i Then
                        If (Month(gridGastos.Columns("fecha_12").Tag) = m) And
                            (Year(gridGastos.Columns("fecha_12").Tag) = y) Then
                            fila.Cells("fecha_12").Value = valor_importe
                        End If
                    End If
                Next i
            End While
            ' The reader is closed before the next category's query reuses dr.
            dr.Close()
        Next
        '-----------------------------------------------------
        'Total para cada mes, el total General se calcula al final
        '-----------------------------------------------------
        Dim total_1 As Double = 0
        ' Column sums for the twelve months, added row by row below.
        Dim total_2 As Double = 0
        Dim total_3 As Double = 0
        Dim total_4 As Double = 0
        Dim total_5 As Double = 0
        Dim total_6 As Double = 0
        Dim total_7 As Double = 0
        Dim total_8 As Double = 0
        Dim total_9 As Double = 0
        Dim total_10 As Double = 0
        Dim total_11 As Double = 0
        Dim total_12 As Double = 0

        For Each fila As DataGridViewRow In gridGastos.Rows
            ' Empty cells hold Nothing, which late-bound addition treats as zero, so months
            ' without an amount add nothing. Example: 100, an empty cell and 50.5 in fecha_1 give
            ' total_1 = 150.5.
            total_1 += fila.Cells("fecha_1").Value
            total_2 += fila.Cells("Fecha_2").Value
            total_3 += fila.Cells("Fecha_3").Value
            total_4 += fila.Cells("fecha_4").Value
            total_5 += fila.Cells("fecha_5").Value
            total_6 += fila.Cells("fecha_6").Value
            total_7 += fila.Cells("fecha_7").Value
            total_8 += fila.Cells("fecha_8").Value
            total_9 += fila.Cells("fecha_9").Value
            total_10 += fila.Cells("fecha_10").Value
            total_11 += fila.Cells("fecha_11").Value
            total_12 += fila.Cells("fecha_12").Value
        Next

        '****************************************************
        '------    Totales por mes -----
        If gridTotales.Rows.Count > 0 Then
            ' The totals grid is emptied and then given exactly one row, whose first cell reads
            ' TOTAL.
            gridTotales.Rows.Clear()
        End If
        '****************************************************
        gridTotales.Rows.Add()
        gridTotales.Rows(0).Cells("texto_Totales").Value = "TOTAL"

        ' Only sums above zero are shown, so a month summing to zero or less stays blank. The
        ' grand total below still adds all twelve sums and shows them with two decimals through
        ' FormatNumber, e.g. 150.5 and 200 give 350.50 with the current culture's separators.
        If total_1 > 0 Then
            gridTotales.Rows(0).Cells("total_1").Value = total_1
        End If
        If total_2 > 0 Then
            gridTotales.Rows(0).Cells("total_2").Value = total_2
        End If
        If total_3 > 0 Then
            gridTotales.Rows(0).Cells("total_3").Value = total_3
        End If
        If total_4 > 0 Then
            gridTotales.Rows(0).Cells("total_4").Value = total_4
        End If
        If total_5 > 0 Then
            gridTotales.Rows(0).Cells("total_5").Value = total_5
        End If
        If total_6 > 0 Then
            gridTotales.Rows(0).Cells("total_6").Value = total_6
        End If
        If total_7 > 0 Then
            gridTotales.Rows(0).Cells("total_7").Value = total_7
        End If
        If total_8 > 0 Then
            gridTotales.Rows(0).Cells("total_8").Value = total_8
        End If
        If total_9 > 0 Then
            gridTotales.Rows(0).Cells("total_9").Value = total_9
        End If
        If total_10 > 0 Then
            gridTotales.Rows(0).Cells("total_10").Value = total_10
        End If
        If total_11 > 0 Then
            gridTotales.Rows(0).Cells("total_11").Value = total_11
        End If
        If total_12 > 0 Then
            gridTotales.Rows(0).Cells("total_12").Value = total_12
        End If

        '----------------

        txtTotalGeneral.Text = FormatNumber((total_1 + total_2 + total_3 + total_4 + total_5 +
                                            total_6 + total_7 + total_8 + total_9 + total_10 + total_11 + total_12), 2)

    End Sub

    ''' <summary>
    ''' Maps month numbers 1 to 12 to Spanish month names for the headers; any other number returns
    ''' an empty string. Date.Month lies in 1 to 12, so the callers here get a name.
    ''' </summary>
    Private Function retornaMes(mes_num As Integer) As String
        Dim m As String = ""
        Select Case mes_num
            Case 1
                m = "Enero"
            Case 2
                m = "Febrero"
            Case 3
                m = "Marzo"
            Case 4
                m = "Abril"
            Case 5
                m = "Mayo"
            Case 6
                m = "Junio"
            Case 7
                m = "Julio"
            Case 8
                m = "Agosto"
            Case 9
                m = "Septiembre"
            Case 10
                m = "Octubre"
            Case 11
                m = "Noviembre"
            Case 12
                m = "Diciembre"
        End Select
        retornaMes = m
    End Function

    ''' <summary>
    ''' Returns the Concepto of the category with the given code, using the first row read, or an
    ''' empty string when no row has that code.
    ''' </summary>
    Public Function ObtenerDescripcion(cod As Integer) As String
        Dim dr As DataTableReader
        Dim descripcion As String = ""
        Dim sql As String = "select Concepto from indices " &
                                       "Where codigo_indice=" & cod
        dr = objConexionBD.ConsultaBD_DataTableReader(sql)
        If dr.Read Then
            descripcion = dr("Concepto")
        End If
        dr.Close()
        ObtenerDescripcion = descripcion
    End Function

    ''' <summary>
    ''' Returns the Importe of the first importes row the reader yields for the code, with DBNull
    ''' read as 0, and writes that row's month into mes through ByRef. With no rows it returns 0 and
    ''' leaves mes as the caller passed it. The query has no ORDER BY, so which row comes first is
    ''' up to the database.
    ''' </summary>
    Public Function ObtenerImporte(cod As Integer, ByRef mes As Integer) As Double
        Dim dr As DataTableReader
        Dim i As Double = 0
        Dim sql_imp As String = "Select * From importes Where Codigo_Indice=" & cod
        dr = objConexionBD.ConsultaBD_DataTableReader(sql_imp)
        If dr.Read Then
            i = IIf(IsDBNull(dr("Importe")), 0, dr("Importe"))
            Dim f As Date = dr("Fecha")
            mes = f.Month
        End If
        dr.Close()
        Return i
    End Function

    ''' <summary>
    ''' Probes a fixed list of file names in the application folder, keeps the first one that
    ''' exists, sets nombre_bd and the password that goes with it, then exits. The order is
    ''' BaseDatos1.mdb, then _12 down to _0, then _27 down to _13, then _28 up to _49, so if both
    ''' BaseDatos1_5.mdb and BaseDatos1_40.mdb are present, _5 is used. When no file matches, both
    ''' fields keep their initial values.
    ''' </summary>
    Public Sub ObtenerNombreBD()

        If IO.File.Exists(Application.StartupPath & "\BaseDatos1.mdb") Then
            nombre_bd = "BaseDatos1.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_12
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_12.mdb") Then
            nombre_bd = "BaseDatos1_12.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_11
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_11.mdb") Then
            nombre_bd = "BaseDatos1_11.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_10
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_10.mdb") Then
            nombre_bd = "BaseDatos1_10.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_9
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_9.mdb") Then
            nombre_bd = "BaseDatos1_9.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_8
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_8.mdb") Then
            nombre_bd = "BaseDatos1_8.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_7
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_7.mdb") Then
            nombre_bd = "BaseDatos1_7.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_6
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_6.mdb") Then
            nombre_bd = "BaseDatos1_6.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_5
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_5.mdb") Then
            nombre_bd = "BaseDatos1_5.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_4
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_4.mdb") Then
            nombre_bd = "BaseDatos1_4.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_3
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_3.mdb") Then
            nombre_bd = "BaseDatos1_3.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_2
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_2.mdb") Then
            nombre_bd = "BaseDatos1_2.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_1
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_1.mdb") Then
            nombre_bd = "BaseDatos1_1.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_0
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_0.mdb") Then
            nombre_bd = "BaseDatos1_0.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_27
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_27.mdb") Then
            nombre_bd = "BaseDatos1_27.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_26
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_26.mdb") Then
            nombre_bd = "BaseDatos1_26.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_25
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_25.mdb") Then
            nombre_bd = "BaseDatos1_25.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_24
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_24.mdb") Then
            nombre_bd = "BaseDatos1_24.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_23
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_23.mdb") Then
            nombre_bd = "BaseDatos1_23.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_22
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_22.mdb") Then
            nombre_bd = "BaseDatos1_22.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_21
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_21.mdb") Then
            nombre_bd = "BaseDatos1_21.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_20
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_20.mdb") Then
            nombre_bd = "BaseDatos1_20.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_19
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_19.mdb") Then
            nombre_bd = "BaseDatos1_19.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_18
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_18.mdb") Then
            nombre_bd = "BaseDatos1_18.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_17
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_17.mdb") Then
            nombre_bd = "BaseDatos1_17.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_16
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_16.mdb") Then
            nombre_bd = "BaseDatos1_16.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_15
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_15.mdb") Then
            nombre_bd = "BaseDatos1_15.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_14
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_14.mdb") Then
            nombre_bd = "BaseDatos1_14.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_13
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_13.mdb") Then
            nombre_bd = "BaseDatos1_13.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_28
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_28.mdb") Then
            nombre_bd = "BaseDatos1_28.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_29
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_29.mdb") Then
            nombre_bd = "BaseDatos1_29.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_30
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_30.mdb") Then
            nombre_bd = "BaseDatos1_30.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_31
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_31.mdb") Then
            nombre_bd = "BaseDatos1_31.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_32
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_32.mdb") Then
            nombre_bd = "BaseDatos1_32.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_33
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_33.mdb") Then
            nombre_bd = "BaseDatos1_33.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_34
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_34.mdb") Then
            nombre_bd = "BaseDatos1_34.mdb"
            clave_bd = "<db-password-1>"
            Exit Sub
        End If
        'BaseDatos1_35
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_35.mdb") Then
            ' From _35 through _40 a second password value is used.
            nombre_bd = "BaseDatos1_35.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_36
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_36.mdb") Then
            nombre_bd = "BaseDatos1_36.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_37
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_37.mdb") Then
            nombre_bd = "BaseDatos1_37.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_38
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_38.mdb") Then
            nombre_bd = "BaseDatos1_38.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_39
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_39.mdb") Then
            nombre_bd = "BaseDatos1_39.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_40
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_40.mdb") Then
            nombre_bd = "BaseDatos1_40.mdb"
            clave_bd = "<db-password-2>"
            Exit Sub
        End If
        'BaseDatos1_41
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_41.mdb") Then
            ' From _41 through _49 a third password value is used.
            nombre_bd = "BaseDatos1_41.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_42
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_42.mdb") Then
            nombre_bd = "BaseDatos1_42.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_43
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_43.mdb") Then
            nombre_bd = "BaseDatos1_43.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_44
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_44.mdb") Then
            nombre_bd = "BaseDatos1_44.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_45
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_45.mdb") Then
            nombre_bd = "BaseDatos1_45.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_46
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_46.mdb") Then
            nombre_bd = "BaseDatos1_46.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_47
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_47.mdb") Then
            nombre_bd = "BaseDatos1_47.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_48
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_48.mdb") Then
            nombre_bd = "BaseDatos1_48.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If
        'BaseDatos1_49
        If IO.File.Exists(Application.StartupPath & "\BaseDatos1_49.mdb") Then
            nombre_bd = "BaseDatos1_49.mdb"
            clave_bd = "<db-password-3>"
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which closes the shared connection.
    ''' </summary>
    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any error from closing is caught and ignored, so it does not interrupt the form's closing.
    ''' </summary>
    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            con.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Saving acts as a replace: importes rows of the selected code in the selected month are deleted,
    ''' then one new row is inserted. It relies on indice_seleccionado and fecha_seleccionada from
    ''' the last grid click; an empty amount box does nothing.
    ''' </summary>
    Private Sub cmdGuardar_Click(sender As Object, e As EventArgs) Handles cmdGuardar.Click
        Dim texto As String
        If txtImporte.Text.Length > 0 Then
            ' The month goes into two Jet #...# literals formatted as M/1/yyyy; the backslashes keep
            ' the slashes literal so the culture's date separator is not substituted. Example: 5
            ' March 2024 gives Fecha >= #3/1/2024# and Fecha < #4/1/2024#.
            objConexionBD.Delete_BD_Local("Importes", "",
                                          False,
                                          "Codigo_Indice=" & CStr(indice_seleccionado) & " and Fecha >= #" &
                                          Format(fecha_seleccionada, "M\/1\/yyyy") & "# and Fecha < #" &
                                          Format(fecha_seleccionada.AddMonths(1), "M\/1\/yyyy") & "#")

            ' Insert_BD_Local receives name=value pairs separated by semicolons: code 3 and amount
            ' 120.5 give "Codigo_Indice=3;", then the date as CStr renders it, then
            ' "Importe=120.5;" with the amount text as typed.
            texto = "Codigo_Indice=" & CStr(indice_seleccionado) & ";"
            texto = texto & "Fecha=" & CStr(fecha_seleccionada) & ";"

            texto = texto & "Importe=" & txtImporte.Text & ";"
            objConexionBD.Insert_BD_Local("Importes", texto, "", False, "")
            ' The boxes are cleared and the amount panel hidden before reloading, so the grid then
            ' shows the stored value.
            limpiarCajas()
            Panel2.Visible = False
            CargarGrid()
        End If
    End Sub

    ''' <summary>
    ''' Resets the month counter label and both entry boxes.
    ''' </summary>
    Public Sub limpiarCajas()
        lblNumMeses.Text = "0"
        txtConcepto.Text = ""
        txtImporte.Text = ""
    End Sub

    ''' <summary>
    ''' The next category code is the highest existing codigo_indice plus one. On an empty table MAX
    ''' returns DBNull, read as 0, so the first code is 1; codes 1, 2 and 7 give 8. Codes below the
    ''' maximum freed by deletion are not reused, while deleting the highest code lets it be issued
    ''' again.
    ''' </summary>
    Public Function Obtenerindice() As Integer
        Dim i As Integer = 1
        Dim sql As String = "select max(codigo_indice) as maxima from indices"
        Dim dr As DataTableReader = objConexionBD.ConsultaBD_DataTableReader(sql)
        If dr.Read Then
            i = IIf(IsDBNull(dr("maxima")), 0, dr("maxima")) + 1
        End If
        dr.Close()
        Return i
    End Function

    ''' <summary>
    ''' Enter saves directly by calling the click handler with Nothing as event arguments; every
    ''' other key is replaced by the character textoNumerico returns for it, given the box and the
    ''' value 2.
    ''' </summary>
    Private Sub txtImporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Enter) Then
            cmdGuardar_Click(Me.cmdGuardar, Nothing)
        Else
            Dim objComprobar As New Comprobaciones
            e.KeyChar = objComprobar.textoNumerico(e.KeyChar, sender, 2)
        End If
    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. A month cell opens the amount panel with the cell's
    ''' value and sets the code, date and action used later by cmdGuardar_Click; the image column
    ''' deletes the category; a click on the Concepto column only records the code and hides the
    ''' concept panel.
    ''' </summary>
    Private Sub gridGastos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridGastos.CellClick
        If e.RowIndex > -1 Then
            Dim fila As Integer = e.RowIndex
            indice_seleccionado = gridGastos.Rows(fila).Cells("codigo_indice").Value
            Panel3.Visible = False
            If gridGastos.Columns("fecha_1").Index = e.ColumnIndex Then
                Panel2.Visible = True
                ' An empty cell holds Nothing, which leaves the box empty.
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_1").Value
                fecha_seleccionada = gridGastos.Columns("fecha_1").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("Fecha_2").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("Fecha_2").Value
                fecha_seleccionada = gridGastos.Columns("Fecha_2").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("Fecha_3").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("Fecha_3").Value
                fecha_seleccionada = gridGastos.Columns("Fecha_3").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_4").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_4").Value
                fecha_seleccionada = gridGastos.Columns("fecha_4").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_5").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_5").Value
                fecha_seleccionada = gridGastos.Columns("fecha_5").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_6").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_6").Value
                fecha_seleccionada = gridGastos.Columns("fecha_6").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_7").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_7").Value
                fecha_seleccionada = gridGastos.Columns("fecha_7").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_8").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_8").Value
                fecha_seleccionada = gridGastos.Columns("fecha_8").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_9").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_9").Value
                fecha_seleccionada = gridGastos.Columns("fecha_9").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_10").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_10").Value
                fecha_seleccionada = gridGastos.Columns("fecha_10").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_11").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_11").Value
                fecha_seleccionada = gridGastos.Columns("fecha_11").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("fecha_12").Index = e.ColumnIndex Then
                Panel2.Visible = True
                txtImporte.Text = gridGastos.Rows(fila).Cells("fecha_12").Value
                fecha_seleccionada = gridGastos.Columns("fecha_12").Tag
                accion = "Editar"
            ElseIf gridGastos.Columns("Eliminar").Index = e.ColumnIndex Then
                objConexionBD.Delete_BD_Local("Indices", "",
                                              False,
                                              "codigo_indice=" & CStr(indice_seleccionado))
                objConexionBD.Delete_BD_Local("Importes", "",
                                              False,
                                              "Codigo_Indice=" & CStr(indice_seleccionado))
                CargarGrid()
            End If
            ' Focus moves to the amount box after each row click, which through the GotFocus
            ' handler paints it yellow and selects its text.
            txtImporte.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds one to the number shown in lblNumMeses; CInt throws if the label text is not numeric.
    ''' The button and the label both start hidden in the designer.
    ''' </summary>
    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Dim numero As Integer = CInt(lblNumMeses.Text) + 1
        lblNumMeses.Text = CStr(numero)
    End Sub

    ''' <summary>
    ''' Switches to category entry: sets accion to "Nuevo", which btnGuardarDescrip_Click checks,
    ''' shows the concept panel and hides the amount panel.
    ''' </summary>
    Private Sub cmdNuevoGasto_Click(sender As Object, e As EventArgs) Handles cmdNuevoGasto.Click
        accion = "Nuevo"
        txtConcepto.Text = ""
        Panel3.Visible = True
        Panel2.Visible = False
        txtConcepto.Focus()
    End Sub

    ''' <summary>
    ''' Inserts a category only in "Nuevo" mode, using the next code from Obtenerindice; afterwards
    ''' indice_seleccionado holds that new code. The concept text goes in as typed, between
    ''' "Concepto=" and ";".
    ''' </summary>
    Private Sub btnGuardarDescrip_Click(sender As Object, e As EventArgs) Handles btnGuardarDescrip.Click
        If accion = "Nuevo" Then
            indice_seleccionado = Obtenerindice()
            Dim q As String = "codigo_indice=" & CStr(indice_seleccionado) & ";"
            q = q & "Concepto=" & txtConcepto.Text & ";"
            objConexionBD.Insert_BD_Local("Indices", q, "", False, "")
            Panel3.Visible = False
            CargarGrid()
        End If

    End Sub

    ''' <summary>
    ''' Shared by both entry boxes through the Handles list; sender is late-bound, so BackColor and
    ''' SelectAll resolve at run time on the TextBox. Selecting all lets typing replace the old
    ''' value.
    ''' </summary>
    Private Sub txtImporte_GotFocus(sender As Object, e As EventArgs) Handles txtImporte.GotFocus, txtConcepto.GotFocus
        sender.BackColor = Color.Yellow
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Restores the white background the boxes have in the designer.
    ''' </summary>
    Private Sub txtImporte_LostFocus(sender As Object, e As EventArgs) Handles txtImporte.LostFocus, txtConcepto.LostFocus
        sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' A date change moves the twelve-month window and reloads both grids from the database.
    ''' </summary>
    Private Sub dtpFecha_ValueChanged(sender As Object, e As EventArgs) Handles dtpFecha.ValueChanged
        CargarGrid()
    End Sub

    ''' <summary>
    ''' Creates Indices and importes when the schema lists no table with that exact name. Under On
    ''' Error Resume Next any failing statement, such as a CREATE for a table that already exists,
    ''' is skipped silently, so this runs on every start without stopping.
    ''' </summary>
    Public Sub crearTablas()
        Dim q As String = ""
        On Error Resume Next
        ' The restriction array filters on TABLE_TYPE = "TABLE", leaving out system tables and
        ' views.
        Dim dt As DataTable = con.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim existe As Boolean = False
        Dim i As Integer = 0
        ' Linear search that stops after the first row whose TABLE_NAME equals the wanted name.
        While i < dt.Rows.Count And existe = False
            If dt.Rows(i).Item("TABLE_NAME").ToString = "Indices" Then
                existe = True
            End If
            i += 1
        End While
        If existe = False Then
            ' Indices holds one row per category: a Long code and a 50-character concept, both
            ' required. This CREATE declares no key; new codes come from Obtenerindice.
            q = "Create table Indices (codigo_indice long not null,Concepto char(50) not null)"
            objConexionBD.GrabacionBD(q)
        End If

        existe = False
        i = 0
        While i < dt.Rows.Count And existe = False
            If dt.Rows(i).Item("TABLE_NAME").ToString = "importes" Then
                existe = True
            End If
            i += 1
        End While
        If existe = False Then
            ' importes refers to Indices only through codigo_indice; the table allows several rows
            ' for the same code and month, and CargarGrid then shows the last one read.
            q = "Create table importes (codigo_indice long not null,Fecha date,Importe Double)"
            objConexionBD.GrabacionBD(q)
        End If
    End Sub

    ''' <summary>
    ''' Reads the first row of the configuraciones table in Configuraciones.mdb in the application
    ''' folder into disco and procesador. Both are set to empty strings first, so they stay empty
    ''' when the table has no rows or a step fails. Any exception starts Insertar_PC.exe from the
    ''' same folder.
    ''' </summary>
    Public Sub ObtenerDisco_Procesador(ByRef disco As String, ByRef procesador As String)
        disco = ""
        procesador = ""
        ' This string carries no database password, unlike the one built by LeerCadenaConexion.
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" +
                Application.StartupPath + "\Configuraciones.mdb"
        Try
            Dim conn As OleDbConnection = New OleDbConnection(conStr)
            conn.Open()
            Dim c As ConexionBD = New ConexionBD(conn)
            Dim sql As String = "Select * From configuraciones"
            Dim dr As DataTableReader = c.ConsultaBD_DataTableReader(sql)
            If dr.Read Then
                disco = dr("disco_numero")
                procesador = dr("procesador")
            End If
            conn.Close()
        Catch ex As Exception
            System.Diagnostics.Process.Start(Application.StartupPath + "\Insertar_PC.exe")
        End Try
    End Sub

End Class
