Imports System.Data.SqlClient
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: answering dialogs that block, clicking toolbars, reading the database.</summary>
Module Ayudante

    ''' <summary>Texts of the message boxes answered since the first AlAbrir.</summary>
    Public Mensajes As New List(Of String)

    ''' <summary>
    ''' When a form of type T opens (a ShowDialog blocks the test meanwhile), runs accion on it once and
    ''' then closes it if it is still open. From the first call on, every message box is answered,
    ''' its text kept in Mensajes. An exception in accion is thrown again by Termina.
    ''' </summary>
    Public Function AlAbrir(Of T As Form)(ByVal accion As Action(Of T)) As Timer
        If tmrMensajes Is Nothing Then
            tmrMensajes = New Timer With {.Interval = 50}
            AddHandler tmrMensajes.Tick, AddressOf CierraMensajes
            tmrMensajes.Start()
        End If
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If TypeOf f Is T AndAlso f.Visible AndAlso tmr.Enabled Then
                                         tmr.Stop()
                                         Try
                                             accion(CType(f, T))
                                         Catch ex As Exception
                                             tmr.Tag = ex
                                         End Try
                                         If Not f.IsDisposed Then f.Close()
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Private tmrMensajes As Timer

    ''' <summary>The answer the next message boxes get (None: they are closed).</summary>
    Public Respuesta As DialogResult = DialogResult.None

    Private Sub CierraMensajes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Mensajes.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))))
                If Respuesta = DialogResult.None Then f.Close() Else f.DialogResult = Respuesta
            End If
        Next
    End Sub

    Public Sub Termina(ByVal tmr As Timer)
        tmr.Stop()
        If TypeOf tmr.Tag Is Exception Then Throw New Exception("En el dialogo", CType(tmr.Tag, Exception))
    End Sub

    ''' <summary>Raises ButtonClick for a toolbar button, as a click on it does.</summary>
    Public Sub Pulsa(ByVal tba As ToolBar, ByVal intBoton As Integer)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(tba, New Object() {New ToolBarButtonClickEventArgs(tba.Buttons(intBoton))})
    End Sub

    ''' <summary>When lookup T opens, types strFiltro in its filter box and picks the first row left.</summary>
    Public Function AlElegir(Of T As frmPre_Consulta)(ByVal strFiltro As String) As Timer
        Return AlAbrir(Of T)(Sub(c)
                                 c.txtFiltro.Text = strFiltro
                                 c.grdDatos.CurrentRowIndex = 0
                                 Pulsa(c.tbaPrincipal, 1)
                             End Sub)
    End Function

    ''' <summary>Raises Click on a control, as a click on it does.</summary>
    Public Sub Clic(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Presses the mouse on row intFila of a grid and clicks, as a click on that row does.</summary>
    Public Sub ClicFila(ByVal grd As DataGrid, ByVal intFila As Integer)
        Dim rec As System.Drawing.Rectangle = grd.GetCellBounds(intFila, 0)
        GetType(DataGrid).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(grd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rec.X + 2, rec.Y + 2, 0)})
        Clic(grd)
    End Sub

    ''' <summary>Raises KeyDown for a key on a control, as pressing it does.</summary>
    Public Sub Tecla(ByVal ctl As Control, ByVal tec As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(ctl, New Object() {New KeyEventArgs(tec)})
    End Sub

    ''' <summary>Raises LostFocus on a control, as leaving it does.</summary>
    Public Sub Sale(ByVal ctl As Control)
        GetType(Control).GetMethod("OnLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    Public Sub Ejecuta(ByVal strCnn As String, ByVal strSql As String, ByVal ParamArray valores As Object())
        Consulta(strCnn, strSql, valores)
    End Sub

    ''' <summary>Runs strSql with @p0, @p1, ... and returns the first column of its first row.</summary>
    Public Function Consulta(ByVal strCnn As String, ByVal strSql As String, ByVal ParamArray valores As Object()) As Object
        Using cnn As New SqlConnection(strCnn)
            cnn.Open()
            Dim cmd As New SqlCommand(strSql, cnn)
            For i As Integer = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Points BROWSER, which xdg-open falls back to, at a command that only writes what it is handed
    ''' to a log; returns the log's path.
    ''' </summary>
    Public Function NavegadorDePrueba() As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "navegador" & Marca())
        IO.Directory.CreateDirectory(strDir)
        Dim strLog As String = IO.Path.Combine(strDir, "abiertos.log")
        IO.File.WriteAllText(IO.Path.Combine(strDir, "navegador.sh"), "echo ""$1"" >> '" & strLog & "'" & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & IO.Path.Combine(strDir, "navegador.sh"))
        Return strLog
    End Function

    ''' <summary>The lines of the log, once it has intLineas of them (at most 10 seconds later).</summary>
    Public Function Abiertos(ByVal strLog As String, ByVal intLineas As Integer) As String()
        Dim datFin As Date = Now.AddSeconds(10)
        Do While Now < datFin AndAlso (Not IO.File.Exists(strLog) OrElse IO.File.ReadAllLines(strLog).Length < intLineas)
            Threading.Thread.Sleep(100)
        Loop
        Return If(IO.File.Exists(strLog), IO.File.ReadAllLines(strLog), New String() {})
    End Function

    Public Function Marca() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 5).ToUpper
    End Function
End Module
