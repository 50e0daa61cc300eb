Imports System.Data.Common

''' <summary>
''' Copies product rows from the DSMigrador.actlista table into a SQL Server database.
''' btnCargarInfo_Click merges a table from the chosen folder into that dataset.
''' btnMigrarProductos_Click calls CreateConnection, opens one transaction and, for each row,
''' inserts or updates the product and then its cost and price rows for every branch. It commits or
''' rolls back once at the end. The myConnection, myProvider, myTransaction and myCommand fields are
''' shared by Execute, LoadParameter and GetDataSet, so CreateConnection must run before any of
''' them. ConexionCadena is read only when CreateConnection runs and can be replaced through
''' cmdSql_Click.
''' </summary>
Public Class Migrador

#Region "Variables"
 
    ' Definimos la conexion a la base de datos en una cadena
    Private ConexionCadena As String = "Data Source=.\SQLEXPRESS;Initial Catalog=SIGA;Integrated Security=True" 

    ''' <summary>
    ''' Execute and GetDataSet reopen this connection when it is not open.
    ''' </summary>
    Private myConnection As Data.Common.DbConnection
    Private myProvider As Data.Common.DbProviderFactory
    ''' <summary>
    ''' When this is not Nothing, every command built by Execute or GetDataSet is enlisted in it, so
    ''' all writes of one migration commit or roll back together.
    ''' </summary>
    Private myTransaction As Data.Common.DbTransaction
    ''' <summary>
    ''' Execute and GetDataSet replace this with a new command on each call, and LoadParameter adds
    ''' to whichever command is current.
    ''' </summary>
    Private myCommand As Data.Common.DbCommand
    Private myCommandSQL As Data.Common.DbCommand
    Private myCommandODBC As Data.Common.DbCommand

#End Region


#Region "Formulario"

    Private Sub Migrador_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        'display the application (assembly) version number 
        Me.Text = Me.Text & " - Version: " & My.Application.Info.Version.ToString

        ' The format comes from a new CultureInfo built with useUserOverride False, so the user's
        ' regional overrides do not leak into it.
        Dim ci As System.Globalization.CultureInfo = _
                    System.Globalization.CultureInfo.CurrentCulture.Clone
        Dim nfi As System.Globalization.NumberFormatInfo = _
                    New System.Globalization.CultureInfo( _
                    System.Globalization.CultureInfo.CurrentCulture.ToString, False).NumberFormat
        'establece el separador decimal de los números.
        nfi.NumberDecimalSeparator = "."
        'establece el separador de miles de los números.
        nfi.NumberGroupSeparator = ","
        'establece cuántos dígitos de precisión se utilizan en la representación decimal.
        nfi.NumberDecimalDigits = 2
        'establece cuántos dígitos de precisión se utilizan en la representación decimal de los valores monetarios.
        nfi.CurrencyDecimalDigits = 2
        'establece el separador decimal del valor monetario.
        nfi.CurrencyDecimalSeparator = "."
        'establece el separador de campos del valor monetario.
        nfi.CurrencyGroupSeparator = ","
        'propaga cambios a la referencia de nfi
        ci.NumberFormat = nfi
        'establece el separador de fechas o barra inclinada.
        ci.DateTimeFormat.DateSeparator = "/"
        'establece el formato para la fecha corta.
        ci.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        'establece el formato para la hora corta.
        ci.DateTimeFormat.ShortTimePattern = "HH:mm:ss"
        ' This culture is set on the UI thread, where the click handlers run, so Decimal.Parse of
        ' the markup boxes reads "21.5" as 21.5.
        System.Threading.Thread.CurrentThread.CurrentCulture = ci

        ' The splash form is shown, painted once and closed at once, so it only flashes while the
        ' form loads.
        My.Forms.SplashScreen1.Show()
        My.Forms.SplashScreen1.Refresh()
        My.Forms.SplashScreen1.Close()

    End Sub

#End Region

#Region "Solapa Productos"

#Region "Botones Solapa Productos"

    Private Sub btnMigrarProductos_Click(sender As System.Object, e As System.EventArgs) Handles btnMigrarProductos.Click

        Dim i As Integer = 0
        Dim Stock As Integer, j As Integer
        Dim Sql As String = ""
        Dim ExisteRegistro As Boolean
        Dim Command As SqlClient.SqlCommand
        Dim DR As SqlClient.SqlDataReader
        Dim registros As Integer

        Dim sCosto As Decimal = 0D
        Dim sVenta As Decimal = 0D

        Stock = 0

        Try

            ' The button stays disabled until Finally, because the DoEvents call in the loop could
            ' otherwise start a second migration on the same shared fields.
            btnMigrarProductos.Enabled = False
            myTransaction = Nothing
            Me.CreateConnection()
            myConnection.Open()
            myTransaction = myConnection.BeginTransaction
            myCommand = myProvider.CreateCommand

            ' The bar counts every dataset row, including rows skipped for a blank code, so the
            ' last row always brings it to Maximum.
            pgb.Maximum = Me.DSMigrador.actlista.Rows.Count
            pgb.Minimum = 0
            pgb.Value = 0

            myCommand.Connection = myConnection
            myCommand.Transaction = myTransaction
            myCommand.CommandType = CommandType.Text

            ' This branch count sets the inner loop bound, and the loop uses branch numbers 1
            ' through the count as ids; for example, 3 rows give j = 1, 2, 3.
            Sql = "SELECT COUNT(*) as registros from Sucursales"
            ' The command must carry myTransaction, because SqlClient rejects commands on a
            ' connection with a pending transaction unless they join it; the cast works because
            ' the factory produced a SqlConnection.
            Command = New SqlClient.SqlCommand(Sql, myConnection, myTransaction)
            DR = Command.ExecuteReader
            DR.Read()
            registros = Integer.Parse(DR.GetValue(0).ToString)
            DR.Close()
            DR = Nothing
            Command = Nothing

            Dim ErrorArt As Integer = 0
            Dim CantArt As Integer = 1
            i = 0
            For Each R As DSMigrador.actlistaRow In Me.DSMigrador.actlista.Rows

                Application.DoEvents()

                Try
                    i += 1
                    pgb.Value = i


                    ' A row with a blank code writes nothing, yet it still counts in i.
                    If Not String.IsNullOrEmpty(R.cod_art.Trim) Then

                        ' Codes longer than 15 characters are cut, so two codes that share their
                        ' first 15 characters map to the same product.
                        Dim CodProducto As String = Strings.Left(R.cod_art.Trim, 15)



                        Sql = "SELECT COUNT(*) as registros from Productos "
                        Sql = Sql & " WHERE IdProducto = @IdProducto"
                        Command = New SqlClient.SqlCommand(Sql, myConnection, myTransaction)
                        Command.Parameters.AddWithValue("@IdProducto", CodProducto)
                        DR = Command.ExecuteReader
                        DR.Read()
                        ' The row counts as existing only when the count is exactly 1, and that
                        ' choice selects insert or update for the product and all its branch rows.
                        ExisteRegistro = CBool(DR.GetValue(0) = 1)
                        DR.Close()
                        DR = Nothing
                        Command = Nothing

                        CantArt = 1

                        If Not ExisteRegistro Then

                            ' The description is cut to 60 characters, and each apostrophe is
                            ' swapped for ´ so no single quote enters the statement text.
                            Sql = Productos_I(CodProducto,
                                              Strings.Left(R.des_art.Trim.Replace("'", "´"), 60),
                                              0D, "", 1, 0, 1, Stock, 0, "IVA", 21D, -1D, True, True, False, False, "", False, False, "", False, False, True, True, 1, False, False, False, "", "",
                                              "", "", 0, True, CantArt, 0D, 0, "", "", True, False, False, False, "", False)

                        Else
                            Sql = Productos_U(CodProducto, Strings.Left(R.des_art.Trim.Replace("'", "´"), 60))
                        End If


                        Execute(Sql, CommandType.Text)

                        For j = 1 To registros

                            ' Both percentages are parsed on every pass, so a bad value fails each
                            ' row in the inner Catch. For example, pul_art 100 with 10 and 30
                            ' gives cost 110.00 and sale 143.00.
                            sCosto = Decimal.Round(R.pul_art * (1 + (Decimal.Parse(mtbDRparaCosto.Text) / 100)), 2)
                            sVenta = Decimal.Round(sCosto * (1 + (Decimal.Parse(mtbRecargoParaVenta.Text) / 100)), 2)

                            If Not ExisteRegistro Then
                                Sql = ProductosSucursales_I(CodProducto, j, 0.0, sCosto, sVenta, 0.0, 0.0, 0.0, 0.0, "Admin")
                            Else
                                Sql = ProductosSucursales_U(CodProducto, j, 0.0, sCosto, sVenta, 0.0, 0.0, 0.0, 0.0, "Admin")
                            End If
                            Execute(Sql, CommandType.Text)


                            If Not ExisteRegistro Then
                                ' Each branch gets a price row stamped with the current time.
                                Sql = ProductosSucursalesPrecios_I(CodProducto, j, 0, sVenta, Date.Now, "Admin")
                            Else
                                Sql = ProductosSucursalesPrecios_U(CodProducto, j, 0, sVenta, Date.Now, "Admin")
                            End If
                            Execute(Sql, CommandType.Text)

                        Next j

                    End If
                Catch ex As Exception

                    ' The log is appended in the working directory and records the last statement
                    ' built before the failure, which may not be the one that failed.
                    Dim sLogContent As IO.StreamWriter
                    sLogContent = My.Computer.FileSystem.OpenTextFileWriter("Migrador_Log.txt", True)
                    sLogContent.WriteLine(Sql)
                    sLogContent.WriteLine(ex.Message)
                    sLogContent.Close()

                    ' Primary key violations are matched by the Spanish server message, then
                    ' logged only; they are not counted and do not prompt.
                    If Not ex.Message.Contains("Infracción de la restricción PRIMARY KEY") Then

                        ErrorArt = ErrorArt + 1
                        If MessageBox.Show(ex.Message & vbCr & "---------------------------------" & vbCr & Sql & " sigue?", Me.Text,
                                        MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            ' Leaving the loop early still leads to the commit question below.
                            Exit For
                        End If

                    End If
                    ex = Nothing
                End Try
            Next

            Dim Result = Windows.Forms.DialogResult.Yes
            If ErrorArt > 0 Then
                Result = MessageBox.Show("No se migraron " & ErrorArt.ToString & " Productos. Confirma la actualizacion ?",
                                         Me.Text,
                                         MessageBoxButtons.YesNo,
                                         MessageBoxIcon.Question)

            End If

            If Result = Windows.Forms.DialogResult.Yes Then
                myTransaction.Commit()
                ' The reported count is i minus counted errors, so blank-code rows and primary-key
                ' duplicates are counted as migrated.
                MessageBox.Show((i - ErrorArt).ToString & " Productos fueron migrados con exito!!!!",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                pgb.Value = 0
            Else
                ' Throwing here sends control to the outer Catch, which rolls back.
                Throw New Exception("No se grabaron los registros")
            End If

        Catch ex As Exception
            ' myTransaction is reset to Nothing before the connection opens, so a failure there
            ' skips the rollback.
            If myTransaction IsNot Nothing Then myTransaction.Rollback()
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The connection is closed on every path, including after commit or rollback.
            myConnection.Close()
            btnMigrarProductos.Enabled = True
        End Try


    End Sub

#End Region

#Region "Funciones Solapa Configuracion"

    Private Sub cmdSql_Click(sender As System.Object, e As System.EventArgs) Handles cmdSql.Click

        Dim Conex As String = ConexionCadena

        ' InputBox returns an empty string on Cancel, so Cancel or a blank entry keeps the current
        ' string. A new string applies at the next CreateConnection.
        Conex = InputBox("Conexion:", , Conex)
        If Conex = "" Then Exit Sub

        ConexionCadena = Conex

    End Sub
   
    ''' <summary>
    ''' Each call builds a new, unopened connection and drops the reference to the previous one.
    ''' </summary>
    Private Sub CreateConnection()

        myProvider = DbProviderFactories.GetFactory("System.Data.SqlClient")
        myConnection = myProvider.CreateConnection

        myConnection.ConnectionString = ConexionCadena

    End Sub

    ''' <summary>
    ''' Runs a statement with no result set. It opens the connection if it is closed, leaves it
    ''' open, and joins myTransaction when one exists.
    ''' </summary>
    Public Sub Execute(ByVal sp As String, ByVal type As System.Data.CommandType)

        Try

            If myConnection.State <> ConnectionState.Open Then
                myConnection.Open()
            End If

            myCommand = myProvider.CreateCommand

            myCommand.Connection = myConnection
            If Not myTransaction Is Nothing Then
                myCommand.Transaction = myTransaction
            End If

            myCommand.CommandType = type

            myCommand.CommandText = sp

            myCommand.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds a parameter through myProvider and adds it to the current myCommand, so both must
    ''' already exist. A DBNull value is stored as an empty string.
    ''' </summary>
    Public Sub LoadParameter(ByVal name As String, ByVal direction As ParameterDirection, ByVal type As DbType, ByVal value As Object)

        Dim param As Data.Common.DbParameter = myProvider.CreateParameter
        param.ParameterName = name
        param.Direction = direction
        param.DbType = type

        If value Is DBNull.Value Then value = ""

        param.Value = value

        myCommand.Parameters.Add(param)

    End Sub

    ''' <summary>
    ''' Fills a new DataSet through the provider's adapter and returns only its first table. It
    ''' closes the connection on exit, even when the connection was already open before the call.
    ''' </summary>
    Public Function GetDataSet(ByVal query As String) As DataTable

        Try

            If myConnection.State <> ConnectionState.Open Then
                myConnection.Open()
            End If

            Dim da As DbDataAdapter = myProvider.CreateDataAdapter
            Me.myCommand = myProvider.CreateCommand
            Dim ds As New DataSet

            Me.myCommand.Connection = myConnection
            If Not Me.myTransaction Is Nothing Then
                Me.myCommand.Transaction = myTransaction
            End If
            Me.myCommand.CommandText = query

            da.SelectCommand = Me.myCommand
            da.Fill(ds)
            Return ds.Tables(0)

        Catch ex As Exception
            Throw ex
        Finally
            myConnection.Close()
        End Try

    End Function

#End Region

#Region "Solapa Sucursales"

    Private Sub btnBuscarCarpeta_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscarCarpeta.Click
        Try

            ' Any outcome other than OK with a path clears the folder box.
            If (fbdCarpeta.ShowDialog = Windows.Forms.DialogResult.OK) Then
                If Not String.IsNullOrEmpty(fbdCarpeta.SelectedPath) Then
                    txtCarpeta.Text = fbdCarpeta.SelectedPath
                Else
                    txtCarpeta.Text = String.Empty
                End If
            Else
                txtCarpeta.Text = String.Empty
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnCargarInfo_Click(sender As System.Object, e As System.EventArgs) Handles btnCargarInfo.Click
        Try

            ' An empty folder box loads nothing.
            If String.IsNullOrEmpty(txtCarpeta.Text) Then
                Exit Sub
            End If

            ' The grid is unbound while the rows go in: Mono's grid, bound to the empty list, adds
            ' a blank row of its own to it when the merge refills it.
            Dim actlista As DataTable = New DBF(txtCarpeta.Text).GetAct
            dgvProductos.DataSource = Nothing
            ' Merge adds the loaded rows to DSMigrador's actlista, which the migration loop then
            ' reads.
            Me.DSMigrador.Merge(actlista)
            dgvProductos.DataSource = ActlistaBindingSource

            ' One is subtracted from the grid's row count, so 51 grid rows show as 50 Registros.
            tssRegistrosProductos.Text = (dgvProductos.RowCount - 1).ToString & " Registros"

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region
    
#End Region

End Class
