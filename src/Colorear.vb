' Reads one colour scheme from the _colores table and paints every control of a form with it by
' walking the control tree; the scheme is picked by a counter that moves forward each time a form
' is coloured. ColorearFormulario drives the work: it loads the restricted control names, advances
' the counter with AumentarIndicecol, and reads the scheme through ObtenerColoresTabla. It then
' handles top-level controls itself while InhibirBotonesPerfil recurses into containers, choosing
' panel colours by depth. Along the way it disables buttons and date pickers named in the
' restriction list and loads a picture box named pictlogo from the LOGOS folder. When the
' constructor finds no entry for the caller, captions and grid headers met during the walk are
' collected and written once to _restriccion_campos, and the colour fields are strings that the
' Obtener properties parse, falling back to fixed colours whenever parsing fails.
Imports System.Data.OleDb
Imports System.IO

Public Class Colorear
    'Privadas
    Private Colorpadre, colorhijo, colornieto, colorbisnieto, colorTextBox, colorFondoBoton, _
            colorletra, colorzoom1, colorzoom2, colorzoom3, colorzoom4, ColorBarras, colorFoco, _
            colorResalto, colorMarcoBoton, colorLetraBoton, colorCabeceraGrid, colorFondoGrid, _
            colorFondoLista, colorLetraBotonPanel, colorFocoGrid, Color_Campo3, Color_Campo4 As String
    ''' <summary>
    ''' Captions and grid headers gathered by BuscarCampoA_Grabar during a colouring pass;
    ''' RellenaListadeRestricciones writes them out, and nothing in this class empties the list.
    ''' </summary>
    Private listacampospalabras As List(Of String) = New List(Of String)
    ''' <summary>
    ''' One connection serves every query and update here; the adapters open and close it themselves
    ''' when Fill runs, but OleDbCommand.ExecuteNonQuery in AumentarIndicecol needs it already open.
    ''' </summary>
    Private conexionEmpleada As OleDbConnection
    ''' <summary>
    ''' bdd and idprocedimiento are concatenated into table names and into the bdd filter of the
    ''' restriction queries; the text of llamador before its first hyphen becomes a table prefix.
    ''' </summary>
    Private bdd, idprocedimiento, llamador As String
    ''' <summary>
    ''' Set by the constructor from ActivaCamposMenu and turned False by
    ''' RellenaListadeRestricciones, so captions are harvested on at most one ColorearFormulario
    ''' call per instance.
    ''' </summary>
    Private tienerestriccioncampos As Boolean = True
    Private indicecol As Long
    ''' <summary>
    ''' Codigo values of the restrictions for the current form, loaded at the start of
    ''' ColorearFormulario; InhibirBotonesPerfil reads it too, so it only holds data once
    ''' ColorearFormulario has filled it.
    ''' </summary>
    Private listacontroles As List(Of String)
    ''' <summary>Coloca los colores según pantalla estándar</summary>
    Public Sub New(ByVal Conexion As OleDbConnection, _
                   ByVal disco As String, _
                   ByVal proc As String, _
                   ByVal llamador As String)

        ' llamador is assigned before ActivaCamposMenu runs because that method's lookup and
        ' insert both use Me.llamador.
        Me.llamador = llamador
        conexionEmpleada = Conexion
        bdd = disco
        idprocedimiento = proc
        ' The check both reads and writes: an unknown caller gets its row inserted and the result
        ' is True, so only the first instance created for a caller harvests captions.
        Me.tienerestriccioncampos = Me.ActivaCamposMenu()

    End Sub

    ''' <summary>Devuelve el color padre de pantalla ventanas_secundarias</summary>
    ''' <value>Color Padre</value>
    ''' <returns>Color Padre</returns>
    Public ReadOnly Property ObtenerColorPadre As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                ' The stored text is split on Chr(48) and its first three parts go to
                ' Color.FromArgb as red, green and blue through implicit string-to-integer
                ' conversion; parts 12, 34 and 56 give RGB(12,34,56). The size declared for the
                ' array is discarded because Split returns a new array.
                colores = Split(Colorpadre, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                ' Fewer than three parts, a non-numeric part or a value outside 0 to 255 all throw
                ' and land here; the field is still Nothing before ColorearFormulario has loaded a
                ' scheme, so early reads also get this fallback. Each getter below follows the
                ' same pattern with its own field and fallback.
                Return Color.WhiteSmoke
            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color hijo de pantalla ventanas_secundarias</summary>
    ''' <value>Color Hijo</value>
    ''' <returns>Color Hijo</returns>
    Public ReadOnly Property ObtenercolorHijo As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorhijo, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color nieto de pantalla ventanas_secundarias</summary>
    ''' <value>Color Nieto</value>
    ''' <returns>Color Nieto</returns>
    Public ReadOnly Property ObtenercolorNieto As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colornieto, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.DarkGray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color bisnieto de pantalla ventanas_secundarias</summary>
    ''' <value>Color Bisnieto</value>
    ''' <returns>Color Bisnieto</returns>
    Public ReadOnly Property ObtenercolorBisNieto As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorbisnieto, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.WhiteSmoke

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de cajas de texto de pantalla ventanas_secundarias</summary>
    ''' <value>Color cajas de texto</value>
    ''' <returns>Color cajas de texto</returns>
    Public ReadOnly Property ObtenercolorTextBox As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorTextBox, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de fondo de botón</summary>
    ''' <value>Color de fondo de botón</value>
    ''' <returns>Color de fondo de botón</returns>
    Public ReadOnly Property ObtenercolorFondoBoton As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorFondoBoton, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color general de las letras de pantalla ventanas_secundarias</summary>
    ''' <value>Color letra</value>
    ''' <returns>Color Letra</returns>
    Public ReadOnly Property Obtenercolorletra As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorletra, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Black

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de los botones de zoom 1 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Botones Zoom 1</value>
    ''' <returns>Color de Botones Zoom 1</returns>
    Public ReadOnly Property ObtenercolorZoom1 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorzoom1, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de los botones de zoom 2 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Botones Zoom 2</value>
    ''' <returns>Color de Botones Zoom 2</returns>
    Public ReadOnly Property ObtenercolorZoom2 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorzoom2, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de los botones de zoom 3 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Botones Zoom 3</value>
    ''' <returns>Color de Botones Zoom 3</returns>
    Public ReadOnly Property ObtenercolorZoom3 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorzoom3, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de los botones de zoom 4 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Botones Zoom 4</value>
    ''' <returns>Color de Botones Zoom 4</returns>
    Public ReadOnly Property ObtenercolorZoom4 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorzoom4, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de las barras de título y botones de zoom de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Barra de Título y Botones Zoom</value>
    ''' <returns>Color de Barra de Título y Botones Zoom</returns>
    Public ReadOnly Property ObtenerColor_Barras As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(ColorBarras, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Gray

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de las cajas de texto cuando tienen foco de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Foco de Contenedores</value>
    ''' <returns>Color de Foco de Contenedores</returns>
    Public ReadOnly Property ObtenerColor_Foco As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorFoco, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Yellow

            End Try

        End Get
    End Property
    ''' <summary>
    ''' Parses colorResalto the same way as the other getters, falling back to yellow.
    ''' </summary>
    Public ReadOnly Property ObtenerColor_Resalto As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorResalto, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Yellow

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color del marco de los botones de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Marco de Botones</value>
    ''' <returns>Color de Marco de Botones</returns>
    Public ReadOnly Property ObtenerColor_MarcoBoton As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorMarcoBoton, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Silver

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de las letras de los botones de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Letra de Botones</value>
    ''' <returns>Color de Letra de Botones</returns>
    Public ReadOnly Property ObtenerColor_Letra_Boton As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorLetraBoton, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Black

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de la cabecera del grid de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Cabecera de Grids</value>
    ''' <returns>Color de Cabecera de Grids</returns>
    Public ReadOnly Property ObtenerColor_Cabecera_Grid As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorCabeceraGrid, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Black

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color del fondo del grid de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Fondo de Grids</value>
    ''' <returns>Color de Fondo de Grids</returns>
    Public ReadOnly Property ObtenerColor_Fondo_Grid As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorFondoGrid, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Black

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de los ListBoxes de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Listas</value>
    ''' <returns>Color de Listas</returns>
    Public ReadOnly Property ObtenerColor_Fondo_Lista As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorFondoLista, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color de las letras de los botones de panel de pantalla ventanas_secundarias</summary>
    ''' <value>Color de Letra de Botones de Panel</value>
    ''' <returns>Color de Letra de Botones de Panel</returns>
    Public ReadOnly Property ObtenerColor_Color_Letra_Boton_Panel As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorLetraBotonPanel, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.Black

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color del foco del grid de pantalla ventanas_secundarias</summary>
    ''' <value>Color del foco de Grids</value>
    ''' <returns>Color del foco de Grids</returns>
    Public ReadOnly Property ObtenerColor_Color_Foco_Grid As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(colorFocoGrid, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color del campo 3 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de campo 3</value>
    ''' <returns>Color de campo 3</returns>
    Public ReadOnly Property ObtenerColor_Campo3 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(Color_Campo3, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el color del campo 4 de pantalla ventanas_secundarias</summary>
    ''' <value>Color de campo 4</value>
    ''' <returns>Color de campo 4</returns>
    Public ReadOnly Property ObtenerColor_Campo4 As System.Drawing.Color
        Get
            Try
                Dim colores(3) As String
                colores = Split(Color_Campo4, Chr(48))
                Return Color.FromArgb(colores(0), colores(1), colores(2))
            Catch ex As Exception
                Return Color.White

            End Try

        End Get
    End Property
    ''' <summary>Devuelve el puntero para identificar el siguiente color de los controles</summary>
    ''' <returns>Color de Referencia a seleccionar</returns>
    Public Function ObtenerIndicecol() As Integer
        Dim sSql As String
        Dim dtReader As DataTableReader = Nothing
        ' Fallback maximum; it becomes the result only when the counter query below fails or
        ' returns no row.
        Dim indicecol_maximo As Integer = 1
        ' Each of these checks may overwrite the fallback in turn, so the last one whose condition
        ' holds decides the value.
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 3
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 1
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 2
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 4
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 4
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 3
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 5
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 3
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 2
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 1
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 2
        End If
        If conexionEmpleada.DataSource.Contains("") Then
            indicecol_maximo = 4
        End If
        Try
            ' The counter table's name is prefixed with bdd and idprocedimiento, so the table read
            ' depends on the database and procedure given to the constructor.
            sSql = "select ultimo from " & bdd & idprocedimiento & "_contador_color"
            Dim adaptador As New OleDbDataAdapter(sSql, conexionEmpleada)
            Dim tabla As New DataTable()
            adaptador.Fill(tabla)
            dtReader = tabla.CreateDataReader
            ' Only the first row's ultimo is used; a DBNull or non-numeric value fails the
            ' implicit conversion, the empty Catch swallows it and the earlier value stands.
            If dtReader.Read Then
                indicecol_maximo = dtReader.GetValue(0)
            End If
        Catch ex As Exception
        End Try
        ' Closed after the Try so the reader is released whether or not the query succeeded.
        If Not dtReader Is Nothing Then dtReader.Close()
        Return indicecol_maximo
    End Function
    ''' <summary>Pone en un campo el siguiente valor de colores</summary>
    Private Sub ObtenerColoresTabla(ByVal indicecol_a_usar As Integer)
        Dim dtReader As DataTableReader = Nothing


        Try
            ' The index goes into the SQL as an unquoted number compared with the color column.
            Dim sSql As String = "select * from _colores where color=" & indicecol_a_usar


            Dim adaptador As New OleDbDataAdapter(sSql, conexionEmpleada)
            Dim tabla As New DataTable()
            adaptador.Fill(tabla)
            dtReader = tabla.CreateDataReader
            ' When no row matches, every colour field keeps its value from the previous call, or
            ' Nothing on the first, and the getters and painting code work with that.
            If dtReader.Read() = True Then
                ' IIf evaluates both branches, which does not matter here because reading a DBNull
                ' item does not throw; a null column is stored as 0 through the implicit
                ' conversion to String.
                Colorpadre = IIf(IsDBNull(dtReader.Item("COLORPADRE")) = True, 0, dtReader.Item("COLORPADRE"))
                colorhijo = IIf(IsDBNull(dtReader.Item("COLORHIJO")) = True, 0, dtReader.Item("COLORHIJO"))
                colornieto = IIf(IsDBNull(dtReader.Item("COLORNIETO")) = True, 0, dtReader.Item("COLORNIETO"))
                colorbisnieto = IIf(IsDBNull(dtReader.Item("COLORBISNIETO")) = True, 0, dtReader.Item("COLORBISNIETO"))
                colorTextBox = IIf(IsDBNull(dtReader.Item("COLORTEXTBOX")) = True, 0, dtReader.Item("COLORTEXTBOX"))
                colorletra = IIf(IsDBNull(dtReader.Item("COLORLETRA")) = True, 0, dtReader.Item("COLORLETRA"))
                colorFondoBoton = IIf(IsDBNull(dtReader.Item("COLORFONDOBOTON")) = True, 0, dtReader.Item("COLORFONDOBOTON"))
                colorzoom1 = IIf(IsDBNull(dtReader.Item("COLORZOOM1")) = True, 0, dtReader.Item("COLORZOOM1"))
                colorzoom2 = IIf(IsDBNull(dtReader.Item("COLORZOOM2")) = True, 0, dtReader.Item("COLORZOOM2"))
                colorzoom3 = IIf(IsDBNull(dtReader.Item("COLORZOOM3")) = True, 0, dtReader.Item("COLORZOOM3"))
                colorzoom4 = IIf(IsDBNull(dtReader.Item("COLORZOOM4")) = True, 0, dtReader.Item("COLORZOOM4"))
                ColorBarras = IIf(IsDBNull(dtReader.Item("COLORBARRAS")) = True, 0, dtReader.Item("COLORBARRAS"))
                colorFoco = IIf(IsDBNull(dtReader.Item("COLORFOCO")) = True, 0, dtReader.Item("COLORFOCO"))
                colorResalto = IIf(IsDBNull(dtReader.Item("COLORRESALTO")) = True, 0, dtReader.Item("COLORRESALTO"))
                colorMarcoBoton = IIf(IsDBNull(dtReader.Item("COLORMARCOBOTON")) = True, 0, dtReader.Item("COLORMARCOBOTON"))
                colorLetraBoton = IIf(IsDBNull(dtReader.Item("COLORLETRABOTON")) = True, 0, dtReader.Item("COLORLETRABOTON"))
                colorFondoGrid = IIf(IsDBNull(dtReader.Item("COLORFONDOGRID")) = True, 0, dtReader.Item("COLORFONDOGRID"))
                colorCabeceraGrid = IIf(IsDBNull(dtReader.Item("COLORCABECERAGRID")) = True, 0, dtReader.Item("COLORCABECERAGRID"))
                colorLetraBotonPanel = IIf(IsDBNull(dtReader.Item("COLORLETRABOTONPANEL")) = True, 0, dtReader.Item("COLORLETRABOTONPANEL"))
                colorFocoGrid = IIf(IsDBNull(dtReader.Item("COLORFOCOGRID")) = True, 0, dtReader.Item("COLORFOCOGRID"))
                Color_Campo3 = IIf(IsDBNull(dtReader.Item("COLOR_CAMPO3")) = True, 0, dtReader.Item("COLOR_CAMPO3"))
                Color_Campo4 = IIf(IsDBNull(dtReader.Item("COLOR_CAMPO4")) = True, 0, dtReader.Item("COLOR_CAMPO4"))
            End If
            ' Any failure before this point, such as a missing table or column, jumps to the empty
            ' Catch and leaves the fields partly assigned.
            dtReader.Close()

        Catch ex As Exception
        End Try
        If Not dtReader Is Nothing Then dtReader.Close()
    End Sub

    ''' <summary>Obtiene si el usuario puede modificar el formulario. False si tiene restricción</summary>
    ''' <returns>True si puede modificar</returns>
    Public Function ObtenerRestriccionModificar(ByVal formulario As String) As Boolean
        ' Changes are allowed by default; one matching restriction row is enough to deny them.
        Dim permitirmodificar As Boolean = True
        Dim prefijoTabla As String = llamador
        ' Any caller whose name contains ventana_resumen, in any letter case, is checked against
        ' the shared name ventana_resumen instead of the form passed in.
        If (LCase(llamador).Contains(LCase("ventana_resumen"))) Then
            formulario = "ventana_resumen"
        End If
        If llamador.Contains("-") Then
            ' Only the part before the first hyphen names the restriction table, so a caller
            ' gastos-2 reads gastos_restriccion_modificar.
            prefijoTabla = llamador.Split("-")(0)
        End If
        ' The pattern finds the form name anywhere between hyphens, so a codigo of -a-FrmX-b-
        ' matches FrmX; single quotes in the form name are doubled so the literal stays intact.
        Dim sSql As String = "select codigo from " & prefijoTabla & "_restriccion_modificar where codigo like '%-" & Replace(formulario, "'", "''") & "-%' and bdd='" & bdd & idprocedimiento & "'"
        Dim conBdd As New ConexionBD(conexionEmpleada)
        Dim drTabla As DataTableReader = conBdd.ConsultaBD_DataTableReader(sSql)
        If drTabla.Read Then
            permitirmodificar = False
        End If
        drTabla.Close()
        Return permitirmodificar
    End Function

    ''' <summary>Obtiene los campos de un formulario que tienen restricción de modificación</summary>
    ''' <param name="formulario">Formulario a analizar</param>
    ''' <returns>Lista de controles a inhibir</returns>
    Private Function ObtenerListaCamposRestringidos(ByVal formulario As String) As List(Of String)
        Dim lista_campos As List(Of String) = New List(Of String)
        Dim prefijoTabla As String = llamador
        If llamador.Contains("-") Then
            prefijoTabla = llamador.Split("-")(0)
        End If
        ' Unlike the check in ObtenerRestriccionModificar, the pattern has no leading wildcard, so
        ' only codigo values that begin with the form name between hyphens are returned, for
        ' example -FrmX-btnBorrar for FrmX.
        Dim sSql As String = "select codigo from " & prefijoTabla & "_restriccion_modificar where codigo like '-" & Replace(formulario, "'", "''") & "-%' and bdd='" & bdd & idprocedimiento & "'"
        Dim conBdd As New ConexionBD(conexionEmpleada)
        Dim drTabla As DataTableReader = conBdd.ConsultaBD_DataTableReader(sSql)
        While drTabla.Read
            ' The control name after -formulario- is added, and the painting loops compare these
            ' strings with control names.
            lista_campos.Add(Mid(drTabla.Item("codigo"), Len(formulario) + 3))
        End While
        drTabla.Close()
        Return lista_campos
    End Function

    ''' <summary>Obtención de colores de fondo de controles</summary>
    ''' <param name="form">Formulario del que se captura el formulario de los controles</param>
    Public Sub ColorearFormulario(ByRef form As Form)
        Dim formulario As String = form.Name
        If LCase(llamador).Contains(LCase("ventana_resumen")) Then
            formulario = "ventana_resumen"
        End If
        ' The restricted list is loaded before any control is visited because the button and
        ' date-picker checks in both loops read it.
        listacontroles = ObtenerListaCamposRestringidos(formulario)
        ' The counter is advanced before the scheme is read, so each call paints with the next
        ' scheme in the rotation rather than repeating the last one.
        AumentarIndicecol()
        ObtenerColoresTabla(ObtenerIndicecol)
        ' colores is declared once outside the loop, so a control of a type not matched below
        ' keeps the colour the previous control left in it and is painted with that at the generic
        ' BackColor step.
        Dim colores(3), colorbordeboton(3) As String
        ' The button border colour is parsed once here and reused for every top-level button.
        colorbordeboton = Split(colorMarcoBoton, Chr(48))
        Dim ctrl As Control
        For Each ctrl In form.Controls
            ' Resume Next makes any failing statement for this control, such as ToString on a
            ' Nothing Tag or a colour array too short for FromArgb, be skipped instead of aborting
            ' the pass; GoTo 0 at the end of the iteration switches that handling off again.
            On Error Resume Next
            ' Controls named RadioButton1, RadioButton2 or RadioButton3 are never descended into.
            If ctrl.Name <> "RadioButton1" And _
               ctrl.Name <> "RadioButton2" And _
               ctrl.Name <> "RadioButton3" Then
                ' Children of a top-level control are painted first, at depth 2, where nested
                ' panels get colorhijo; this happens before the container itself is coloured.
                If ctrl.HasChildren Then _
                    InhibirBotonesPerfil(ctrl, 2)
            End If
            ' A Tag containing sinaltoycolores opts the control out of colouring and the logo
            ' load, but the control still goes to RevisarControles below.
            If Not ctrl.Tag.ToString.Contains("sinaltoycolores") Then
                If TypeOf ctrl Is System.Windows.Forms.Panel Or TypeOf ctrl Is System.Windows.Forms.GroupBox Then
                    ' Containers whose name contains titulos, in any case, take the text-box
                    ' colour; at the top level every other panel or group box gets Colorpadre.
                    If InStr(LCase(ctrl.Name), "titulos") > 0 Then
                        colores = Split(colorTextBox, Chr(48))
                    Else
                        colores = Split(Colorpadre, Chr(48))


                    End If
                Else
                    If TypeOf ctrl Is System.Windows.Forms.TextBox Or TypeOf ctrl Is System.Windows.Forms.ComboBox Or _
                    TypeOf ctrl Is System.Windows.Forms.ProgressBar Or TypeOf ctrl Is System.Windows.Forms.MaskedTextBox Or _
                    TypeOf ctrl Is System.Windows.Forms.NumericUpDown Then
                        colores = Split(colorTextBox, Chr(48))
                    Else
                        ' List boxes have their own background field in the scheme.
                        If TypeOf ctrl Is System.Windows.Forms.ListBox Then
                            colores = Split(colorFondoLista, Chr(48))
                        Else
                            ' For these types the chosen colour is a text colour, applied as
                            ' ForeColor further down rather than as BackColor.
                            If TypeOf ctrl Is System.Windows.Forms.Label Or TypeOf ctrl Is System.Windows.Forms.CheckBox Or _
                              TypeOf ctrl Is System.Windows.Forms.RadioButton Or TypeOf ctrl Is System.Windows.Forms.TrackBar Then
                                colores = Split(colorletra, Chr(48))
                            Else
                                If TypeOf ctrl Is System.Windows.Forms.Button Then
                                    ' The navigation and close buttons each borrow a different
                                    ' scheme field, and every other button takes colorzoom4; for
                                    ' example Btn_Siguiente uses colorzoom1.
                                    If ctrl.Name = "Btn_Primero" Then
                                        colores = Split(colorFoco, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Anterior" Then
                                        colores = Split(ColorBarras, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Siguiente" Then
                                        colores = Split(colorzoom1, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Ultimo" Then
                                        colores = Split(colorzoom2, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Cerrar" Then
                                        colores = Split(colorzoom3, Chr(48))
                                    Else
                                        colores = Split(colorzoom4, Chr(48))
                                    End If
                                    ' Enabled is forced on first, so the restriction list alone
                                    ' decides the final state on every pass, whatever state the
                                    ' button had before.
                                    ctrl.Enabled = True
                                    If listacontroles.Contains(ctrl.Name) Then
                                        ctrl.Enabled = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Date pickers are only ever disabled here and never re-enabled, and they get no
                ' colour of their own beyond the generic BackColor step.
                If TypeOf ctrl Is DateTimePicker Then
                    If listacontroles.Contains(ctrl.Name) Then
                        ctrl.Enabled = False
                    End If
                End If
                ' Labels keep their background and take the text colour as ForeColor only.
                If TypeOf ctrl Is System.Windows.Forms.Label Then
                    ctrl.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                Else
                    If TypeOf ctrl Is System.Windows.Forms.CheckBox Or _
                        TypeOf ctrl Is System.Windows.Forms.RadioButton Or TypeOf ctrl Is System.Windows.Forms.TrackBar Then
                        ctrl.BackColor = Color.Transparent
                        ctrl.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                    Else
                        ' Grids ignore the colour chosen above and take three scheme fields of
                        ' their own; selected cells always get black text.
                        If TypeOf ctrl Is DataGridView Then
                            Dim grid2 As DataGridView = ctrl
                            colores = Split(colorFondoGrid, Chr(48))
                            grid2.BackgroundColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            colores = Split(colorCabeceraGrid, Chr(48))
                            grid2.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            colores = Split(colorFocoGrid, Chr(48))
                            grid2.DefaultCellStyle.SelectionBackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            grid2.DefaultCellStyle.SelectionForeColor = Color.Black

                        Else
                            If TypeOf ctrl Is MonthCalendar Then
                                ' The calendar body takes the text-box colour and its title bar
                                ' takes the grid header colour.
                                Dim calend As MonthCalendar = ctrl
                                colores = Split(colorTextBox, Chr(48))
                                calend.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                colores = Split(colorCabeceraGrid, Chr(48))
                                calend.TitleBackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            Else
                                ' Picture boxes get a transparent background so the container
                                ' colour shows through.
                                If TypeOf ctrl Is PictureBox Then
                                    ctrl.BackColor = Color.Transparent

                                Else
                                    ' Every remaining type, including text boxes, lists,
                                    ' containers and buttons, gets the chosen colour as its
                                    ' background.
                                    ctrl.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                    If TypeOf ctrl Is Button Then
                                        Dim boton As Button = ctrl
                                        ' Buttons then get the shared border colour and the button
                                        ' text colour, which replaces colores for the rest of this
                                        ' iteration.
                                        boton.FlatAppearance.BorderColor = Color.FromArgb(colorbordeboton(0), colorbordeboton(1), colorbordeboton(2))
                                        colores = Split(colorLetraBoton, Chr(48))
                                        boton.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                    Else
                                        If TypeOf ctrl Is PictureBox Then
                                            ctrl.BackColor = Color.Transparent
                                        End If
                                    End If

                                End If

                            End If
                        End If
                    End If
                End If
                If TypeOf ctrl Is PictureBox Then
                    ' Only a picture box named pictlogo is reloaded; its image is cleared first,
                    ' so it stays empty when internetlogos has no row or the file is absent.
                    If ctrl.Name = "pictlogo" Then
                        Dim imagenLogo As PictureBox = ctrl

                        Dim cBase As ConexionBD = New ConexionBD(conexionEmpleada)
                        imagenLogo.Image = Nothing
                        Dim dtreaderlogo As DataTableReader = cBase.ConsultaBD_DataTableReader("select * from internetlogos")
                        If dtreaderlogo.Read Then
                            ' The first row's codigo is taken as a file name inside the LOGOS
                            ' folder under the application's startup path.
                            If File.Exists(Application.StartupPath & "\LOGOS\" & dtreaderlogo.Item("codigo")) Then
                                imagenLogo.Load(Application.StartupPath & "\LOGOS\" & dtreaderlogo.Item("codigo"))

                            End If

                        End If

                    End If

                End If

            End If
            ' Caption harvesting covers every top-level control, including ones opted out of
            ' colouring.
            If tienerestriccioncampos Then _
                           RevisarControles(ctrl)
            On Error GoTo 0
        Next
        ' The gathered captions are written once after the whole tree is walked, and that call
        ' also clears the flag.
        If tienerestriccioncampos Then _
            RellenaListadeRestricciones()

    End Sub

    ''' <summary>
    ''' Recursive counterpart of the loop in ColorearFormulario; nivelcolor is the depth of forma's
    ''' children, and only panels and group boxes take a colour chosen by it.
    ''' </summary>
    Private Sub InhibirBotonesPerfil(ByRef forma As Control, ByVal nivelcolor As Integer)
        Dim colores(3), colorbordeboton(3) As String
        Dim colorpuntero As String
        colorbordeboton = Split(colorMarcoBoton, Chr(48))
        ' Depth 1 maps to Colorpadre, 2 to colorhijo, 3 to colornieto, and 4 or more to
        ' colorbisnieto; a group box inside a top-level panel is painted from colorhijo, and a
        ' panel inside that group box from colornieto.
        Select Case nivelcolor
            Case 1
                colorpuntero = Colorpadre
            Case 2
                colorpuntero = colorhijo
            Case 3
                colorpuntero = colornieto
            Case 4
                colorpuntero = colorbisnieto
            Case Else
                colorpuntero = colorbisnieto
        End Select
        Dim ctrl As Control
        For Each ctrl In forma.Controls
            On Error Resume Next
            If ctrl.Name <> "RadioButton1" And _
               ctrl.Name <> "RadioButton2" And _
               ctrl.Name <> "RadioButton3" Then
                ' Each nested container sends the recursion one level deeper, and that happens
                ' before the current control is painted.
                If ctrl.HasChildren Then InhibirBotonesPerfil(ctrl, nivelcolor + 1)
            End If
            If Not ctrl.Tag.ToString.Contains("sinaltoycolores") Then
                If TypeOf ctrl Is System.Windows.Forms.Panel Or TypeOf ctrl Is System.Windows.Forms.GroupBox Then
                    If InStr(LCase(ctrl.Name), "titulos") > 0 Then
                        colores = Split(colorTextBox, Chr(48))
                    Else
                        ' Unlike the top level, untitled containers here take the depth colour
                        ' picked above.
                        colores = Split(colorpuntero, Chr(48))
                    End If
                Else
                    If TypeOf ctrl Is System.Windows.Forms.TextBox Or TypeOf ctrl Is System.Windows.Forms.ComboBox Or _
                    TypeOf ctrl Is System.Windows.Forms.ProgressBar Or TypeOf ctrl Is System.Windows.Forms.MaskedTextBox Or _
                    TypeOf ctrl Is System.Windows.Forms.NumericUpDown Then
                        colores = Split(colorTextBox, Chr(48))
                    Else
                        If TypeOf ctrl Is System.Windows.Forms.ListBox Then
                            colores = Split(colorFondoLista, Chr(48))
                        Else
                            If TypeOf ctrl Is System.Windows.Forms.Label Or TypeOf ctrl Is System.Windows.Forms.CheckBox Or _
                              TypeOf ctrl Is System.Windows.Forms.RadioButton Or TypeOf ctrl Is System.Windows.Forms.TrackBar Then
                                colores = Split(colorletra, Chr(48))
                            Else
                                If TypeOf ctrl Is System.Windows.Forms.Button Then
                                    If ctrl.Name = "Btn_Primero" Then
                                        colores = Split(colorFoco, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Anterior" Then
                                        colores = Split(ColorBarras, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Siguiente" Then
                                        colores = Split(colorzoom1, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Ultimo" Then
                                        colores = Split(colorzoom2, Chr(48))
                                    ElseIf ctrl.Name = "Btn_Cerrar" Then
                                        colores = Split(colorzoom3, Chr(48))
                                    Else
                                        colores = Split(colorzoom4, Chr(48))
                                    End If
                                    ' Same rule as the top level: forced on, then disabled only
                                    ' when the name appears in listacontroles, which
                                    ' ColorearFormulario loaded before starting the recursion.
                                    ctrl.Enabled = True
                                    If listacontroles.Contains(ctrl.Name) Then
                                        ctrl.Enabled = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                If TypeOf ctrl Is DateTimePicker Then
                    If listacontroles.Contains(ctrl.Name) Then
                        ctrl.Enabled = False
                    End If
                End If
                If TypeOf ctrl Is System.Windows.Forms.Label Then
                    ctrl.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                Else
                    If TypeOf ctrl Is System.Windows.Forms.CheckBox Or _
                        TypeOf ctrl Is System.Windows.Forms.RadioButton Or TypeOf ctrl Is System.Windows.Forms.TrackBar Then
                        ctrl.BackColor = Color.Transparent
                        ctrl.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                    Else
                        If TypeOf ctrl Is DataGridView Then
                            Dim grid2 As DataGridView = ctrl
                            colores = Split(colorFondoGrid, Chr(48))
                            grid2.BackgroundColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            colores = Split(colorCabeceraGrid, Chr(48))
                            grid2.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            colores = Split(colorFocoGrid, Chr(48))
                            grid2.DefaultCellStyle.SelectionBackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            grid2.DefaultCellStyle.SelectionForeColor = Color.Black

                        Else
                            If TypeOf ctrl Is MonthCalendar Then
                                Dim calend As MonthCalendar = ctrl
                                colores = Split(colorTextBox, Chr(48))
                                calend.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                colores = Split(colorCabeceraGrid, Chr(48))
                                calend.TitleBackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                            Else
                                If TypeOf ctrl Is PictureBox Then
                                    ctrl.BackColor = Color.Transparent
                                Else
                                    ' Buttons, text boxes, lists and any other unmatched control
                                    ' receive the chosen colour as background.
                                    ctrl.BackColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                    If TypeOf ctrl Is Button Then
                                        Dim boton As Button = ctrl
                                        boton.FlatAppearance.BorderColor = Color.FromArgb(colorbordeboton(0), colorbordeboton(1), colorbordeboton(2))
                                        colores = Split(colorLetraBoton, Chr(48))
                                        boton.ForeColor = Color.FromArgb(colores(0), colores(1), colores(2))
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
                If TypeOf ctrl Is PictureBox Then
                    ' The logo is reloaded from the same query and folder as at the top level, and
                    ' it is cleared first in the same way.
                    If ctrl.Name = "pictlogo" Then
                        Dim imagenLogo As PictureBox = ctrl

                        Dim cBase As ConexionBD = New ConexionBD(conexionEmpleada)
                        imagenLogo.Image = Nothing
                        Dim dtreaderlogo As DataTableReader = cBase.ConsultaBD_DataTableReader("select * from internetlogos")
                        If dtreaderlogo.Read Then
                            If File.Exists(Application.StartupPath & "\LOGOS\" & dtreaderlogo.Item("codigo")) Then
                                imagenLogo.Load(Application.StartupPath & "\LOGOS\" & dtreaderlogo.Item("codigo"))
                            End If
                        End If
                    End If
                End If
            End If
            ' Captions of nested controls are collected here too, so the harvest covers the whole
            ' tree.
            If tienerestriccioncampos Then RevisarControles(ctrl)
            On Error GoTo 0
        Next

    End Sub


    ''' <summary>Aumenta el puntero para identificar el siguiente color de los controles</summary>
    Public Sub AumentarIndicecol()
        Dim sSql As String
        Dim cmdPerfil As New OleDbCommand
        Dim dtReader As DataTableReader = Nothing
        Dim indicecol_maximo As Integer = 1
        ' The current value comes from ObtenerIndicecol, which returns its own fallback when its
        ' query fails.
        Dim indicecol_actual As Integer = ObtenerIndicecol()
        Try
            ' The maximum is the first row's ultimo in _contador_color; it stays 1 if the table
            ' has no row.
            sSql = "select ultimo from _contador_color"
            Dim adaptador As New OleDbDataAdapter(sSql, conexionEmpleada)
            Dim tabla As New DataTable()
            adaptador.Fill(tabla)
            dtReader = tabla.CreateDataReader
            If dtReader.Read Then
                indicecol_maximo = dtReader.GetValue(0)
            End If

            ' Wraps the counter: with a maximum of 4, a current value of 4 becomes 0 and 1 is
            ' written, while a current value of 2 writes 3; values above the maximum wrap the same
            ' way.
            If indicecol_actual >= indicecol_maximo Then _
                indicecol_actual = 0
            ' Only the row with primero=1 and a bdd equal to bdd and idprocedimiento joined is
            ' updated, and the new value is written as an unquoted number.
            sSql = "update _contador_color set ultimo=" & (indicecol_actual + 1) & " where primero=1 and bdd='" & bdd & idprocedimiento & "'"
            cmdPerfil = New OleDbCommand(sSql, conexionEmpleada)
            ' Any failure, including a closed connection, is swallowed and the counter simply
            ' stays where it was.
            cmdPerfil.ExecuteNonQuery()
        Catch
        End Try
        If Not cmdPerfil Is Nothing Then cmdPerfil.Dispose()
        If Not dtReader Is Nothing Then dtReader.Close()
    End Sub

    Private Sub RevisarControles(ByVal cControl As System.Windows.Forms.Control)
        ' Controls with these names are never harvested; a DataGridView among them skips its
        ' column headers too.
        If cControl.Name = "lstcomentarios" Or
           cControl.Name = "txtcodigo" Or
           cControl.Name = "txtorganizacion" Or
           cControl.Name = "txtsigla" Or
           cControl.Name = "txtnombre" Or
           cControl.Name = "" Or
           cControl.Name = "" Or
           cControl.Name = "" Or
           cControl.Name = "" Or
           cControl.Name = "" Or
           cControl.Name = "" Then
            Exit Sub
        End If
        If TypeOf cControl Is System.Windows.Forms.DataGridView Then
            Dim dGrid As System.Windows.Forms.DataGridView = cControl
            For Each Columna As System.Windows.Forms.DataGridViewColumn In dGrid.Columns
                If Columna.HeaderText.Length > 0 Then
                    BuscarCampoA_Grabar(Columna.HeaderText)
                End If

            Next
        Else
            ' Any other control offers its Text, so buttons, labels and filled text boxes all pass
            ' through the filter.
            If cControl.Text.Length > 0 Then BuscarCampoA_Grabar(cControl.Text)
        End If
    End Sub

    Private Sub BuscarCampoA_Grabar(ByVal textoacontrastar As String)
        ' Texts of one character or none are dropped.
        If textoacontrastar.Length <= 1 Then
            Exit Sub
        End If
        Dim expresion As System.Text.RegularExpressions.Regex =
            New System.Text.RegularExpressions.Regex("^[A-Z a-záéíóú ñ]*$")
        Dim resultado As System.Text.RegularExpressions.MatchCollection =
            expresion.Matches(LCase(textoacontrastar))
        If resultado.Count > 0 Then
            ' Duplicates are not filtered here, so a caption met twice is added twice.
            listacampospalabras.Add(textoacontrastar)
        End If
    End Sub

    Private Sub RellenaListadeRestricciones()
        ' Resume Next lets a failed query or insert skip that step and go on with the next word
        ' instead of aborting the write.
        On Error Resume Next
        Dim contador As Long = 1
        Dim consultaBdd As ConexionBD = New ConexionBD(conexionEmpleada)
        Dim dtreader As DataTableReader = consultaBdd.ConsultaBD_DataTableReader("select max(campoid) from _restriccion_campos")
        If dtreader.Read Then
            ' Expr1000 is the name Access gives an unaliased expression column; an empty table
            ' yields DBNull, so numbering starts at 1, and with a maximum of 41 the next id is 42.
            contador = IIf(IsDBNull(dtreader.Item("Expr1000")) = True, 0, dtreader.Item("Expr1000")) + 1
        End If
        dtreader.Close()
        For Each palabraA_Grabar As String In listacampospalabras
            If palabraA_Grabar.Length <= 1 Then Continue For
            ' Long captions are cut to their first 255 characters.
            If palabraA_Grabar.Length > 255 Then palabraA_Grabar = palabraA_Grabar.Substring(0, 255)
            If palabraA_Grabar.Contains("'") Then
                ' Single quotes become double-quote characters so the word can sit inside the SQL
                ' literals below; D'Alba is stored as D"Alba.
                palabraA_Grabar = palabraA_Grabar.Replace("'", """")
            End If
            ' Space-comma pairs collapse to commas before the lookup and the insert, so Cliente
            ' ,Nombre becomes Cliente,Nombre; the lookup compares the same text that the insert
            ' stores in campo_nombre.
            dtreader = consultaBdd.ConsultaBD_DataTableReader("select CampoID from _restriccion_campos where campo_nombre='" & Replace(palabraA_Grabar, " ,", ",", 1, -1) & "'")
            ' An insert happens only when the lookup returns no row, and contador advances only on
            ' that path.
            If dtreader.Read = False Then
                dtreader.Close()
                ' New rows are stored with bdd alone, existente true and tabla 1.
                consultaBdd.GrabacionBD("Insert into _restriccion_campos (campoid,bdd,campo_nombre,existente,tabla) values(" _
                            & contador & ",'" _
                            & bdd & "','" _
                            & Replace(palabraA_Grabar, " ,", ",", 1, -1) & "',true," _
                            & "1" & ")")

                contador += 1
            End If
        Next
        ' Cleared even when some inserts failed, so no later ColorearFormulario call on this
        ' instance collects captions again.
        tienerestriccioncampos = False
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Returns True, and records the caller, only when _RESTRICCION_modificar has no row whose
    ''' codigo equals llamador exactly; quotes in the caller are doubled in both the lookup and the
    ''' insert.
    ''' </summary>
    Private Function ActivaCamposMenu() As Boolean
        Dim recuperado As Boolean = True
        Dim bdcBase As ConexionBD = New ConexionBD(conexionEmpleada)
        Dim dtReaderEstado As DataTableReader = bdcBase.ConsultaBD_DataTableReader("select * from _RESTRICCION_modificar where codigo ='" & Replace(Me.llamador, "'", "''") & "'")
        If dtReaderEstado.Read() Then
            recuperado = False
        Else
            ' The row is inserted with only CODIGO set, so the next instance created for the same
            ' caller finds it and returns False.
            bdcBase.GrabacionBD("INSERT INTO _RESTRICCION_modificar (CODIGO)" & _
                      " VALUES ('" & Replace(llamador, "'", "''") & "')")
        End If
        dtReaderEstado.Close()
        Return recuperado

    End Function

End Class
