Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' Starts the SQL Server stand-in (stubs/ServidorSql) on a free port of 127.0.0.1 with a new SIGA
''' database, runs SQL on it through SqlClient, and stops it.
''' </summary>
Public Class ServidorPrueba
    Implements IDisposable

    Private ReadOnly _proceso As Process
    Private ReadOnly _base As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
    Public ReadOnly Cadena As String

    Public Sub New()
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        Dim puerto As Integer = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
        Dim servidor As String = GetType(ServidorPrueba).Assembly.GetCustomAttributes(Of AssemblyMetadataAttribute)().First(Function(a) a.Key = "ServidorSql").Value
        _proceso = Process.Start(New ProcessStartInfo("dotnet", $"""{servidor}"" {puerto} ""{_base}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        _proceso.StandardOutput.ReadLine()
        Cadena = $"Data Source=127.0.0.1,{puerto};Initial Catalog=SIGA;User ID=sa;Password=siga"
    End Sub

    ''' <summary>Runs a statement and returns the number of rows it changed.</summary>
    Public Function Ejecutar(sql As String) As Integer
        Using conexion As New SqlConnection(Cadena)
            conexion.Open()
            Return New SqlCommand(sql, conexion).ExecuteNonQuery()
        End Using
    End Function

    Public Function Consultar(sql As String) As DataTable
        Dim tabla As New DataTable()
        Using adaptador As New SqlDataAdapter(sql, Cadena)
            adaptador.Fill(tabla)
        End Using
        Return tabla
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _proceso.Kill()
        _proceso.WaitForExit()
        File.Delete(_base)
    End Sub
End Class
