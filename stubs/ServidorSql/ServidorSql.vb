' Stand-in for SQL Server, holding the SIGA database that Migrar datos writes. A small TDS server on
' 127.0.0.1 that hands every statement to SQLite, with only what the program's use of SqlClient
' needs: PRELOGIN without encryption; LOGIN7 (any SQL login is taken); SQL batches; RPC
' sp_executesql with nvarchar parameters; the transaction manager's begin, commit and rollback;
' results (column metadata, rows, DONE with row counts); SQL errors as ERROR tokens. GETDATE() is
' given to SQLite as a function.
' Use: dotnet ServidorSql.dll <port> <database file>. A new database file is made from SIGA.sql.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module ServidorSql

    Private Const TamanoPaquete As Integer = 4096
    ' Collation sent with nvarchar columns: LCID 0x0409, case insensitive, sort id 52.
    Private ReadOnly Intercalacion() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private _archivo As String

    Sub Main(args As String())
        _archivo = args(1)
        If Not File.Exists(_archivo) Then
            Using base As SqliteConnection = Abrir()
                Using comando As SqliteCommand = base.CreateCommand()
                    comando.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "SIGA.sql"))
                    comando.ExecuteNonQuery()
                End Using
            End Using
        End If

        Dim oyente As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        oyente.Start()
        Console.WriteLine("Escuchando en 127.0.0.1," & args(0))
        Do
            Dim sesion As New Sesion(oyente.AcceptTcpClient())
            Call New Thread(AddressOf sesion.Atender).Start()
        Loop
    End Sub

    Private Function Abrir() As SqliteConnection
        Dim base As New SqliteConnection("Data Source=" & _archivo & ";Pooling=False")
        base.Open()
        ' GETDATE() here returns the local time as text in the form yyyyMMdd HH:mm:ss, where SQL
        ' Server returns a datetime value.
        base.CreateFunction("GETDATE", Function() Date.Now.ToString("yyyyMMdd HH:mm:ss"))
        Return base
    End Function

    Private Function BVarChar(texto As String) As Byte()
        Return New Byte() {CByte(texto.Length)}.Concat(Encoding.Unicode.GetBytes(texto)).ToArray()
    End Function

    Private Function BVarByte(datos() As Byte) As Byte()
        Return New Byte() {CByte(datos.Length)}.Concat(datos).ToArray()
    End Function

    ''' <summary>
    ''' One client connection: reads its messages, runs them on its own SQLite connection and
    ''' writes back the token stream of each answer.
    ''' </summary>
    Private Class Sesion
        Private ReadOnly _cliente As TcpClient
        Private ReadOnly _red As NetworkStream
        Private _base As SqliteConnection
        Private _salida As BinaryWriter
        Private _transaccion As Long
        Private _enTransaccion As Boolean

        Public Sub New(cliente As TcpClient)
            _cliente = cliente
            _red = cliente.GetStream()
        End Sub

        Public Sub Atender()
            Try
                _base = Abrir()
                Do
                    Dim tipo, estado As Byte
                    Dim datos() As Byte = Recibir(tipo, estado)
                    If datos Is Nothing Then Exit Do
                    ' A pooled connection that is reset ends its open transaction, as SQL Server does.
                    If (estado And &H18) <> 0 AndAlso _enTransaccion Then
                        Sentencia("ROLLBACK")
                        _enTransaccion = False
                    End If

                    Dim respuesta As New MemoryStream()
                    _salida = New BinaryWriter(respuesta)
                    Try
                        Select Case tipo
                            Case &H12 : PreLogin()
                            Case &H10 : Login()
                            Case &H1 : Ejecutar(Encoding.Unicode.GetString(datos, Encabezados(datos), datos.Length - Encabezados(datos)), New List(Of KeyValuePair(Of String, Object)), &HFD)
                            Case &H3 : Rpc(datos)
                            Case &HE : Transaccion(datos)
                            Case Else : Throw New NotSupportedException("Mensaje TDS no soportado: " & tipo)
                        End Select
                    Catch ex As Exception
                        ErrorSql(ex.Message)
                    End Try
                    Enviar(respuesta.ToArray())
                Loop
            Catch ex As IOException
            Finally
                If _base IsNot Nothing Then _base.Dispose()
                _cliente.Close()
            End Try
        End Sub

        ''' <summary>Reads the packets of one message up to the one marked end of message.</summary>
        Private Function Recibir(ByRef tipo As Byte, ByRef estado As Byte) As Byte()
            Dim mensaje As New MemoryStream()
            estado = 0
            Do
                Dim encabezado() As Byte = Leer(8)
                If encabezado Is Nothing Then Return Nothing
                tipo = encabezado(0)
                estado = estado Or encabezado(1)
                Dim cuerpo() As Byte = Leer(encabezado(2) * 256 + encabezado(3) - 8)
                If cuerpo Is Nothing Then Return Nothing
                mensaje.Write(cuerpo, 0, cuerpo.Length)
            Loop While (estado And 1) = 0
            Return mensaje.ToArray()
        End Function

        Private Function Leer(cantidad As Integer) As Byte()
            Dim datos(cantidad - 1) As Byte
            Dim leidos As Integer = 0
            While leidos < cantidad
                Dim n As Integer = _red.Read(datos, leidos, cantidad - leidos)
                If n = 0 Then Return Nothing
                leidos += n
            End While
            Return datos
        End Function

        ''' <summary>Writes the answer as tabular result packets.</summary>
        Private Sub Enviar(datos() As Byte)
            Dim pos As Integer = 0
            Dim numero As Integer = 1
            Do
                Dim largo As Integer = Math.Min(TamanoPaquete - 8, datos.Length - pos)
                Dim estado As Byte = If(pos + largo >= datos.Length, CByte(1), CByte(0))
                _red.Write(New Byte() {4, estado, CByte((largo + 8) >> 8), CByte((largo + 8) And &HFF), 0, 0, CByte(numero Mod 256), 0}, 0, 8)
                _red.Write(datos, pos, largo)
                pos += largo
                numero += 1
            Loop While pos < datos.Length
        End Sub

        ''' <summary>Where the request starts after ALL_HEADERS, whose first DWORD is its length.</summary>
        Private Shared Function Encabezados(datos() As Byte) As Integer
            Return BitConverter.ToInt32(datos, 0)
        End Function

        Private Sub PreLogin()
            ' VERSION, ENCRYPTION, INSTOPT, THREADID and MARS, each as token, offset and length, then
            ' their values: version 11.0, encryption not supported, no instance, MARS off.
            _salida.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF})
            _salida.Write(New Byte() {11, 0, 0, 0, 0, 0, 2, 0, 0})
        End Sub

        ''' <summary>
        ''' The LOGIN7 message is never read, so no user name or password is checked and every login
        ''' succeeds, where SQL Server refuses an unknown login or a wrong password.
        ''' </summary>
        Private Sub Login()
            ' The session always reports SIGA as its database, whatever database the login asked
            ' for, where SQL Server switches to the requested one.
            EnvChange(1, BVarChar("SIGA"), BVarChar("master"))
            EnvChange(7, BVarByte(Intercalacion), BVarByte({}))
            EnvChange(4, BVarChar(TamanoPaquete.ToString()), BVarChar(TamanoPaquete.ToString()))
            ' LOGINACK: SQL_TSQL, TDS 7.4, the server's name and version.
            Dim nombre() As Byte = BVarChar("ServidorSql")
            _salida.Write(CByte(&HAD))
            _salida.Write(CUShort(1 + 4 + nombre.Length + 4))
            _salida.Write(CByte(1))
            _salida.Write(New Byte() {&H74, 0, 0, 4})
            _salida.Write(nombre)
            _salida.Write(New Byte() {11, 0, 0, 0})
            Done(&HFD, 0, 0)
        End Sub

        Private Sub Rpc(datos() As Byte)
            Dim lector As New BinaryReader(New MemoryStream(datos))
            lector.BaseStream.Position = Encabezados(datos)
            Dim largoNombre As UShort = lector.ReadUInt16()
            ' sp_executesql comes as procedure id 10, or by its name.
            Dim procedimiento As String
            If largoNombre = &HFFFF Then
                procedimiento = lector.ReadUInt16().ToString()
            Else
                procedimiento = Encoding.Unicode.GetString(lector.ReadBytes(largoNombre * 2))
            End If
            ' Only sp_executesql is run, where SQL Server runs any stored procedure sent by RPC.
            If procedimiento <> "10" AndAlso Not procedimiento.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Procedimiento no soportado: " & procedimiento)
            End If
            lector.ReadUInt16()

            Dim parametros As New List(Of KeyValuePair(Of String, Object))
            While lector.BaseStream.Position < datos.Length
                Dim nombre As String = Encoding.Unicode.GetString(lector.ReadBytes(lector.ReadByte() * 2))
                lector.ReadByte()
                parametros.Add(New KeyValuePair(Of String, Object)(nombre, LeerNVarChar(lector)))
            End While
            ' @stmt, @params (the declarations), then the values.
            Ejecutar(CStr(parametros(0).Value), parametros.Skip(2), &HFE)
        End Sub

        Private Shared Function LeerNVarChar(lector As BinaryReader) As Object
            Dim tipo As Byte = lector.ReadByte()
            ' Only nvarchar parameters are taken, where SQL Server accepts parameters of any type.
            If tipo <> &HE7 Then Throw New NotSupportedException("Tipo de parámetro no soportado: " & tipo)
            Dim maximo As UShort = lector.ReadUInt16()
            lector.ReadBytes(5)
            If maximo <> &HFFFF Then
                Dim largo As UShort = lector.ReadUInt16()
                If largo = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(lector.ReadBytes(largo))
            End If
            ' nvarchar(max): total length, then chunks up to one of length 0.
            If lector.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
            Dim texto As New MemoryStream()
            Do
                Dim trozo As Integer = lector.ReadInt32()
                If trozo = 0 Then Exit Do
                texto.Write(lector.ReadBytes(trozo), 0, trozo)
            Loop
            Return Encoding.Unicode.GetString(texto.ToArray())
        End Function

        Private Sub Transaccion(datos() As Byte)
            Dim anterior() As Byte = BVarByte(BitConverter.GetBytes(_transaccion))
            Select Case BitConverter.ToUInt16(datos, Encabezados(datos))
                Case 5
                    Sentencia("BEGIN")
                    _enTransaccion = True
                    _transaccion += 1
                    EnvChange(8, BVarByte(BitConverter.GetBytes(_transaccion)), BVarByte({}))
                Case 7
                    Sentencia("COMMIT")
                    _enTransaccion = False
                    EnvChange(9, BVarByte({}), anterior)
                Case 8
                    Sentencia("ROLLBACK")
                    _enTransaccion = False
                    EnvChange(10, BVarByte({}), anterior)
                Case Else
                    Throw New NotSupportedException("Pedido de transacción no soportado")
            End Select
            Done(&HFD, 0, 0)
        End Sub

        Private Sub Sentencia(texto As String)
            Using comando As SqliteCommand = _base.CreateCommand()
                comando.CommandText = texto
                comando.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Runs the statements on SQLite: each result set goes back as column metadata and rows, and
        ''' the last DONE carries the rows the statements changed.
        ''' </summary>
        Private Sub Ejecutar(texto As String, parametros As IEnumerable(Of KeyValuePair(Of String, Object)), final As Byte)
            Using comando As SqliteCommand = _base.CreateCommand()
                comando.CommandText = texto
                For Each p In parametros
                    comando.Parameters.AddWithValue(p.Key, p.Value)
                Next
                Using lector As SqliteDataReader = comando.ExecuteReader()
                    Do
                        If lector.FieldCount > 0 Then Resultado(lector)
                    Loop While lector.NextResult()
                    If lector.RecordsAffected >= 0 Then
                        Done(final, &H10, lector.RecordsAffected)
                    Else
                        Done(final, 0, 0)
                    End If
                End Using
            End Using
        End Sub

        Private Sub Resultado(lector As SqliteDataReader)
            Dim filas As New List(Of Object())
            While lector.Read()
                Dim valores(lector.FieldCount - 1) As Object
                lector.GetValues(valores)
                filas.Add(valores)
            End While

            ' A column's type follows its values: whole numbers as bigint, other numbers as float,
            ' anything else as nvarchar(max).
            Dim tipos(lector.FieldCount - 1) As Byte
            ' Types come from the values SQLite returns, not from declared types as in SQL Server:
            ' an empty or all-null column goes out as nvarchar(max), an integer column as bigint,
            ' and dates stored as text as nvarchar(max).
            For c As Integer = 0 To tipos.Length - 1
                Dim columna As Integer = c
                Dim valores = filas.Select(Function(f) f(columna)).Where(Function(v) v IsNot DBNull.Value).ToList()
                If valores.Count > 0 AndAlso valores.All(Function(v) TypeOf v Is Long) Then
                    tipos(c) = &H26
                ElseIf valores.Count > 0 AndAlso valores.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
                    tipos(c) = &H6D
                Else
                    tipos(c) = &HE7
                End If
            Next

            _salida.Write(CByte(&H81))
            _salida.Write(CUShort(tipos.Length))
            For c As Integer = 0 To tipos.Length - 1
                _salida.Write(0)
                _salida.Write(CUShort(1))
                _salida.Write(tipos(c))
                If tipos(c) = &HE7 Then
                    _salida.Write(UShort.MaxValue)
                    _salida.Write(Intercalacion)
                Else
                    _salida.Write(CByte(8))
                End If
                _salida.Write(BVarChar(lector.GetName(c)))
            Next

            For Each fila As Object() In filas
                _salida.Write(CByte(&HD1))
                For c As Integer = 0 To tipos.Length - 1
                    Dim valor As Object = fila(c)
                    If tipos(c) <> &HE7 Then
                        If valor Is DBNull.Value Then
                            _salida.Write(CByte(0))
                        ElseIf tipos(c) = &H26 Then
                            _salida.Write(CByte(8))
                            _salida.Write(CLng(valor))
                        Else
                            _salida.Write(CByte(8))
                            _salida.Write(CDbl(valor))
                        End If
                    ElseIf valor Is DBNull.Value Then
                        _salida.Write(ULong.MaxValue)
                    Else
                        Dim texto() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(valor, CultureInfo.InvariantCulture))
                        _salida.Write(CULng(texto.Length))
                        If texto.Length > 0 Then
                            _salida.Write(texto.Length)
                            _salida.Write(texto)
                        End If
                        _salida.Write(0)
                    End If
                Next
            Next
            Done(&HFD, &H11, filas.Count)
        End Sub

        Private Sub EnvChange(tipo As Byte, nuevo() As Byte, anterior() As Byte)
            _salida.Write(CByte(&HE3))
            _salida.Write(CUShort(1 + nuevo.Length + anterior.Length))
            _salida.Write(tipo)
            _salida.Write(nuevo)
            _salida.Write(anterior)
        End Sub

        ''' <summary>DONE (0xFD) or DONEPROC (0xFE); status 0x1 more, 0x2 error, 0x10 count.</summary>
        Private Sub Done(token As Byte, estado As Integer, filas As Long)
            _salida.Write(token)
            _salida.Write(CUShort(estado))
            _salida.Write(CUShort(0))
            _salida.Write(filas)
        End Sub

        ''' <summary>An ERROR token of class 16, which SqlClient raises as a SqlException.</summary>
        Private Sub ErrorSql(mensaje As String)
            Dim texto() As Byte = Encoding.Unicode.GetBytes(mensaje)
            Dim servidor() As Byte = BVarChar("ServidorSql")
            _salida.Write(CByte(&HAA))
            _salida.Write(CUShort(4 + 1 + 1 + 2 + texto.Length + servidor.Length + 1 + 4))
            _salida.Write(50000)
            _salida.Write(CByte(1))
            _salida.Write(CByte(16))
            _salida.Write(CUShort(mensaje.Length))
            _salida.Write(texto)
            _salida.Write(servidor)
            _salida.Write(CByte(0))
            _salida.Write(1)
            Done(&HFD, 2, 0)
        End Sub
    End Class

End Module
