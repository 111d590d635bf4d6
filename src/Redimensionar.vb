Imports System.Data.OleDb

''' <summary>
''' Ajusta un formulario diseñado para otra pantalla al área de trabajo de la actual, escalando
''' la posición y el tamaño de sus controles, y las columnas de los grids, en la misma proporción.
''' </summary>
Public Class Redimensionar

    ''' <summary>La conexión, el disco y el procesador se aceptan como en Colorear; el ajuste no lee la base.</summary>
    Public Sub New(ByVal Conexion As OleDbConnection, ByVal disco As String, ByVal proc As String)
    End Sub

    ''' <summary>Lleva el formulario al tamaño de la pantalla y, si se pide, escala sus controles</summary>
    Public Sub CambiarTamaño(ByVal form As Form, ByVal anchoDiseño As Integer, ByVal altoDiseño As Integer, _
                             ByVal anchoPantalla As Integer, ByVal altoPantalla As Integer, _
                             ByVal redimensionarControles As Boolean)
        Dim factorAncho As Double = anchoPantalla / anchoDiseño
        Dim factorAlto As Double = altoPantalla / altoDiseño
        form.Bounds = New Rectangle(0, 0, anchoPantalla, altoPantalla)
        If redimensionarControles Then EscalarControles(form, factorAncho, factorAlto)
    End Sub

    Private Sub EscalarControles(ByVal contenedor As Control, ByVal factorAncho As Double, ByVal factorAlto As Double)
        For Each ctrl As Control In contenedor.Controls
            If ctrl.Dock = DockStyle.None Then
                ctrl.SetBounds(CInt(ctrl.Left * factorAncho), CInt(ctrl.Top * factorAlto), _
                               CInt(ctrl.Width * factorAncho), CInt(ctrl.Height * factorAlto))
            End If
            If TypeOf ctrl Is DataGridView Then
                For Each columna As DataGridViewColumn In CType(ctrl, DataGridView).Columns
                    columna.Width = Math.Max(columna.MinimumWidth, CInt(columna.Width * factorAncho))
                Next
            ElseIf ctrl.HasChildren Then
                EscalarControles(ctrl, factorAncho, factorAlto)
            End If
        Next
    End Sub

End Class
