''' <summary>
''' Module1's SQL builders, their statements run on the SQL Server stand-in against src/SIGA.sql and
''' the values read back; and EsCuitValido.
''' </summary>
Public Class PruebasModule1
    Implements IClassFixture(Of ServidorPrueba)

    ''' <summary>
    ''' The fixture shares one server among all tests in this class, so rows written by one test
    ''' stay visible to the others.
    ''' </summary>
    Private ReadOnly _servidor As ServidorPrueba

    Public Sub New(servidor As ServidorPrueba)
        _servidor = servidor
    End Sub

    ''' <summary>
    ''' Single throws unless the query returns exactly one row. Each table read here without a WHERE
    ''' must therefore be written by only one test in the class.
    ''' </summary>
    Private Function Fila(sql As String) As Object()
        Return _servidor.Consultar(sql).Rows.Cast(Of DataRow)().Single().ItemArray
    End Function

    <Fact>
    Public Sub LocalidadesYEmpleadosGuardanNullOVacioSegunSusReglas()
        ' Nothing for the province is stored as NULL, while Nothing for the name becomes an empty
        ' string.
        Assert.Equal(1, _servidor.Ejecutar(Localidades_I(1, Nothing, Nothing)))
        ' An empty province stays an empty string, and the apostrophe in the name must be escaped
        ' by the builder for the statement to run at all.
        Assert.Equal(1, _servidor.Ejecutar(Localidades_I(2, "", "Villa d'Uco")))
        Assert.Equal({DBNull.Value, ""}, Fila("SELECT IdProvincia, NombreLocalidad FROM Localidades WHERE IdLocalidad = 1"))
        Assert.Equal({"", "Villa d'Uco"}, Fila("SELECT IdProvincia, NombreLocalidad FROM Localidades WHERE IdLocalidad = 2"))

        ' The Nothing phone becomes an empty string, the empty user id becomes NULL, and the two
        ' Booleans come back as 1 and 0.
        Assert.Equal(1, _servidor.Ejecutar(Empleados_I("DNI", "30111222", "Ana", Nothing, "15", True, False, "")))
        Assert.Equal({"Ana", "", "15", 1L, 0L, DBNull.Value},
                     Fila("SELECT NombreEmpleado, TelefonoEmpleado, CelularEmpleado, EsVendedor, EsComprador, IdUsuario FROM Empleados"))
    End Sub

    <Fact>
    Public Sub MarcasRubrosSubRubrosYProveedoresSeInsertanYActualizan()
        _servidor.Ejecutar(Marcas_I(1, "Acme", 2.5D))
        ' The update replaces both name and commission. The commission 3D reads back as the
        ' integer 3L, and the apostrophe in the new name round-trips.
        Assert.Equal(1, _servidor.Ejecutar(Marcas_U(1, "Acme S'A", 3D)))
        Assert.Equal({"Acme S'A", 3L}, Fila("SELECT NombreMarca, ComisionPorVenta FROM Marcas WHERE IdMarca = 1"))

        _servidor.Ejecutar(Rubros_I(1, "Ferreteria"))
        Assert.Equal(1, _servidor.Ejecutar(Rubros_U(1, "Bulonera")))
        Assert.Equal({"Bulonera"}, Fila("SELECT NombreRubro FROM Rubros WHERE IdRubro = 1"))

        _servidor.Ejecutar(SubRubros_I(1, 1, "Tornillos", 0D))
        _servidor.Ejecutar(SubRubros_I(2, 1, "Otros", 0D))
        ' Only the row keyed by rubro 1 and subrubro 1 changes, and the negative discount is kept
        ' as -5.5. The row inserted for rubro 2 keeps its name.
        Assert.Equal(1, _servidor.Ejecutar(SubRubros_U(1, 1, "Bulones", -5.5D)))
        Assert.Equal({"Bulones", -5.5}, Fila("SELECT NombreSubRubro, DescuentoRecargo FROM SubRubros WHERE IdRubro = 1 AND IdSubRubro = 1"))
        Assert.Equal({"Otros"}, Fila("SELECT NombreSubRubro FROM SubRubros WHERE IdRubro = 2"))

        _servidor.Ejecutar(Proveedores_I("CUIT", 30111222334, "Prov", Nothing, 3, "30-1", "4", "5", 1, "IB", "p@q", "obs", True))
        ' After the update, the Nothing phone reads back as an empty string, Activo as the text
        ' "False", and the document number as a Long.
        Assert.Equal(1, _servidor.Ejecutar(Proveedores_U("CUIT", 30111222334, "Prov Dos", "Calle 2", 4, "30-2", Nothing, "6", 2, "IB2", "r@s", "", False)))
        Assert.Equal({30111222334L, "Prov Dos", "Calle 2", 4L, "30-2", "", "6", 2L, "IB2", "r@s", "", "False"},
                     Fila("SELECT NroDocProveedor, NombreProveedor, DireccionProveedor, IdLocalidadProveedor, CuitProveedor, TelefonoProveedor, " &
                          "FaxProveedor, IdCategoriaFiscal, IngresosBrutos, CorreoElectronico, Observacion, Activo FROM Proveedores"))
    End Sub

    <Fact>
    Public Sub ClientesSeInsertanActualizanYCopianALaAuditoria()
        Const Columnas As String = "NroDocumento, NombreCliente, NombreDeFantasia, FechaNacimiento, NroOperacion, IdLocalidadTrabajo, FechaIngresoTrabajo, " &
            "FechaAlta, SaldoPendiente, TipoDocumentoGarante, NroDocumentoGarante, Cuit, Observacion, IdSucursalAsociada, Activo, IdTipoComprobante, " &
            "IdFormasPago, IdTransportista, IngresosBrutos, InscriptoIBStaFe, LocalIB, ConvMultilateralIB"

        ' The insert trims the document, stores the Nothing fantasy name as an empty string, and
        ' turns Date.MinValue and zero ids into NULL (for example, IdLocalidadTrabajo 0).
        ' FechaAlta is written as yyyyMMdd HH:mm:ss. A blank garante type leaves both garante
        ' columns NULL, even with document 999.
        Assert.Equal(1, _servidor.Ejecutar(Clientes_I("DNI", " 20111222 ", "O'Brien", Nothing, "Calle 1", 5, "4555", Date.MinValue, 7, "a@b", "11",
                                                        "Taller", "Calle 2", "4666", "t@b", 0, #3/3/2000#, #1/5/2024 1:45:10 PM#, 150.5, "  ", "999",
                                                        2, 1, "20123456786", "DNI", "1", "", 3, "Z1", 1000, 0, 2.5D, True, Nothing, 0, 0, Nothing,
                                                        False, True, True)))
        Assert.Equal({"20111222", "O'Brien", "", DBNull.Value, 7L, DBNull.Value, DBNull.Value, "20240105 13:45:10", 150.5, DBNull.Value, DBNull.Value,
                      "20123456786", "", DBNull.Value, "True", DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, "False", "False", "False"},
                     Fila("SELECT " & Columnas & " FROM Clientes"))

        ' The WHERE still matches despite the trailing space in the document. FechaNacimiento and
        ' FechaIngresoTrabajo keep only the date (10:00 and 9:30 become 00:00:00), while FechaAlta
        ' keeps its time. A single-space Cuit becomes NULL, and IdSucursalAsociada 6 replaces the
        ' NULL that 0 gave.
        Assert.Equal(1, _servidor.Ejecutar(Clientes_U("DNI", "20111222 ", "O'Brien Juan", "Fanta", "Calle 1", 5, "4555", #2/29/1980 10:00:00 AM#, 8, "a@b", "11",
                                                       "Taller", "Calle 2", "4666", "t@b", 4, #3/3/2000 9:30:00 AM#, #1/5/2024 1:45:10 PM#, 10, "DNI", "123",
                                                       2, 1, " ", "DNI", "1", " ", 3, "Z1", 1000, 6, 2.5D, False, "FA", 2, 3, "IB-1",
                                                       True, True, False)))
        Dim actualizado As Object() = {"20111222", "O'Brien Juan", "Fanta", "19800229 00:00:00", 8L, 4L, "20000303 00:00:00", "20240105 13:45:10", 10L, "DNI", "123",
                                       DBNull.Value, DBNull.Value, 6L, "False", "FA", 2L, 3L, "IB-1", "True", "True", "False"}
        Assert.Equal(actualizado, Fila("SELECT " & Columnas & " FROM Clientes"))

        ' The audit insert copies the current Clientes row, so every column after the first three
        ' must equal the updated row.
        Assert.Equal(1, _servidor.Ejecutar(AuditoriasClientes_I()))
        Dim auditoria As Object() = Fila("SELECT OperacionAuditoria, UsuarioAuditoria, FechaAuditoria, " & Columnas & " FROM AuditoriaClientes")
        ' The audit row records operation A and user Admin, and its date starts with today's
        ' yyyyMMdd.
        Assert.Equal({"A", "Admin"}, auditoria.Take(2))
        Assert.StartsWith(Date.Now.ToString("yyyyMMdd "), CStr(auditoria(2)))
        Assert.Equal(actualizado, auditoria.Skip(3))

        ' Passing Date.MinValue again clears FechaNacimiento on update, just as it did on insert.
        Assert.Equal(1, _servidor.Ejecutar(Clientes_U("DNI", "20111222", "O'Brien Juan", "Fanta", "Calle 1", 5, "4555", Date.MinValue, 8, "a@b", "11",
                                                       "Taller", "Calle 2", "4666", "t@b", 4, #3/3/2000#, #1/5/2024#, 10, "DNI", "123",
                                                       2, 1, " ", "DNI", "1", " ", 3, "Z1", 1000, 6, 2.5D, False, "FA", 2, 3, "IB-1",
                                                       True, True, False)))
        Assert.Equal(DBNull.Value, Fila("SELECT FechaNacimiento FROM Clientes")(0))
    End Sub

    <Fact>
    Public Sub ProductosYSusPreciosPorSucursalSiguenSusReglas()
        _servidor.Ejecutar(Productos_I("P1", "Caño 1/2'", 1.5D, "KG", 2, 3, 4, 0, 6, "IVA", 10.5D, 10.5D, True, False, True, False, "779", True, False,
                                       Nothing, True, False, True, False, 1, False, True, False, "Marca", "", "SII", "S-1", 2020, True, 12, 0.75D, 7,
                                       "", "SEC", True, False, False, True, "Caño", False))
        _servidor.Ejecutar(Productos_I("P2", "Otro", 0D, "KG", 2, 0, 4, 5, 6, "IVA", 21D, 5D, True, True, False, False, "", False, False,
                                       "obs", False, False, True, True, 1, False, False, False, "", "", "", "", 0, False, 1, 0D, 9,
                                       "MS", "", False, False, False, False, "", False))
        Const Columnas As String = "NombreProducto, Tamano, IdUnidadDeMedida, IdModelo, IdSubRubro, Alicuota2, AfectaStock, CodigoDeBarras, Observacion, " &
            "EsServicio, EsCompuesto, EquipoMarca, EquipoModelo, NumeroSerie, CaractSII, Anio, IdFormula, IdProductoMercosur, IdProductoSecretaria, " &
            "NombreCorto, ActualizaPreciosSucursalesAsociadas, EsOferta, OrigenPorcImpInt"
        ' P1 passes the same rate twice (10.5) and gets a NULL Alicuota2. A zero id also becomes
        ' NULL. EsOferta and OrigenPorcImpInt read NO and NETO.
        Assert.Equal({"Caño 1/2'", 1.5, "KG", 3L, DBNull.Value, DBNull.Value, "True", "779", "", 1L, 1L, "Marca", DBNull.Value, "S-1", "SII", 2020L, 7L,
                      DBNull.Value, "SEC", "Caño", 1L, "NO", "NETO"},
                     Fila("SELECT " & Columnas & " FROM Productos WHERE IdProducto = 'P1'"))
        ' P2 passes Tamano 0 and gets NULL for both Tamano and IdUnidadDeMedida, and its rates 21
        ' and 5 leave Alicuota2 at 5. Empty strings such as the bar code and brand become NULL,
        ' and the flags read NO and NETO as for P1.
        Assert.Equal({"Otro", DBNull.Value, DBNull.Value, DBNull.Value, 5L, 5L, "True", DBNull.Value, "obs", 0L, 0L, DBNull.Value, DBNull.Value,
                      DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, "MS", DBNull.Value, "", 1L, "NO", "NETO"},
                     Fila("SELECT " & Columnas & " FROM Productos WHERE IdProducto = 'P2'"))

        _servidor.Ejecutar(ProductosSucursales_I("P1", 1, 1, 2, 3, 5, 1, 2, 9, "ana"))
        ' The update changes the prices and sets Stock to 8 but leaves StockInicial at the
        ' inserted 5 and StockReservado at 0. It stamps FechaActualizacion with the current date.
        Assert.Equal(1, _servidor.Ejecutar(ProductosSucursales_U("P1", 1, 1.5, 2.5, 3.5, 8, 1, 2, 9, "ana")))
        Dim sucursal As Object() = Fila("SELECT PrecioFabrica, PrecioCosto, Stock, StockInicial, StockReservado, Usuario, FechaActualizacion FROM ProductosSucursales")
        Assert.Equal({1.5, 2.5, 8L, 5L, 0L, "ana"}, sucursal.Take(6))
        Assert.StartsWith(Date.Now.ToString("yyyyMMdd "), CStr(sucursal(6)))

        _servidor.Ejecutar(ProductosSucursalesPrecios_I("P1", 1, 3, 10.5D, #1/2/2024 8:05:09 AM#, "ana"))
        _servidor.Ejecutar(ProductosSucursalesPrecios_I("P1", 1, 4, 10.5D, #1/2/2024 8:05:09 AM#, "ana"))
        ' Only list 3 is updated, with the new user and a date stored in 24-hour yyyyMMdd HH:mm:ss
        ' form. List 4 keeps its inserted values.
        Assert.Equal(1, _servidor.Ejecutar(ProductosSucursalesPrecios_U("P1", 1, 3, 11.25D, #2/3/2024 9:10:11 PM#, "luis")))
        Assert.Equal({"3 11.25 20240203 21:10:11 luis", "4 10.5 20240102 08:05:09 ana"},
                     _servidor.Consultar("SELECT IdListaPrecios, PrecioVenta, FechaActualizacion, Usuario FROM ProductosSucursalesPrecios ORDER BY 1").
                         Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub EsCuitValidoAceptaSoloOnceDigitosConSumaMultiploDeOnce()
        ' A valid eleven-digit number passes. Changing only the last digit, dropping a digit or
        ' putting a letter in each make it fail.
        Assert.True(EsCuitValido("20123456786"))
        Assert.False(EsCuitValido("20123456785"))
        Assert.False(EsCuitValido("2012345678"))
        Assert.False(EsCuitValido("2012345678A"))
    End Sub

End Class
