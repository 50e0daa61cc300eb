Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' xUnit creates a new instance for each test, so every test gets its own server process, an empty
''' database and a newly shown form, and Dispose releases all of them.
''' </summary>
Public Class PruebasMigracion
    Implements IDisposable

    Private ReadOnly _servidor As New ServidorPrueba()
    Private ReadOnly _form As New Migrador()

    Public Sub New()
        ' The form is shown before any click because Button.PerformClick does nothing on a control
        ' that cannot be selected.
        _form.Show()
        Using conexion As New SqlConnection(_servidor.Cadena)
            conexion.Open()
            ' Two branches are seeded, so each migrated product is expected once per branch, which
            ' gives two price rows per product in the checks below.
            Call New SqlCommand("INSERT INTO Sucursales VALUES (1, 'Centro'); INSERT INTO Sucursales VALUES (2, 'Norte')", conexion).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Close()
        _servidor.Dispose()
    End Sub

    ''' <summary>Conexion SQL with the stand-in's string, then Cargar Información from the sample table.</summary>
    Private Sub Preparar()
        Call New Dialogos(Dialogos.Pulsar("OK", _servidor.Cadena)).Ejecutar(Sub() _form.cmdSql.PerformClick())
        ' The source folder is the datos directory beside the test binaries, so the expected
        ' products depend on the files there.
        _form.txtCarpeta.Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos")
        _form.btnCargarInfo.PerformClick()
    End Sub

    ''' <summary>
    ''' Each answer handles one dialog, in the order the dialogs appear. The returned list holds the
    ''' text of every dialog the migration showed, and the tests compare it whole.
    ''' </summary>
    Private Function Migrar(ParamArray respuestas() As Action(Of Form)) As List(Of String)
        Dim dialogos As New Dialogos(respuestas)
        dialogos.Ejecutar(Sub() _form.btnMigrarProductos.PerformClick())
        Return dialogos.Mensajes
    End Function

    <Fact>
    Public Sub MigrarDatosGrabaLosProductosConSusPreciosEnCadaSucursal()
        Preparar()
        ' Costs get a 10% adjustment and sale prices a 50% markup. For example, PrecioCosto 13.75
        ' gives 20.625, which is asserted as 20.62, and 1.09 gives 1.635, asserted as 1.64.
        _form.mtbDRparaCosto.Text = "10.00"
        _form.mtbRecargoParaVenta.Text = "50.00"

        Assert.Equal({"4 Productos fueron migrados con exito!!!!"}, Migrar(Dialogos.Pulsar("OK")))
        ' The progress bar maximum matches the four rows reported, although only three product ids
        ' end up in Productos.
        Assert.Equal(4, _form.pgb.Maximum)

        Dim productos As DataTable = _form.GetDataSet("SELECT IdProducto, NombreProducto FROM Productos ORDER BY IdProducto")
        Assert.Equal({"A001", "A002", "A004"}, productos.Rows.Cast(Of DataRow)().Select(Function(r) r("IdProducto")))
        Assert.Equal("Tornillo ´Parker´", productos.Rows(0)("NombreProducto"))

        Dim precios As DataTable = _form.GetDataSet(
            "SELECT s.IdProducto, s.IdSucursal, s.PrecioCosto, p.PrecioVenta, p.IdListaPrecios, p.Usuario " &
            "FROM ProductosSucursales s JOIN ProductosSucursalesPrecios p ON p.IdProducto = s.IdProducto AND p.IdSucursal = s.IdSucursal " &
            "ORDER BY s.IdProducto, s.IdSucursal")
        ' Every product appears once per seeded branch, with list 0 and user Admin. Row values are
        ' joined with spaces, so the asserted text depends on how each value prints.
        Assert.Equal({"A001 1 13.75 20.62 0 Admin", "A001 2 13.75 20.62 0 Admin",
                      "A002 1 3.41 5.12 0 Admin", "A002 2 3.41 5.12 0 Admin",
                      "A004 1 1.09 1.64 0 Admin", "A004 2 1.09 1.64 0 Admin"},
                     precios.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub UnaSegundaMigracionActualizaLosProductosExistentes()
        Preparar()
        Migrar(Dialogos.Pulsar("OK"))
        ' Editing the loaded dataset after the first run changes the source of the second run
        ' without reloading the folder.
        _form.DSMigrador.actlista.Rows(0)("des_art") = "Tornillo largo"
        _form.DSMigrador.actlista.Rows(0)("pul_art") = 20D
        ' With no markup the sale price equals the cost, so A001 ends with 25 in both columns for
        ' both branches.
        _form.mtbRecargoParaVenta.Text = "0.00"

        Assert.Equal({"4 Productos fueron migrados con exito!!!!"}, Migrar(Dialogos.Pulsar("OK")))

        Assert.Equal("Tornillo largo", _servidor.Consultar("SELECT NombreProducto FROM Productos WHERE IdProducto = 'A001'").Rows(0)(0))
        ' Three rows remain, so the second run updated the existing products instead of adding new
        ' ones.
        Assert.Equal(3L, _servidor.Consultar("SELECT COUNT(*) FROM Productos").Rows(0)(0))
        Dim precios As DataTable = _servidor.Consultar(
            "SELECT s.PrecioCosto, p.PrecioVenta FROM ProductosSucursales s JOIN ProductosSucursalesPrecios p " &
            "ON p.IdProducto = s.IdProducto AND p.IdSucursal = s.IdSucursal WHERE s.IdProducto = 'A001'")
        Assert.Equal({"25 25", "25 25"}, precios.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub UnaFilaQueFallaQuedaEnElLogYNoConfirmarDeshaceTodo()
        ' Deleting the log first means it holds only this run's entries; File.Delete does not fail
        ' when the file is absent.
        File.Delete("Migrador_Log.txt")
        Preparar()
        ' This row already exists, so the migration's insert for A002 in branch 2 hits the unique
        ' key.
        _servidor.Consultar("INSERT INTO ProductosSucursales (IdProducto, IdSucursal) VALUES ('A002', 2)")

        ' The answers go, in order, to the failure prompt (continue), the final confirmation
        ' (decline) and the closing notice.
        Dim mensajes As List(Of String) = Migrar(Dialogos.Pulsar("Yes"), Dialogos.Pulsar("No"), Dialogos.Pulsar("OK"))

        Assert.Equal(3, mensajes.Count)
        Assert.Contains("UNIQUE constraint failed", mensajes(0))
        Assert.EndsWith(" sigue?", mensajes(0))
        Assert.Equal("No se migraron 1 Productos. Confirma la actualizacion ?", mensajes(1))
        Assert.Equal("No se grabaron los registros", mensajes(2))
        Dim log As String = File.ReadAllText("Migrador_Log.txt")
        Assert.Contains("INSERT INTO ProductosSucursales", log)
        Assert.Contains("'A002'", log)
        Assert.Contains("UNIQUE constraint failed", log)
        ' Declining the confirmation leaves no product rows. The only ProductosSucursales row is
        ' the one inserted before the run.
        Assert.Equal(0L, _servidor.Consultar("SELECT COUNT(*) FROM Productos").Rows(0)(0))
        Assert.Equal(1L, _servidor.Consultar("SELECT COUNT(*) FROM ProductosSucursales").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub UnSegundoClicMientrasMigraNoArrancaOtraMigracion()
        Preparar()
        ' A 1 ms timer fires a second click on the migrate button while the first migration is
        ' still running or showing its dialogs.
        Dim reloj As New Timer With {.Interval = 1}
        AddHandler reloj.Tick, Sub()
                                   reloj.Stop()
                                   _form.btnMigrarProductos.PerformClick()
                               End Sub
        reloj.Start()

        ' A single success message shows that the second click started no extra migration.
        Assert.Equal({"4 Productos fueron migrados con exito!!!!"}, Migrar(Dialogos.Pulsar("OK")))
        ' A disabled timer shows the tick ran and stopped it, so the second click really happened.
        Assert.False(reloj.Enabled)
        ' The button is enabled again once the run ends.
        Assert.True(_form.btnMigrarProductos.Enabled)
    End Sub

    <Fact>
    Public Sub UnaConexionQueNoSeAbreMuestraElErrorTambienTrasUnaMigracion()
        Preparar()
        Migrar(Dialogos.Pulsar("OK"))
        ' Answering the connection dialog with an unusable string replaces the working one.
        Call New Dialogos(Dialogos.Pulsar("OK", "Servidor=nadie")).Ejecutar(Sub() _form.cmdSql.PerformClick())

        ' The failed connection yields exactly one dialog, and its text mentions the server.
        Assert.Contains("servidor", Assert.Single(Migrar(Dialogos.Pulsar("OK"))))
        ' The count left by the earlier successful run is still three, so the failed attempt wrote
        ' nothing.
        Assert.Equal(3L, _servidor.Consultar("SELECT COUNT(*) FROM Productos").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ConexionSqlCambiaLaCadenaYUnaRespuestaVaciaLaConserva()
        ' The three connection dialogs receive a new string, an empty answer and a cancel.
        Dim dialogos As New Dialogos(Dialogos.Pulsar("OK", _servidor.Cadena), Dialogos.Pulsar("OK", ""), Dialogos.Pulsar("Cancel"))
        dialogos.Ejecutar(Sub()
                              _form.cmdSql.PerformClick()
                              _form.cmdSql.PerformClick()
                              _form.cmdSql.PerformClick()
                          End Sub)
        ' Each dialog's text is the string in force when it opened. The first is the form's
        ' initial default; the next two are the new string, which the empty answer leaves
        ' unchanged.
        Assert.Equal({"Data Source=.\SQLEXPRESS;Initial Catalog=SIGA;Integrated Security=True", _servidor.Cadena, _servidor.Cadena}, dialogos.Mensajes)

        ' No loading step ran in this test, so the migration reports zero products, still using
        ' the string that was kept.
        Assert.Equal({"0 Productos fueron migrados con exito!!!!"}, Migrar(Dialogos.Pulsar("OK")))
    End Sub

End Class
