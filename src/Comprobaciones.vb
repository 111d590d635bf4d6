''' <summary>Comprobaciones del texto que se teclea en las cajas</summary>
Public Class Comprobaciones

    ''' <summary>
    ''' Devuelve la tecla si la caja sigue siendo un número con como mucho los decimales indicados
    ''' (cifras, un separador decimal de la cultura y teclas de control); si no, Chr(0), que la anula.
    ''' </summary>
    Public Function textoNumerico(ByVal tecla As Char, ByVal sender As Object, ByVal decimales As Integer) As Char
        If Char.IsControl(tecla) Then Return tecla
        Dim separador As String = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If Not Char.IsDigit(tecla) And CStr(tecla) <> separador Then Return Chr(0)
        Dim caja As TextBox = sender
        Dim texto As String = caja.Text.Remove(caja.SelectionStart, caja.SelectionLength).Insert(caja.SelectionStart, tecla)
        Dim partes() As String = Split(texto, separador)
        If partes.Length > 2 OrElse (partes.Length = 2 AndAlso partes(1).Length > decimales) Then Return Chr(0)
        Return tecla
    End Function

End Class
