Imports System.IO

''' <summary>
''' xUnit makes a new instance for each test, so every test gets its own Migrador, shown by the
''' constructor and closed by Dispose.
''' </summary>
Public Class PruebasDBF
    Implements IDisposable

    ''' <summary>
    ''' This folder holds ACTLISTA.DBF. Its parent, the base directory, serves as a folder without
    ''' the table.
    ''' </summary>
    Private ReadOnly _carpeta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos")
    Private ReadOnly _form As New Migrador()

    Public Sub New()
        _form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Close()
    End Sub

    <Fact>
    Public Sub BuscarCarpetaPoneLaCarpetaElegidaYCancelarLaVacia()
        ' The folder dialog opens on this path, so pressing OK returns it. The second click's
        ' Cancel then leaves the box empty.
        _form.fbdCarpeta.SelectedPath = _carpeta
        Dim dialogos As New Dialogos(Dialogos.Pulsar("OK"))
        dialogos.Ejecutar(Sub() _form.btnBuscarCarpeta.PerformClick())
        Assert.Equal(_carpeta, _form.txtCarpeta.Text)

        dialogos = New Dialogos(Dialogos.Pulsar("Cancel"))
        dialogos.Ejecutar(Sub() _form.btnBuscarCarpeta.PerformClick())
        Assert.Equal("", _form.txtCarpeta.Text)
    End Sub

    <Fact>
    Public Sub CargarInformacionMuestraLasFilasDeActlista()
        _form.txtCarpeta.Text = _carpeta
        Dim dialogos As New Dialogos()
        dialogos.Ejecutar(Sub() _form.btnCargarInfo.PerformClick())

        ' An empty list means the load showed no message box.
        Assert.Empty(dialogos.Mensajes)
        Assert.Equal("4 Registros", _form.stsEstadoProductos.Items("tssRegistrosProductos").Text)
        Assert.Equal(5, _form.dgvProductos.RowCount)
        ' The form's table keeps four of the seven columns that GetInfo returns for the same file.
        Assert.Equal(4, _form.DSMigrador.actlista.Columns.Count)
        Dim actlista = _form.DSMigrador.actlista.ToList()
        Assert.Equal({"A001", "A002", "A004", ""}, actlista.Select(Function(r) r.cod_art.Trim()))
        ' Character values keep their padding, so the ten-character code reads A001 followed by
        ' six spaces.
        Assert.Equal("A001      ", actlista(0).cod_art)
        Assert.Equal("Tornillo 'Parker'", actlista(0).des_art.Trim())
        Assert.Equal(12.5D, actlista(0).pul_art)
        Assert.True(actlista(0).europeo)
        Assert.Equal("A002", _form.dgvProductos.Rows(1).Cells(0).Value.ToString().Trim())
    End Sub

    <Fact>
    Public Sub CargarInformacionSinCarpetaNoHaceNadaYSinTablaMuestraElError()
        _form.txtCarpeta.Text = ""
        Dim dialogos As New Dialogos()
        dialogos.Ejecutar(Sub() _form.btnCargarInfo.PerformClick())
        Assert.Empty(dialogos.Mensajes)

        ' The base directory lacks ACTLISTA.DBF, so the load shows one message box naming the
        ' file, answered with OK, and leaves the table empty.
        _form.txtCarpeta.Text = AppDomain.CurrentDomain.BaseDirectory
        dialogos = New Dialogos(Dialogos.Pulsar("OK"))
        dialogos.Ejecutar(Sub() _form.btnCargarInfo.PerformClick())
        Assert.Contains("ACTLISTA.DBF", Assert.Single(dialogos.Mensajes))
        Assert.Equal("0 Registros", _form.stsEstadoProductos.Items("tssRegistrosProductos").Text)
        Assert.Equal(0, _form.DSMigrador.actlista.Rows.Count)
    End Sub

    <Fact>
    Public Sub GetInfoDevuelveTodasLasColumnasConSusTiposYSinLosBorrados()
        Dim tabla As DataTable = New DBF(_carpeta).GetInfo("ACTLISTA.DBF")

        Assert.Equal({"cod_art", "des_art", "pul_art", "europeo", "fec_act", "stock", "peso"},
                     tabla.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        Assert.Equal({GetType(String), GetType(String), GetType(Decimal), GetType(Boolean), GetType(Date), GetType(Integer), GetType(Decimal)},
                     tabla.Columns.Cast(Of DataColumn)().Select(Function(c) c.DataType))
        Assert.Equal(4, tabla.Rows.Count)
        Assert.Equal({"A001", "A002", "A004", ""}, tabla.Rows.Cast(Of DataRow)().Select(Function(r) r("cod_art").ToString().Trim()))

        ' Row one fills every supported type. Row two reads its blank date and blank decimal as
        ' DBNull and keeps a negative Integer.
        Assert.Equal({"A001      ", "Tornillo 'Parker'             ", 12.5D, True, #12/20/2019#, 5, 1.25D}, tabla.Rows(0).ItemArray)
        Assert.Equal({"A002      ", "Tuerca                        ", 3.1D, False, DBNull.Value, -2, DBNull.Value}, tabla.Rows(1).ItemArray)
        ' Non-ASCII text must come through the table's code page unchanged.
        Assert.Equal("Arandela ñandú", tabla.Rows(2)("des_art").ToString().Trim())
        ' A logical field that is neither true nor false reads as DBNull.
        Assert.Equal(DBNull.Value, tabla.Rows(2)("europeo"))
    End Sub

End Class
