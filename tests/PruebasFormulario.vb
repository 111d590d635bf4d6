' Drives frmPrincipal as the start creates it, on a fresh copy of BaseDatos1.mdb that Preparar
' restores before each test. Private event handlers are called by reflection, and message boxes
' are closed by a timer. Field f holds the form opened last. Consultar reads results through that
' form's connection, so it works only while the form is open. Aceptando is shared, and
' PruebasConexionBD also uses it to count warnings.
Imports System.Reflection
Imports ControlGastos

''' <summary>Jobs of the window, through frmPrincipal as the start creates it, on copies of the shipped databases.</summary>
Public Class PruebasFormulario
    Private f As frmPrincipal

    <SetUp>
    Public Sub Preparar()
        Dim carpeta As String = Application.StartupPath
        ' The first run saves the shipped database as BaseDatos1.orig. Every later Preparar copies
        ' it back, so each test starts from the shipped data.
        If Not File.Exists(Path.Combine(carpeta, "BaseDatos1.orig")) Then File.Copy(Path.Combine(carpeta, "BaseDatos1.mdb"), Path.Combine(carpeta, "BaseDatos1.orig"))
        File.Copy(Path.Combine(carpeta, "BaseDatos1.orig"), Path.Combine(carpeta, "BaseDatos1.mdb"), True)
    End Sub

    Private Function Abrir() As frmPrincipal
        f = New frmPrincipal()
        f.Show()
        ' DoEvents handles the messages that Show queued before the test reads the form.
        Application.DoEvents()
        Return f
    End Function

    Private Sub Invocar(nombre As String, ParamArray argumentos() As Object)
        ' Handlers are private instance methods. A misspelt name makes GetMethod return Nothing,
        ' and the test then fails with that exception.
        GetType(frmPrincipal).GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, argumentos)
    End Sub

    ''' <summary>Runs accion, accepting each message box it shows; returns how many were shown.</summary>
    Friend Shared Function Aceptando(accion As Action) As Integer
        Dim vistas As Integer = 0
        ' This timer's Tick runs only while a message loop pumps, such as the one a modal box runs
        ' while accion waits.
        Dim reloj As New Timer With {.Interval = 300}
        AddHandler reloj.Tick, Sub()
                                   ' Each tick closes every open form other than frmPrincipal and
                                   ' counts it. A window still open at the next tick would be
                                   ' counted again.
                                   For Each ventana As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not TypeOf ventana Is frmPrincipal Then
                                           vistas += 1
                                           ventana.Close()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            ' Disposing stops the timer even when accion throws, so it cannot close windows of a
            ' later test.
            reloj.Dispose()
        End Try
        Return vistas
    End Function

    Private Function Consultar(sql As String) As Object
        Dim c As New ConexionBD(f.con)
        Dim dt As DataTable = c.ConsultaBD_DataTable(sql)
        Return If(dt.Rows.Count > 0, dt.Rows(0)(0), Nothing)
    End Function

    <Test>
    Public Sub Arranque_CreaTablasColoreaYRegistraLlamador()
        Abrir()
        ' The start creates the tables empty, sets the colour counter to 1, records the calling
        ' form in _RESTRICCION_modificar, and colours the grid.
        Assert.That(Consultar("select count(*) from Indices"), [Is].EqualTo(0))
        Assert.That(Consultar("select ultimo from _contador_color"), [Is].EqualTo(1))
        Assert.That(Consultar("select CODIGO from _RESTRICCION_modificar"), [Is].EqualTo("ControlGastos-ControlGastos.frmPrincipal"))
        Assert.That(Consultar("select count(*) from _restriccion_campos where campo_nombre='Importe'"), [Is].EqualTo(1))
        Assert.That(f.gridGastos.BackgroundColor, [Is].EqualTo(Color.FromArgb(245, 248, 252)))
        Assert.That(f.gridTotales.Rows(0).Cells("texto_Totales").Value, [Is].EqualTo("TOTAL"))
        f.Close()
    End Sub

    <Test>
    Public Sub ControlRestringido_QuedaInhabilitado()
        Abrir()
        ' A restriction row names the form and button. The form must be reopened because the
        ' restriction is read at start, and other buttons stay enabled.
        Call New ConexionBD(f.con).GrabacionBD("insert into ControlGastos_restriccion_modificar values ('-frmPrincipal-cmdNuevoGasto', '')")
        f.Close()
        Abrir()
        Assert.That(f.cmdNuevoGasto.Enabled, [Is].False)
        Assert.That(f.cmdSalir.Enabled, [Is].True)
        f.Close()
    End Sub

    <Test>
    Public Sub NuevoConcepto_ImporteDelMes_Reemplazo_Totales_Y_Borrado()
        Abrir()
        f.dtpFecha.Value = New Date(2024, 3, 15, 10, 30, 0)
        f.cmdNuevoGasto.PerformClick()
        f.txtConcepto.Text = "Luz"
        f.btnGuardarDescrip.PerformClick()
        Assert.That(f.ObtenerDescripcion(1), [Is].EqualTo("Luz"))
        Assert.That(f.gridGastos.Rows(0).Cells("Concepto").Value, [Is].EqualTo("Luz"))

        Dim columna As Integer = f.gridGastos.Columns("Fecha_3").Index
        Invocar("gridGastos_CellClick", f.gridGastos, New DataGridViewCellEventArgs(columna, 0))
        ' The amount is typed with the culture's decimal separator so it parses as 120.5 in any
        ' culture.
        f.txtImporte.Text = "120" & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & "5"
        f.cmdGuardar.PerformClick()
        Assert.That(f.gridGastos.Rows(0).Cells("Fecha_3").Value, [Is].EqualTo(120.5))
        Dim mes As Integer
        Assert.That(f.ObtenerImporte(1, mes), [Is].EqualTo(120.5))
        ' For an amount entered in column Fecha_3 while the date is 15 March 2024, ObtenerImporte
        ' is expected to report mes as 4.
        Assert.That(mes, [Is].EqualTo(4))

        Invocar("gridGastos_CellClick", f.gridGastos, New DataGridViewCellEventArgs(columna, 0))
        f.txtImporte.Text = "80"
        ' Pressing Enter in txtImporte saves like cmdGuardar, replacing the month's amount rather
        ' than adding a row. The count stays at 1 and the total shows 80.
        Invocar("txtImporte_KeyPress", f.txtImporte, New KeyPressEventArgs(Convert.ToChar(Keys.Enter)))
        Assert.That(f.gridGastos.Rows(0).Cells("Fecha_3").Value, [Is].EqualTo(80.0))
        Assert.That(f.gridTotales.Rows(0).Cells("total_3").Value, [Is].EqualTo(80.0))
        Assert.That(Consultar("select count(*) from importes"), [Is].EqualTo(1))

        f.dtpFecha.Value = New Date(2024, 5, 15)
        ' Moving the date to May rebuilds the grid around it, and the same amount now shows under
        ' fecha_1.
        Assert.That(f.gridGastos.Rows(0).Cells("fecha_1").Value, [Is].EqualTo(80.0))

        ' A click on the Eliminar column removes the concept's row and its amounts.
        Invocar("gridGastos_CellClick", f.gridGastos, New DataGridViewCellEventArgs(f.gridGastos.Columns("Eliminar").Index, 0))
        Assert.That(f.gridGastos.Rows.Count, [Is].EqualTo(0))
        Assert.That(Consultar("select count(*) from importes"), [Is].EqualTo(0))
        f.Close()
    End Sub

    <Test>
    Public Sub Arranque_SinBaseDeDatos_AvisaYCierra()
        Dim archivo As String = Path.Combine(Application.StartupPath, "BaseDatos1.mdb")
        File.Delete(archivo)
        ' Without the database, the start shows one warning and the form never becomes visible.
        Assert.That(Aceptando(Sub() Abrir()), [Is].EqualTo(1))
        Assert.That(f.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub Importe_SoloAdmiteNumeroConDosDecimales()
        Abrir()
        f.txtImporte.Text = ""
        Dim separador As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' Traced for the separator ",": 1 and 2 are kept and a is refused, giving "12". The
        ' separator gives "12,", then 3 gives "12,3". A second separator is refused because it
        ' would make three parts. 4 gives "12,34", and 5 is refused for a third decimal.
        For Each tecla As Char In "12a" & separador & "3" & separador & "45"
            Dim e As New KeyPressEventArgs(tecla)
            Invocar("txtImporte_KeyPress", f.txtImporte, e)
            ' Calling the handler inserts nothing itself, so each key it lets through is typed
            ' into the selection here.
            If e.KeyChar <> Chr(0) Then f.txtImporte.SelectedText = e.KeyChar
        Next
        Assert.That(f.txtImporte.Text, [Is].EqualTo("12" & separador & "34"))
        f.Close()
    End Sub

    <Test>
    Public Sub Arranque_FormularioCabeEnPantalla()
        Abrir()
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' The screen must be narrower than 1008, so the form and the grid fit only if the start
        ' shrank them.
        Assert.That(area.Width, [Is].LessThan(1008))
        Assert.That(f.Width, [Is].LessThanOrEqualTo(area.Width))
        Assert.That(f.gridGastos.Right, [Is].LessThanOrEqualTo(area.Width))
        f.cmdSalir.PerformClick()
        ' Leaving through cmdSalir must close the form's connection.
        Assert.That(f.con.State, [Is].EqualTo(ConnectionState.Closed))
    End Sub

    <Test>
    Public Sub ObtenerDiscoProcesador_LeeConfiguraciones()
        Abrir()
        Dim disco As String = "x", procesador As String = "x"
        f.ObtenerDisco_Procesador(disco, procesador)
        ' The shipped Configuraciones.mdb holds DISCO1 and CPU1.
        Assert.That(disco, [Is].EqualTo("DISCO1"))
        Assert.That(procesador, [Is].EqualTo("CPU1"))
        f.Close()
    End Sub

    <Test>
    Public Sub ObtenerDiscoProcesador_SinConfiguraciones_InsertarPCGrabaEstaMaquina()
        Dim archivo As String = Path.Combine(Application.StartupPath, "Configuraciones.mdb")
        ' With Configuraciones.mdb moved away, the read is expected to start Insertar_PC, which
        ' writes this machine's name and processor count.
        File.Move(archivo, archivo & ".orig")
        Try
            Abrir()
            Dim disco As String = "x", procesador As String = "x"
            f.ObtenerDisco_Procesador(disco, procesador)
            Dim limite As Date = Now.AddSeconds(5)
            ' Waits up to 5 seconds for the file to appear, then half a second more so the tool
            ' can finish writing the row.
            While Not File.Exists(archivo) AndAlso Now < limite
                Threading.Thread.Sleep(100)
            End While
            Threading.Thread.Sleep(500)
            f.ObtenerDisco_Procesador(disco, procesador)
            Assert.That(disco, [Is].EqualTo(Environment.MachineName))
            Assert.That(procesador, [Is].Not.Empty)
            f.Close()
        Finally
            ' The file written by the tool is removed and the shipped one put back, even when the
            ' test fails.
            File.Delete(archivo)
            File.Move(archivo & ".orig", archivo)
        End Try
    End Sub
End Class
