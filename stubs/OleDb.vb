' Stand-in for the Visual FoxPro OLE DB provider (vfpoledb), a Windows COM component. It is compiled
' into the program off Windows only, and DBF.vb binds its OleDb names to these classes. It reads the
' dBASE/FoxPro table file itself and answers the two statements DBF.vb sends:
' SELECT * FROM [file] and SELECT `col`, `col` FROM [file].
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Carpeta As String = ""

        Public Sub New(connectionString As String)
            For Each parte As String In connectionString.Split(";"c)
                Dim par() As String = parte.Split(New Char() {"="c}, 2)
                If par.Length = 2 AndAlso String.Equals(par(0).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Carpeta = par(1).Trim
                End If
            Next
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Conexion As OleDbConnection

        Public Property CommandText As String

        Friend Sub New(conexion As OleDbConnection)
            Me.Conexion = conexion
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly _comando As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            _comando = selectCommand
        End Sub

        ''' <summary>
        ''' Fills the table with the records that are not deleted, in the order of the columns the
        ''' statement names (all of them for *). Returns the number of rows added.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim sentencia As Match = Regex.Match(_comando.CommandText, "^\s*SELECT\s+(.+?)\s+FROM\s+\[([^\]]+)\]\s*$", RegexOptions.IgnoreCase)
            If Not sentencia.Success Then
                Throw New InvalidOperationException("Sentencia no soportada: " & _comando.CommandText)
            End If

            Dim datos() As Byte = File.ReadAllBytes(Path.Combine(_comando.Conexion.Carpeta, sentencia.Groups(2).Value))
            If datos.Length < 32 Then
                Throw New InvalidDataException("No es una tabla de FoxPro: " & sentencia.Groups(2).Value)
            End If
            Dim codificacion As Encoding
            Select Case datos(29)
                Case 1 : codificacion = Encoding.GetEncoding(437)
                Case 2 : codificacion = Encoding.GetEncoding(850)
                Case Else : codificacion = Encoding.GetEncoding(1252)
            End Select

            ' Field descriptors: 32 bytes each from offset 32 up to the 0x0D terminator. Each record
            ' starts with its deletion flag, then the fields in this order.
            Dim campos As New List(Of Campo)
            Dim desplazamiento As Integer = 1
            Dim pos As Integer = 32
            While pos + 32 <= datos.Length AndAlso datos(pos) <> &HD
                Dim c As New Campo With {
                    .Nombre = Encoding.ASCII.GetString(datos, pos, 11).Split(ChrW(0))(0).ToLower,
                    .Tipo = ChrW(datos(pos + 11)),
                    .Largo = datos(pos + 16),
                    .Desplazamiento = desplazamiento}
                desplazamiento += c.Largo
                ' System fields such as _NullFlags are not shown by the provider.
                If (datos(pos + 18) And 1) = 0 Then campos.Add(c)
                pos += 32
            End While

            Dim elegidos As New List(Of Campo)
            If sentencia.Groups(1).Value.Trim = "*" Then
                elegidos.AddRange(campos)
            Else
                For Each nombre As String In sentencia.Groups(1).Value.Split(","c)
                    nombre = nombre.Trim.Trim("`"c).ToLower
                    Dim c As Campo = campos.Find(Function(x) x.Nombre = nombre)
                    If c Is Nothing Then
                        Throw New InvalidOperationException("La columna " & nombre & " no existe en " & sentencia.Groups(2).Value)
                    End If
                    elegidos.Add(c)
                Next
            End If

            For Each c As Campo In elegidos
                If Not dataTable.Columns.Contains(c.Nombre) Then dataTable.Columns.Add(c.Nombre, c.TipoDeDatos)
            Next

            Dim largoEncabezado As Integer = BitConverter.ToUInt16(datos, 8)
            Dim largoRegistro As Integer = BitConverter.ToUInt16(datos, 10)
            Dim cantidad As Integer = BitConverter.ToInt32(datos, 4)
            Dim agregadas As Integer = 0
            For i As Integer = 0 To cantidad - 1
                Dim inicio As Integer = largoEncabezado + i * largoRegistro
                If inicio + largoRegistro > datos.Length Then Exit For
                If datos(inicio) = AscW("*"c) Then Continue For

                Dim fila As DataRow = dataTable.NewRow
                For Each c As Campo In elegidos
                    fila(c.Nombre) = c.Valor(datos, inicio + c.Desplazamiento, codificacion)
                Next
                dataTable.Rows.Add(fila)
                agregadas += 1
            Next
            Return agregadas
        End Function

        Private Class Campo
            Public Nombre As String
            Public Tipo As Char
            Public Largo As Integer
            Public Desplazamiento As Integer

            Public Function TipoDeDatos() As Type
                Select Case Tipo
                    Case "C"c : Return GetType(String)
                    Case "N"c, "F"c : Return GetType(Decimal)
                    Case "L"c : Return GetType(Boolean)
                    Case "D"c : Return GetType(Date)
                    Case "I"c : Return GetType(Integer)
                    Case Else
                        Throw New NotSupportedException("El campo " & Nombre & " es de un tipo no soportado: " & Tipo)
                End Select
            End Function

            ''' <summary>
            ''' The value of the field as the provider gives it. Blank numbers, dates and logicals are
            ''' DBNull; Character text keeps its padding.
            ''' </summary>
            Public Function Valor(datos() As Byte, pos As Integer, codificacion As Encoding) As Object
                Dim texto As String = codificacion.GetString(datos, pos, Largo)
                Select Case Tipo
                    Case "C"c
                        Return texto
                    Case "N"c, "F"c
                        If texto.Trim = "" Then Return DBNull.Value
                        Return Decimal.Parse(texto.Trim, NumberStyles.Float, CultureInfo.InvariantCulture)
                    Case "L"c
                        If "TtYy".Contains(texto) Then Return True
                        If "FfNn".Contains(texto) Then Return False
                        Return DBNull.Value
                    Case "D"c
                        If texto.Trim = "" Then Return DBNull.Value
                        Return Date.ParseExact(texto, "yyyyMMdd", CultureInfo.InvariantCulture)
                    Case Else
                        Return BitConverter.ToInt32(datos, pos)
                End Select
            End Function
        End Class
    End Class

End Namespace
