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
        Return If(dt.Rows.Count > 0, dt.Rows(0)(0), Nothing)
    End Function

    <Test>
    Public Sub Jet_InsertUpdateConIncidenciaYDelete()
        Dim f As New frmPrincipal()
        Dim c As New ConexionBD(f.con)
        c.Insert_BD_Local("Indices", "codigo_indice=1;Concepto=Luz;", "", True, "")
        c.Insert_BD_Local("Importes", "Codigo_Indice=1;Fecha=" & CStr(New Date(2024, 3, 5, 10, 30, 0)) & ";Importe=120.5;", "", False, "")
        c.Update_BD_Local("Indices", "Concepto=Agua;codigo_indice=2;", "", True, "codigo_indice=1 and Concepto = 'Luz'", True, "MOD", "Concepto||")
        Assert.That(Valor(c, "select Concepto from Indices where codigo_indice=2"), [Is].EqualTo("Agua"))
        Assert.That(Valor(c, "select Fichero_incidencia from INCIDENCIAS where Tipo_Incidencia='MOD'"), [Is].EqualTo("Indices"))
        Assert.That(Valor(c, "select Fecha from importes"), [Is].EqualTo(New Date(2024, 3, 5, 10, 30, 0)))
        c.Update_BD_Local("Indices", "Concepto=Gas;", "", False, "codigo_indice=2", True, "SIN", "")
        Assert.That(Valor(c, "select Campo_Incidencia from INCIDENCIAS where Tipo_Incidencia='SIN'"), [Is].EqualTo("codigo_indice=2"))
        c.Delete_BD_Local("Indices", "", True, "codigo_indice=2")
        Assert.That(Log(), [Is].EqualTo(New String() {
            "INSERT INTO Indices (codigo_indice, Concepto) VALUES (1, 'Luz')",
            "UPDATE [Indices] SET [Indices].Concepto = 'Agua', [Indices].codigo_indice = 2 WHERE codigo_indice=1 and Concepto = 'Luz'",
            "DELETE FROM Indices WHERE codigo_indice=2"}))
        Assert.That(Valor(c, "select count(*) from Indices"), [Is].EqualTo(0))
        Assert.That(Valor(c, "select Importe from importes where Fecha = #3/5/2024 10:30:00#"), [Is].EqualTo(120.5))
        f.con.Close()
    End Sub

    <Test>
    Public Sub SqlServer_AbreSoloBasesExistentesYUsaSuSintaxis()
        File.Copy(Path.Combine(Application.StartupPath, "BaseDatos1.orig"), Path.Combine(Application.StartupPath, "TIENDA.db"), True)
        Assert.That(ConexionBD.AbrirConexionXTipoPrograma("NO_EXISTE.db"), [Is].Null)
        Dim c As ConexionBD = ConexionBD.AbrirConexionXTipoPrograma("TIENDA.db")
        c.GrabacionBD("create table T (a char(10), b long not null)")
        c.Insert_BD_Local("T", "a=x;b=1;", "", False)
        c.Update_BD_Local("T", "a=y;b=2;", "", True, "b=1", True, "MOD", "a|b|")
        Assert.That(Log()(0), [Is].EqualTo("UPDATE T SET a = 'y', b = 2 WHERE b=1"))
        Assert.That(Valor(c, "select Valor_Final_Texto from INCIDENCIAS"), [Is].EqualTo("2"))
        Assert.That(Valor(c, "select Now() as ahora"), [Is].Not.Null)
        Assert.That(c.obtenerNombreBD(), [Does].EndWith("TIENDA.DB"))
    End Sub
End Class
