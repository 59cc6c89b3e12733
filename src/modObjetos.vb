Imports System.Data.SqlClient
Imports System.Reflection
''' <summary>
''' What the quote screens declare and use but never create: their connections, adapters and data
''' sets, the menu slots of Carga_controles (1 to intOpc) and the messages of Msg_Error (0 to 7); and
''' Mono's read-only grid, which ignores a new CurrentRowIndex once it was bound while empty (the
''' totals walk the lines by moving it; the columns take no edit caret, so the grid stays read-only to
''' the user).
''' </summary>
Module modObjetos
    Public Sub Crea_Objetos(ByVal frm As Form, ByVal grdCdx As DataGrid, Optional ByVal intOpc As Integer = 7)
        For Each fld As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If fld.GetValue(frm) Is Nothing AndAlso (fld.FieldType Is GetType(SqlConnection) OrElse _
                fld.FieldType Is GetType(SqlDataAdapter) OrElse fld.FieldType Is GetType(DataSet)) Then
                fld.SetValue(frm, Activator.CreateInstance(fld.FieldType))
            End If
        Next
        frm.GetType().GetField("intMaxOpc", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, intOpc)
        frm.GetType().GetField("ctrlMenu", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, New MenuItem(intOpc) {})
        frm.GetType().GetField("MsgErr", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, New String(7) {})
        grdCdx.ReadOnly = False
    End Sub
End Module
