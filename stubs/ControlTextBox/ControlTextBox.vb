' Small working replacement for the maker's four text-box libraries: TextBox subclasses that take what
' their names say. Written from how the program uses them; they add no members of their own.
Imports System.Windows.Forms

Namespace ControlTextBoxEntero
    ''' <summary>Whole numbers: digits only.</summary>
    Public Class clase_TextBoxEntero
        Inherits TextBox
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace

Namespace ControlTextBoxDecimal
    ''' <summary>Decimal amounts: digits and one decimal point.</summary>
    Public Class clase_TextBoxDecimal
        Inherits TextBox
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim bolPunto As Boolean = e.KeyChar = "."c AndAlso Not Text.Remove(SelectionStart, SelectionLength).Contains(".")
            If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso Not bolPunto Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace

Namespace ControlTextBoxString
    ''' <summary>Text.</summary>
    Public Class clase_TextBoxString
        Inherits TextBox
    End Class
End Namespace

Namespace ControlTextBoxStringNup
    ''' <summary>Text.</summary>
    Public Class clase_TextBoxStringNup
        Inherits TextBox
    End Class
End Namespace
