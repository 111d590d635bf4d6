' Exercises the SQL that ConexionBD builds for inserts, updates with recorded incidents, deletes
' and failing statements. Each test checks results twice: by querying the database back and by
' reading ComandosMigracion1.txt in the application folder. Before each test, Preparar restores
' BaseDatos1.mdb from its saved copy (through PruebasFormulario) and empties that file, so no test
' sees another's rows or logged lines. The Jet tests use the connection held by a new
' frmPrincipal. The SQL Server test opens a copy named TIENDA.db through
' ConexionBD.AbrirConexionXTipoPrograma.
Imports ControlGastos

''' <summary>SQL that ConexionBD builds, read back from the migration log and the database.</summary>
Public Class PruebasConexionBD

    <SetUp>
    Public Sub Preparar()
        Call New PruebasFormulario().Preparar()
        File.WriteAllText(Path.Combine(Application.StartupPath, "ComandosMigracion1.txt"), "")
    End Sub

    Private Function Log() As String()
        Return File.ReadAllLines(Path.Combine(Application.StartupPath, "ComandosMigracion1.txt"))
    End Function

    Private Function Valor(c As ConexionBD, sql As String) As Object
        Dim dt As DataTable = c.ConsultaBD_DataTable(sql)
        ' Gives the first cell of the first row, or Nothing when the query returns no rows.
        Return If(dt.Rows.Count > 0, dt.Rows(0)(0), Nothing)
    End Function

    <Test>
    Public Sub Jet_InsertUpdateConIncidenciaYDelete()
        Dim f As New frmPrincipal()
        Dim c As New ConexionBD(f.con)
        ' The log is deleted rather than emptied, so the final check also shows that recording a
        ' statement recreates the file.
        File.Delete(Path.Combine(Application.StartupPath, "ComandosMigracion1.txt"))
        ' The fourth argument decides whether the statement is logged for migration. Here it is
        ' True for the Indices insert but False for the Importes insert, which is why only three
        ' lines appear in the log at the end.
        c.Insert_BD_Local("Indices", "codigo_indice=1;Concepto=Luz;", "", True, "")
        ' Fecha is passed as text formatted by the current culture, and must still read back as
        ' the same Date.
        c.Insert_BD_Local("Importes", "Codigo_Indice=1;Fecha=" & CStr(New Date(2024, 3, 5, 10, 30, 0)) & ";Importe=120.5;", "", False, "")
        ' The WHERE text contains a quoted 'Luz' and the free text contains an apostrophe. Both
        ' must survive quoting. The incident stores the new Concepto upper-cased as AGUA.
        c.Update_BD_Local("Indices", "Concepto=Agua;codigo_indice=2;", "", True, "codigo_indice=1 and Concepto = 'Luz'", True, "MOD", "Concepto||", "O'Brien")
        Assert.That(Valor(c, "select Concepto from Indices where codigo_indice=2"), [Is].EqualTo("Agua"))
        Assert.That(Valor(c, "select Fichero_incidencia from INCIDENCIAS where Tipo_Incidencia='MOD'"), [Is].EqualTo("Indices"))
        Assert.That(Valor(c, "select Valor_Final_Incidencia from INCIDENCIAS where Tipo_Incidencia='MOD'"), [Is].EqualTo("AGUA"))
        Assert.That(Valor(c, "select Texto_Libre_Incidencia from INCIDENCIAS where Tipo_Incidencia='MOD'"), [Is].EqualTo("O'Brien"))
        Assert.That(Valor(c, "select Fecha from importes"), [Is].EqualTo(New Date(2024, 3, 5, 10, 30, 0)))
        ' With an empty field list, the incident records the WHERE text in Campo_Incidencia.
        c.Update_BD_Local("Indices", "Concepto=Gas;", "", False, "codigo_indice=2", True, "SIN", "")
        Assert.That(Valor(c, "select Campo_Incidencia from INCIDENCIAS where Tipo_Incidencia='SIN'"), [Is].EqualTo("codigo_indice=2"))
        c.Delete_BD_Local("Indices", "", True, "codigo_indice=2")
        ' The log keeps each statement in its Jet form as built, including the [Indices].col
        ' prefixes in UPDATE, and in call order.
        Assert.That(Log(), [Is].EqualTo(New String() {
            "INSERT INTO Indices (codigo_indice, Concepto) VALUES (1, 'Luz')",
            "UPDATE [Indices] SET [Indices].Concepto = 'Agua', [Indices].codigo_indice = 2 WHERE codigo_indice=1 and Concepto = 'Luz'",
            "DELETE FROM Indices WHERE codigo_indice=2"}))
        Assert.That(Valor(c, "select count(*) from Indices"), [Is].EqualTo(0))
        ' A Jet #M/d/yyyy h:mm:ss# literal must match the date stored by the insert above.
        Assert.That(Valor(c, "select Importe from importes where Fecha = #3/5/2024 10:30:00#"), [Is].EqualTo(120.5))
        f.con.Close()
    End Sub

    <Test>
    Public Sub Jet_SentenciaFallida_AvisaYNoSeAnotaParaMigracion()
        Dim f As New frmPrincipal()
        Dim c As New ConexionBD(f.con)
        Dim filas As Integer
        ' The insert is expected to fail and show exactly one message box.
        Assert.That(PruebasFormulario.Aceptando(Sub() c.Insert_BD_Local("Indices", "codigo_indice=5;", "", True)), [Is].EqualTo(1))
        Assert.That(PruebasFormulario.Aceptando(Sub() filas = c.GrabacionBD("delete from NoExiste")), [Is].EqualTo(1))
        ' After a failed statement, GrabacionBD returns -1 instead of a row count.
        Assert.That(filas, [Is].EqualTo(-1))
        ' The failed insert asked to be logged, yet nothing may reach the migration file.
        Assert.That(Log(), [Is].Empty)
        f.con.Close()
    End Sub

    <Test>
    Public Sub Jet_Incidencias_SoloCambiosReales_ConFechaDeHoy()
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' es-ES uses a comma as the decimal separator, so "120,5" below means 120.5.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim f As New frmPrincipal()
            Dim c As New ConexionBD(f.con)
            c.Insert_BD_Local("Indices", "codigo_indice=1;Concepto=Luz;", "", False)
            c.Insert_BD_Local("Importes", "Codigo_Indice=1;Importe=120,5;", "", False)
            c.Update_BD_Local("Indices", "Concepto=Luz;", "", False, "codigo_indice=1", True, "IGUAL", "Concepto||")
            c.Update_BD_Local("Importes", "Importe=120,5;", "", False, "Codigo_Indice=1", True, "IGUAL", "Importe||")
            ' Updates that write the values already stored create no incident, for text and for
            ' numbers alike.
            Assert.That(Valor(c, "select count(*) from INCIDENCIAS"), [Is].EqualTo(0))
            ' The field list names "Concept", which is not a column. The update must still be
            ' applied.
            c.Update_BD_Local("Indices", "Concepto=Gas;", "", False, "codigo_indice=1", True, "MOD", "Concept||")
            Assert.That(Valor(c, "select Concepto from Indices"), [Is].EqualTo("Gas"))
            c.Update_BD_Local("Indices", "Concepto=Agua;", "", False, "codigo_indice=1", True, "HOY", "")
            ' Fecha_Inc holds today's date with no time part.
            Assert.That(Valor(c, "select Fecha_Inc from INCIDENCIAS where Tipo_Incidencia='HOY'"), [Is].EqualTo(Date.Today))
            f.con.Close()
        Finally
            ' The culture is restored even when an assertion fails, so later tests keep their own
            ' separator.
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Test>
    Public Sub SqlServer_AbreSoloBasesExistentesYUsaSuSintaxis()
        File.Copy(Path.Combine(Application.StartupPath, "BaseDatos1.orig"), Path.Combine(Application.StartupPath, "TIENDA.db"), True)
        ' A database file that does not exist gives Nothing instead of a connection.
        Assert.That(ConexionBD.AbrirConexionXTipoPrograma("NO_EXISTE.db"), [Is].Null)
        Dim c As ConexionBD = ConexionBD.AbrirConexionXTipoPrograma("TIENDA.db")
        c.GrabacionBD("create table T (a char(10), b long not null, Tienda char(10))")
        c.Insert_BD_Local("T", "a=x;b=1;", "", False)
        ' A non-empty third argument fills the Tienda column, here with T1.
        c.Insert_BD_Local("T", "a=w;b=3;", "T1", False)
        ' The tienda T2 restricts the update, so the T1 row with b=3 keeps a = w.
        c.Update_BD_Local("T", "a=v;", "T2", False, "b=3")
        Assert.That(Valor(c, "select a from T where Tienda='T1'"), [Is].EqualTo("w"))
        ' With the tienda T1 and no WHERE, rows of that tienda are updated.
        c.Update_BD_Local("T", "a=v;", "T1", False)
        Assert.That(Valor(c, "select a from T where b=3"), [Is].EqualTo("v"))
        c.Update_BD_Local("T", "a=y;b=2;", "", True, "b=1", True, "MOD", "a|b|")
        ' In SQL Server form the UPDATE has no [T]. prefixes, unlike the Jet log line.
        Assert.That(Log()(0), [Is].EqualTo("UPDATE T SET a = 'y', b = 2 WHERE b=1"))
        Assert.That(Valor(c, "select Valor_Final_Texto from INCIDENCIAS"), [Is].EqualTo("2"))
        ' The Jet function Now() is expected to run on this connection too.
        Assert.That(Valor(c, "select Now() as ahora"), [Is].Not.Null)
        ' obtenerNombreBD returns the name upper-cased.
        Assert.That(c.obtenerNombreBD(), [Does].EndWith("TIENDA.DB"))
    End Sub
End Class
