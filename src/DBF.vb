' Reads dBASE-format tables from one folder through the Visual FoxPro OLE DB provider and returns
' their rows as DataTables. Each query first resolves the table file to its 8.3 short path, then
' selects from that short file name, relative to the folder given as Data Source. GetInfo reads
' every column of a named file; GetAct reads four columns of ACTLISTA.DBF.
Imports System.Data.OleDB
Imports System.IO
Imports System.Text
Public Class DBF
    Private _carpeta As String
    Private _cadenaConexion As String
    ''' <summary>
    ''' Replaced by each query call, so after a call it holds that call's command.
    ''' </summary>
    Private _oleDBCommand As OleDbCommand

    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetShortPathName")> _
    Private Shared Function GetShortPathName(lpszLongPath As String, lpszShortPath As StringBuilder, cchBuffer As Integer) As Integer
    End Function

    Public Sub New(carpeta As String)
        _carpeta = carpeta
        _cadenaConexion = "Provider=vfpoledb.1;Data Source=" & carpeta
    End Sub

    Public Function GetInfo(nombreArchivo As String) As DataTable

        ' The short name is resolved before any connection opens, so a missing file fails here.
        Dim tablename As String = GetShortPathName(Path.Combine(_carpeta, nombreArchivo))
        Dim shortfn As String = Path.GetFileName(tablename)

        Using con As New OleDbConnection(_cadenaConexion)
            _oleDBCommand = con.CreateCommand()
            ' Only the file name is used because the connection's Data Source already names the
            ' folder.
            _oleDBCommand.CommandText = String.Format("SELECT * FROM [{0}]", shortfn)

            Dim da As New OleDbDataAdapter(_oleDBCommand)
            Dim dt As New DataTable()
            da.Fill(dt)
            Return dt
        End Using
    End Function

    Public Function GetAct() As DataTable


        Dim tablename As String = GetShortPathName(Path.Combine(_carpeta, "ACTLISTA.DBF"))
        Dim shortfn As String = Path.GetFileName(tablename)

        Using con As New OleDbConnection(_cadenaConexion)
            _oleDBCommand = con.CreateCommand()
            _oleDBCommand.CommandText = String.Format("SELECT `cod_art`, `des_art`, `pul_art`, `europeo` FROM [{0}]", shortfn)

            Dim da As New OleDbDataAdapter(_oleDBCommand)
            Dim dt As New DataTable()
            da.Fill(dt)
            ' Names the table, which GetInfo leaves unset.
            dt.TableName = "actlista"
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' Returns the 8.3 short form of a path that must already exist; a path that does not
    ''' exist throws FileNotFoundException. The buffer holds 260 characters; a longer result is
    ''' not written into it.
    ''' </summary>
    Private Function GetShortPathName(fullName As String) As String
        Dim sb As New StringBuilder(260)
        ' The API returns zero on any failure, and every such failure is reported as a missing
        ' file.
        If GetShortPathName(fullName, sb, 260) = 0 Then
            Throw New FileNotFoundException("No existe el archivo " & fullName, fullName)
        End If
        Return sb.ToString()
    End Function

End Class
