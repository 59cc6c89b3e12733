' STAND-IN for SQL Server. SQL Server cannot be had on this machine, so this small TDS 7.4 listener
' takes the connections of System.Data.SqlClient on 127.0.0.1 and hands every statement on to MariaDB
' through MySqlConnector. The Initial Catalog of the login picks the MariaDB database of that name.
'
' What it speaks: PRELOGIN (answered with encryption not supported), LOGIN7 (LOGINACK, ENVCHANGE of
' database, collation and packet size, DONE), SQL batches, RPC of sp_executesql with its parameters
' (char/varchar/nvarchar, int, decimal, float, datetime, bit), result sets as COLMETADATA, ROW and DONE
' with row counts, and MariaDB's errors as ERROR tokens.
'
' T-SQL that MariaDB reads otherwise is rewritten on the way, outside string literals:
'   1. EXEC [dbo.]sp_X args     ->  CALL sp_X(args)        (a batch that is one EXEC)
'   2. dbo.X                    ->  X
'   3. [name]                   ->  `name`
'   4. DELETE X WHERE ...       ->  DELETE FROM X WHERE ...
'   5. LEN(x)                   ->  CHAR_LENGTH(x)
'   6. INSERT [INTO] X VALUES (...), where X has an identity column: the column list is added without it,
'      as SQL Server skips an identity column in an INSERT that names no columns.
' Each MariaDB session runs with NO_BACKSLASH_ESCAPES, as T-SQL literals take a backslash as it is.
'
' Settings: --port N (1433 by default) and --mariadb "connection string" (Debian's MariaDB as root over
' its unix socket by default).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports MySqlConnector

Module SqlServer

    Sub Main(args As String())
        Dim intPuerto As Integer = 1433
        Dim strMaria As String = "Server=/run/mysqld/mysqld.sock;User ID=root;Protocol=Unix"
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then intPuerto = CInt(args(i + 1))
            If args(i) = "--mariadb" Then strMaria = args(i + 1)
        Next
        Dim lsn As New TcpListener(IPAddress.Loopback, intPuerto)
        lsn.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & intPuerto)
        Do
            Dim cli As TcpClient = lsn.AcceptTcpClient()
            Dim ses As New Sesion(cli, strMaria)
            Dim th As New Thread(AddressOf ses.Atiende)
            th.IsBackground = True
            th.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection: its TDS stream and its MariaDB session.</summary>
Public Class Sesion
    Private Const TAM_PAQUETE As Integer = 4096
    Private ReadOnly cli As TcpClient
    Private ReadOnly red As NetworkStream
    Private ReadOnly strMaria As String
    Private cnn As MySqlConnection

    Public Sub New(cli As TcpClient, strMaria As String)
        Me.cli = cli
        Me.red = cli.GetStream()
        Me.strMaria = strMaria
    End Sub

    Public Sub Atiende()
        Try
            Do
                Dim bytTipo As Byte
                Dim msg As Byte() = LeeMensaje(bytTipo)
                If msg Is Nothing Then Exit Do
                Select Case bytTipo
                    Case &H12 : Envia(Prelogin())
                    Case &H10 : Envia(Login(msg))
                    Case &H1 : Envia(Ejecuta(Encoding.Unicode.GetString(msg, SaltaEncabezados(msg), msg.Length - SaltaEncabezados(msg)), Nothing, False))
                    Case &H3 : Envia(Rpc(msg))
                    ' The messages of one connection are handled in turn, so by the time an
                    ' attention is read the request it meant to cancel has already been answered,
                    ' and only the acknowledgement is sent back.
                    Case &H6
                        Dim w As New TdsWriter : w.Done(&HFD, &H20, 0, 0) : Envia(w.ToArray())
                    ' Any other request, a transaction manager request included, gets an empty
                    ' DONE and reaches MariaDB not at all, whereas SQL Server acts on it.
                    Case Else
                        Dim w As New TdsWriter : w.Done(&HFD, 0, 0, 0) : Envia(w.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        Finally
            If cnn IsNot Nothing Then cnn.Dispose()
            cli.Close()
        End Try
    End Sub

    ' A message may span several packets; the last one has the EOM bit.
    Private Function LeeMensaje(ByRef bytTipo As Byte) As Byte()
        Dim ms As New MemoryStream
        Do
            Dim enc(7) As Byte
            If Not LeeTodo(enc, 8) Then Return Nothing
            bytTipo = enc(0)
            Dim intLargo As Integer = (CInt(enc(2)) << 8) Or enc(3)
            Dim dat(intLargo - 9) As Byte
            If intLargo > 8 AndAlso Not LeeTodo(dat, intLargo - 8) Then Return Nothing
            ms.Write(dat, 0, intLargo - 8)
            If (enc(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Function LeeTodo(buf As Byte(), n As Integer) As Boolean
        Dim intLeidos As Integer = 0
        While intLeidos < n
            Dim k As Integer = red.Read(buf, intLeidos, n - intLeidos)
            If k <= 0 Then Return False
            intLeidos += k
        End While
        Return True
    End Function

    ' Answers are tabular result packets (type 4), split at the packet size.
    Private Sub Envia(dat As Byte())
        Dim intPos As Integer = 0
        Dim bytNum As Byte = 1
        Do
            Dim n As Integer = Math.Min(TAM_PAQUETE - 8, dat.Length - intPos)
            Dim bolUlt As Boolean = intPos + n >= dat.Length
            Dim paq(n + 7) As Byte
            paq(0) = 4 : paq(1) = If(bolUlt, CByte(1), CByte(0))
            paq(2) = CByte((n + 8) >> 8) : paq(3) = CByte((n + 8) And &HFF)
            paq(6) = bytNum : bytNum = CByte((bytNum + 1) Mod 256)
            Array.Copy(dat, intPos, paq, 8, n)
            red.Write(paq, 0, paq.Length)
            intPos += n
            If bolUlt Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' No encryption is offered, so a client whose connection string demands encryption fails here,
    ''' unlike SQL Server, which can negotiate TLS.
    ''' </summary>
    Private Function Prelogin() As Byte()
        ' Options: VERSION, ENCRYPTION = not supported, INSTOPT, THREADID, MARS; then the terminator.
        Dim opc As Byte()() = {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream
        Dim intPos As Integer = opc.Length * 5 + 1
        For i As Integer = 0 To opc.Length - 1
            ms.WriteByte(CByte(i))
            ms.WriteByte(CByte(intPos >> 8)) : ms.WriteByte(CByte(intPos And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(opc(i).Length))
            intPos += opc(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each o As Byte() In opc
            ms.Write(o, 0, o.Length)
        Next
        Return ms.ToArray()
    End Function

    Private Function Login(msg As Byte()) As Byte()
        ' Only the database name is read from LOGIN7: user name and password are never checked,
        ' where SQL Server refuses a wrong login.
        Dim intIb As Integer = BitConverter.ToUInt16(msg, 68)
        Dim intCch As Integer = BitConverter.ToUInt16(msg, 70)
        Dim strBase As String = Encoding.Unicode.GetString(msg, intIb, intCch * 2)
        Dim w As New TdsWriter
        Try
            Dim csb As New MySqlConnectionStringBuilder(strMaria)
            If strBase <> "" Then csb.Database = strBase
            cnn = New MySqlConnection(csb.ConnectionString)
            cnn.Open()
            Using cmd As New MySqlCommand("SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_BACKSLASH_ESCAPES')", cnn)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As MySqlException
            ' Any failure to open MariaDB (a wrong database, an unreachable server) is reported as
            ' 18456, SQL Server's login failure number, whatever the cause.
            w.Error4(18456, ex.Message)
            w.Done(&HFD, 2, 0, 0)
            Return w.ToArray()
        End Try
        w.EnvChange(1, strBase)
        w.EnvChangeColacion()
        ' The packet size is fixed at 4096 whatever size the client asked for, where SQL Server
        ' grants the requested size within its limits.
        w.EnvChange(4, TAM_PAQUETE.ToString())
        ' LOGINACK: interface SQL, TDS 7.4, program name, version 16.0.
        Dim nom As Byte() = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        w.Byte1(&HAD) : w.Word(CUShort(1 + 4 + 1 + nom.Length + 4))
        w.Byte1(1) : w.Bytes(New Byte() {&H74, 0, 0, 4})
        w.Byte1(CByte(nom.Length \ 2)) : w.Bytes(nom)
        w.Bytes(New Byte() {16, 0, 0, 0})
        w.Done(&HFD, 0, 0, 0)
        Return w.ToArray()
    End Function

    ' TDS 7.2 and later put ALL_HEADERS before a batch or an RPC: its first four bytes are its length.
    Private Shared Function SaltaEncabezados(msg As Byte()) As Integer
        Return CInt(BitConverter.ToUInt32(msg, 0))
    End Function

    Private Function Rpc(msg As Byte()) As Byte()
        Dim r As New TdsReader(msg, SaltaEncabezados(msg))
        Dim intNom As Integer = r.Word()
        Dim strProc As String = Nothing
        If intNom = &HFFFF Then
            Dim intId As Integer = r.Word()
            ' Only id 10 is run as a statement; any other well-known procedure id becomes a call
            ' of sp_ followed by its number (11 gives sp_11) on MariaDB, while SQL Server would
            ' run its own system procedure.
            If intId <> 10 Then strProc = "sp_" & intId
        Else
            strProc = r.Texto(intNom)
        End If
        r.Word() ' option flags
        Dim lst As New List(Of KeyValuePair(Of String, Object))
        While r.Quedan > 0
            Dim strPar As String = r.Texto(r.Byte1())
            r.Byte1() ' status flags
            lst.Add(New KeyValuePair(Of String, Object)(strPar, r.Valor()))
        End While
        If strProc Is Nothing Then
            ' sp_executesql: @stmt, @params, then the values.
            Dim strSql As String = CStr(lst(0).Value)
            Dim par As New List(Of KeyValuePair(Of String, Object))
            Dim nombres As MatchCollection = Regex.Matches(If(TryCast(lst(1).Value, String), ""), "(@\w+)\s")
            For i As Integer = 2 To lst.Count - 1
                Dim strN As String = lst(i).Key
                If strN = "" AndAlso i - 2 < nombres.Count Then strN = nombres(i - 2).Groups(1).Value
                par.Add(New KeyValuePair(Of String, Object)(strN, lst(i).Value))
            Next
            Return Ejecuta(strSql, par, True)
        End If
        ' The parameters of a named procedure are passed by position as @p0, @p1 and so on, and
        ' their names are dropped. No output values or RETURNVALUE tokens come back, so output
        ' parameters stay unset, unlike SQL Server, which binds by name and returns them.
        Dim strLlamada As String = "CALL " & strProc & "(" & String.Join(", ", lst.Select(Function(p, i) "@p" & i)) & ")"
        Return Ejecuta(strLlamada, lst.Select(Function(p, i) New KeyValuePair(Of String, Object)("@p" & i, p.Value)).ToList(), True)
    End Function

    Private Function Ejecuta(strSql As String, par As List(Of KeyValuePair(Of String, Object)), bolRpc As Boolean) As Byte()
        Dim w As New TdsWriter
        Dim bytDone As Byte = If(bolRpc, CByte(&HFF), CByte(&HFD))
        Try
            Using cmd As New MySqlCommand(ListaInsert(Traduce(strSql)), cnn)
                If par IsNot Nothing Then
                    For Each p In par
                        cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
                    Next
                End If
                Using dr As MySqlDataReader = cmd.ExecuteReader()
                    Do
                        If dr.FieldCount > 0 Then
                            Dim cols As Columna() = w.Metadatos(dr)
                            Dim lngFilas As Long = 0
                            While dr.Read()
                                w.Fila(dr, cols)
                                lngFilas += 1
                            End While
                            w.Done(bytDone, &H11, &HC1, lngFilas)
                        End If
                    Loop While dr.NextResult()
                    dr.Close()
                    If dr.RecordsAffected >= 0 Then w.Done(bytDone, &H11, &HC3, dr.RecordsAffected)
                End Using
            End Using
        Catch ex As MySqlException
            ' Error numbers are 50000 plus the MariaDB number, so code that tests
            ' SqlException.Number for a SQL Server number finds no match.
            w.Error4(50000 + ex.Number, ex.Message)
            w.Done(bytDone, 2, 0, 0)
        End Try
        If bolRpc Then
            ' The return status of every RPC is 0, whatever the call did.
            w.Byte1(&H79) : w.Int4(0)
            w.Done(&HFE, 0, &HE0, 0)
        Else
            w.Done(&HFD, 0, 0, 0)
        End If
        Return w.ToArray()
    End Function

    ''' <summary>Rule 6: names the columns of an INSERT without a list into a table with an identity column.</summary>
    Private Function ListaInsert(strSql As String) As String
        Dim m As Match = Regex.Match(strSql, "^\s*INSERT\s+(INTO\s+)?(\w+)\s+VALUES\b", RegexOptions.IgnoreCase)
        If Not m.Success Then Return strSql
        Dim cols As New List(Of String)
        Dim bolIdentidad As Boolean = False
        Using cmd As New MySqlCommand("SELECT COLUMN_NAME, EXTRA FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @t ORDER BY ORDINAL_POSITION", cnn)
            cmd.Parameters.AddWithValue("@t", m.Groups(2).Value)
            Using dr = cmd.ExecuteReader()
                While dr.Read()
                    If dr.GetString(1).Contains("auto_increment") Then bolIdentidad = True Else cols.Add("`" & dr.GetString(0) & "`")
                End While
            End Using
        End Using
        If Not bolIdentidad Then Return strSql
        Return "INSERT INTO " & m.Groups(2).Value & " (" & String.Join(", ", cols) & ") VALUES" & strSql.Substring(m.Length)
    End Function

    ''' <summary>Rewrites the T-SQL forms named at the top of this file, outside string literals.</summary>
    Public Shared Function Traduce(strSql As String) As String
        Dim m As Match = Regex.Match(strSql, "^\s*EXEC(UTE)?\s+(dbo\.)?(\w+)\s*(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If m.Success Then strSql = "CALL " & m.Groups(3).Value & "(" & m.Groups(4).Value & ")"
        Dim sb As New StringBuilder
        For Each parte As String In Regex.Split(strSql, "('(?:[^']|'')*')")
            If parte.StartsWith("'") Then
                sb.Append(parte)
            Else
                parte = Regex.Replace(parte, "\bdbo\.", "", RegexOptions.IgnoreCase)
                parte = Regex.Replace(parte, "\[([^\]]*)\]", "`$1`")
                parte = Regex.Replace(parte, "\bDELETE\s+(?!FROM\b)(\w+)", "DELETE FROM $1", RegexOptions.IgnoreCase)
                parte = Regex.Replace(parte, "\bLEN\s*\(", "CHAR_LENGTH(", RegexOptions.IgnoreCase)
                sb.Append(parte)
            End If
        Next
        Return sb.ToString()
    End Function
End Class

''' <summary>How a result column goes on the wire.</summary>
Public Class Columna
    Public Tipo As Type
    Public Precision As Byte
    Public Escala As Byte
End Class

''' <summary>Builds the tokens of a tabular result.</summary>
Public Class TdsWriter
    Private ReadOnly ms As New MemoryStream
    Private Shared ReadOnly Colacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Base1900 As New Date(1900, 1, 1)

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function
    Public Sub Byte1(b As Byte)
        ms.WriteByte(b)
    End Sub
    Public Sub Bytes(b As Byte())
        ms.Write(b, 0, b.Length)
    End Sub
    Public Sub Word(v As UShort)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Int4(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Private Sub BVarchar(s As String)
        Byte1(CByte(s.Length)) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub Done(bytToken As Byte, intSta As Integer, intCmd As Integer, lngFilas As Long)
        Byte1(bytToken) : Word(CUShort(intSta)) : Word(CUShort(intCmd)) : Bytes(BitConverter.GetBytes(lngFilas))
    End Sub

    Public Sub EnvChange(bytTipo As Byte, strValor As String)
        Byte1(&HE3) : Word(CUShort(1 + 1 + strValor.Length * 2 + 1))
        Byte1(bytTipo) : BVarchar(strValor) : Byte1(0)
    End Sub

    Public Sub EnvChangeColacion()
        Byte1(&HE3) : Word(CUShort(1 + 1 + 5 + 1))
        Byte1(7) : Byte1(5) : Bytes(Colacion) : Byte1(0)
    End Sub

    Public Sub Error4(intNum As Integer, strMsg As String)
        Dim msg As Byte() = Encoding.Unicode.GetBytes(strMsg)
        Byte1(&HAA) : Word(CUShort(4 + 1 + 1 + 2 + msg.Length + 1 + 1 + 4))
        Int4(intNum) : Byte1(1) : Byte1(16)
        Word(CUShort(strMsg.Length)) : Bytes(msg)
        Byte1(0) : Byte1(0) : Int4(1)
    End Sub

    Public Function Metadatos(dr As MySqlDataReader) As Columna()
        Dim esquema = dr.GetColumnSchema()
        Dim cols(dr.FieldCount - 1) As Columna
        Byte1(&H81) : Word(CUShort(dr.FieldCount))
        For i As Integer = 0 To dr.FieldCount - 1
            Dim c As New Columna With {.Tipo = dr.GetFieldType(i)}
            cols(i) = c
            ' Every column is marked nullable with user type 0, whatever the MariaDB schema says.
            Int4(0) : Word(&H9) ' user type; nullable, read/write
            Select Case c.Tipo
                Case GetType(Integer), GetType(Short), GetType(SByte), GetType(Byte), GetType(UShort)
                    c.Tipo = GetType(Integer) : Byte1(&H26) : Byte1(4)
                Case GetType(Long), GetType(UInteger), GetType(ULong)
                    c.Tipo = GetType(Long) : Byte1(&H26) : Byte1(8)
                Case GetType(Decimal)
                    c.Precision = CByte(Math.Min(38, Math.Max(1, If(esquema(i).NumericPrecision, 38))))
                    c.Escala = CByte(Math.Min(c.Precision, If(esquema(i).NumericScale, 0)))
                    Byte1(&H6A) : Byte1(17) : Byte1(c.Precision) : Byte1(c.Escala)
                Case GetType(Double), GetType(Single)
                    c.Tipo = GetType(Double) : Byte1(&H6D) : Byte1(8)
                Case GetType(Boolean)
                    Byte1(&H68) : Byte1(1)
                Case GetType(Date), GetType(DateTimeOffset)
                    c.Tipo = GetType(Date) : Byte1(&H6F) : Byte1(8)
                Case GetType(Byte())
                    Byte1(&HA5) : Word(&HFFFF)
                Case Else
                    ' Text and every type not named above go as nvarchar(max) with one fixed
                    ' collation. SqlClient therefore sees no declared length for such columns, and
                    ' values like times arrive as invariant-culture strings rather than typed
                    ' values.
                    c.Tipo = GetType(String) : Byte1(&HE7) : Word(&HFFFF) : Bytes(Colacion)
            End Select
            BVarchar(dr.GetName(i))
        Next
        Return cols
    End Function

    Public Sub Fila(dr As MySqlDataReader, cols As Columna())
        Byte1(&HD1)
        For i As Integer = 0 To cols.Length - 1
            Dim c As Columna = cols(i)
            Dim bolNulo As Boolean = dr.IsDBNull(i)
            Select Case c.Tipo
                Case GetType(Integer)
                    If bolNulo Then Byte1(0) Else Byte1(4) : Int4(Convert.ToInt32(dr.GetValue(i)))
                Case GetType(Long)
                    If bolNulo Then Byte1(0) Else Byte1(8) : Bytes(BitConverter.GetBytes(Convert.ToInt64(dr.GetValue(i))))
                Case GetType(Decimal)
                    If bolNulo Then
                        Byte1(0)
                    Else
                        Dim decV As Decimal = dr.GetDecimal(i)
                        Dim entero As BigInteger = BigInteger.Parse(Math.Abs(decV).ToString("F" & c.Escala, Globalization.CultureInfo.InvariantCulture).Replace(".", ""))
                        Dim b(15) As Byte
                        Dim bi As Byte() = entero.ToByteArray()
                        Array.Copy(bi, b, Math.Min(16, bi.Length))
                        Byte1(17) : Byte1(If(decV < 0, CByte(0), CByte(1))) : Bytes(b)
                    End If
                Case GetType(Double)
                    If bolNulo Then Byte1(0) Else Byte1(8) : Bytes(BitConverter.GetBytes(Convert.ToDouble(dr.GetValue(i))))
                Case GetType(Boolean)
                    If bolNulo Then Byte1(0) Else Byte1(1) : Byte1(If(dr.GetBoolean(i), CByte(1), CByte(0)))
                Case GetType(Date)
                    If bolNulo Then
                        Byte1(0)
                    Else
                        Dim dat As Date = dr.GetDateTime(i)
                        Byte1(8) : Int4(CInt((dat.Date - Base1900).TotalDays))
                        Int4(CInt(Math.Round(dat.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0))))
                    End If
                Case GetType(Byte())
                    If bolNulo Then Plp(Nothing) Else Plp(CType(dr.GetValue(i), Byte()))
                Case Else
                    If bolNulo Then Plp(Nothing) Else Plp(Encoding.Unicode.GetBytes(Convert.ToString(dr.GetValue(i), Globalization.CultureInfo.InvariantCulture)))
            End Select
        Next
    End Sub

    ' Partially length-prefixed value: total length, one chunk, terminator; all ones is NULL.
    Private Sub Plp(dat As Byte())
        If dat Is Nothing Then
            Bytes(BitConverter.GetBytes(ULong.MaxValue))
            Return
        End If
        Bytes(BitConverter.GetBytes(CULng(dat.Length)))
        If dat.Length > 0 Then Int4(dat.Length) : Bytes(dat)
        Int4(0)
    End Sub
End Class

''' <summary>Reads the parameters of an RPC request.</summary>
Public Class TdsReader
    Private ReadOnly buf As Byte()
    Private pos As Integer

    Public Sub New(buf As Byte(), pos As Integer)
        Me.buf = buf
        Me.pos = pos
    End Sub

    Public ReadOnly Property Quedan As Integer
        Get
            Return buf.Length - pos
        End Get
    End Property

    Public Function Byte1() As Integer
        pos += 1
        Return buf(pos - 1)
    End Function
    Public Function Word() As Integer
        pos += 2
        Return BitConverter.ToUInt16(buf, pos - 2)
    End Function
    Private Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(buf, pos, b, 0, n)
        pos += n
        Return b
    End Function
    Public Function Texto(intChars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(intChars * 2))
    End Function
    Private Function Entero(n As Integer) As Long
        Dim b As Byte() = Bytes(n)
        Select Case n
            Case 1 : Return b(0)
            Case 2 : Return BitConverter.ToInt16(b, 0)
            Case 4 : Return BitConverter.ToInt32(b, 0)
            Case Else : Return BitConverter.ToInt64(b, 0)
        End Select
    End Function

    ''' <summary>TYPE_INFO then the value, for the types SqlClient sends.</summary>
    Public Function Valor() As Object
        Dim bytTipo As Integer = Byte1()
        Select Case bytTipo
            Case &H26 ' INTN
                Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                If n = 8 Then Return Entero(8)
                Return CInt(Entero(n))
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                Byte1() : Byte1()
                Dim intEscala As Integer = Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                Dim bolPos As Boolean = Byte1() = 1
                Dim mag As New BigInteger(Bytes(n - 1).Concat(New Byte() {0}).ToArray())
                Dim decV As Decimal = CDec(mag) / CDec(Math.Pow(10, intEscala))
                Return If(bolPos, decV, -decV)
            Case &H6D ' FLTN
                Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                If n = 4 Then Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
                Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H68 ' BITN
                Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                Return Byte1() <> 0
            Case &H6F ' DATETIMN
                Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                If n = 4 Then
                    Dim intDias As Integer = Word()
                    Return New Date(1900, 1, 1).AddDays(intDias).AddMinutes(Word())
                End If
                Dim intD As Integer = CInt(Entero(4))
                Dim lngT As Long = CInt(Entero(4))
                Return New Date(1900, 1, 1).AddDays(intD).AddTicks(CLng(lngT * TimeSpan.TicksPerSecond / 300.0))
            Case &H2A ' DATETIME2N
                Dim intEsc As Integer = Byte1()
                Dim n As Integer = Byte1()
                If n = 0 Then Return Nothing
                Dim t As Byte() = Bytes(n - 3)
                Dim lngT As Long = 0
                For k As Integer = t.Length - 1 To 0 Step -1
                    lngT = (lngT << 8) Or t(k)
                Next
                Dim d As Byte() = Bytes(3)
                Dim intD As Integer = d(0) Or (CInt(d(1)) << 8) Or (CInt(d(2)) << 16)
                Return New Date(1, 1, 1).AddDays(intD).AddTicks(lngT * CLng(Math.Pow(10, 7 - intEsc)))
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim intMax As Integer = Word()
                Bytes(5)
                Dim dat As Byte() = If(intMax = &HFFFF, LeePlp(), LeeCorto())
                If dat Is Nothing Then Return Nothing
                If bytTipo = &HE7 OrElse bytTipo = &HEF Then Return Encoding.Unicode.GetString(dat)
                Return Encoding.Latin1.GetString(dat)
            Case &HA5, &HAD ' VARBINARY, BINARY
                Dim intMax As Integer = Word()
                Return If(intMax = &HFFFF, LeePlp(), LeeCorto())
            Case Else
                Throw New NotSupportedException("TDS type " & bytTipo)
        End Select
    End Function

    Private Function LeeCorto() As Byte()
        Dim n As Integer = Word()
        If n = &HFFFF Then Return Nothing
        Return Bytes(n)
    End Function

    Private Function LeePlp() As Byte()
        Dim lngTot As ULong = BitConverter.ToUInt64(Bytes(8), 0)
        If lngTot = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n As Integer = CInt(Entero(4))
            If n = 0 Then Exit Do
            ms.Write(Bytes(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function
End Class
