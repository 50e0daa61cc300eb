<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Migrador
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Migrador))
        Me.tbcPrincipal = New System.Windows.Forms.TabControl()
        Me.tbpProductos = New System.Windows.Forms.TabPage()
        Me.stsEstadoProductos = New System.Windows.Forms.StatusStrip()
        Me.tssInfoProductos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspBarraProductos = New System.Windows.Forms.ToolStripProgressBar()
        Me.tssRegistrosProductos = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.CodartDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DesartDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PulartDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EuropeoDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ActlistaBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DSMigrador = New RJ_Migrador.DSMigrador()
        Me.tbpSeteos = New System.Windows.Forms.TabPage()
        Me.lblRecargoParaVenta = New System.Windows.Forms.Label()
        Me.mtbRecargoParaVenta = New System.Windows.Forms.MaskedTextBox()
        Me.lblDRparaCosto = New System.Windows.Forms.Label()
        Me.mtbDRparaCosto = New System.Windows.Forms.MaskedTextBox()
        Me.btnMigrarProductos = New System.Windows.Forms.Button()
        Me.btnMigrarSubRubros = New System.Windows.Forms.Button()
        Me.subrubro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.subtitulo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pgb = New System.Windows.Forms.ProgressBar()
        Me.cmdSql = New System.Windows.Forms.Button()
        Me.CuentaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NombreDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DireccionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PostalDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CuitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TelefonoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalificaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CreditoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoivaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CondvtaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FpagoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VendedorDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RepartidorDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ListaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ConvenioDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FecultmovDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaldoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescuentoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TiponegDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SectorDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RubroDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TituloDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnBuscarCarpeta = New System.Windows.Forms.Button()
        Me.txtCarpeta = New System.Windows.Forms.TextBox()
        Me.btnCargarInfo = New System.Windows.Forms.Button()
        Me.fbdCarpeta = New System.Windows.Forms.FolderBrowserDialog()
        Me.ActlistaTableAdapter = New RJ_Migrador.DSMigradorTableAdapters.actlistaTableAdapter()
        Me.tbcPrincipal.SuspendLayout()
        Me.tbpProductos.SuspendLayout()
        Me.stsEstadoProductos.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActlistaBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSMigrador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSeteos.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcPrincipal
        '
        Me.tbcPrincipal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbcPrincipal.Controls.Add(Me.tbpProductos)
        Me.tbcPrincipal.Controls.Add(Me.tbpSeteos)
        Me.tbcPrincipal.Location = New System.Drawing.Point(14, 42)
        Me.tbcPrincipal.Name = "tbcPrincipal"
        Me.tbcPrincipal.SelectedIndex = 0
        Me.tbcPrincipal.Size = New System.Drawing.Size(733, 518)
        Me.tbcPrincipal.TabIndex = 9
        '
        'tbpProductos
        '
        Me.tbpProductos.Controls.Add(Me.stsEstadoProductos)
        Me.tbpProductos.Controls.Add(Me.dgvProductos)
        Me.tbpProductos.Location = New System.Drawing.Point(4, 22)
        Me.tbpProductos.Name = "tbpProductos"
        Me.tbpProductos.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpProductos.Size = New System.Drawing.Size(725, 492)
        Me.tbpProductos.TabIndex = 6
        Me.tbpProductos.Text = "Productos"
        Me.tbpProductos.UseVisualStyleBackColor = True
        '
        'stsEstadoProductos
        '
        Me.stsEstadoProductos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssInfoProductos, Me.tspBarraProductos, Me.tssRegistrosProductos})
        Me.stsEstadoProductos.Location = New System.Drawing.Point(3, 467)
        Me.stsEstadoProductos.Name = "stsEstadoProductos"
        Me.stsEstadoProductos.Size = New System.Drawing.Size(719, 22)
        Me.stsEstadoProductos.TabIndex = 9
        Me.stsEstadoProductos.Text = "statusStrip1"
        '
        'tssInfoProductos
        '
        Me.tssInfoProductos.Name = "tssInfoProductos"
        Me.tssInfoProductos.Size = New System.Drawing.Size(640, 17)
        Me.tssInfoProductos.Spring = True
        '
        'tspBarraProductos
        '
        Me.tspBarraProductos.Name = "tspBarraProductos"
        Me.tspBarraProductos.Size = New System.Drawing.Size(100, 16)
        Me.tspBarraProductos.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.tspBarraProductos.Visible = False
        '
        'tssRegistrosProductos
        '
        Me.tssRegistrosProductos.Name = "tssRegistrosProductos"
        Me.tssRegistrosProductos.Size = New System.Drawing.Size(64, 17)
        Me.tssRegistrosProductos.Text = "0 Registros"
        '
        'dgvProductos
        '
        Me.dgvProductos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvProductos.AutoGenerateColumns = False
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodartDataGridViewTextBoxColumn, Me.DesartDataGridViewTextBoxColumn, Me.PulartDataGridViewTextBoxColumn, Me.EuropeoDataGridViewCheckBoxColumn})
        Me.dgvProductos.DataSource = Me.ActlistaBindingSource
        Me.dgvProductos.Location = New System.Drawing.Point(3, 3)
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.Size = New System.Drawing.Size(719, 491)
        Me.dgvProductos.TabIndex = 3
        '
        'CodartDataGridViewTextBoxColumn
        '
        Me.CodartDataGridViewTextBoxColumn.DataPropertyName = "cod_art"
        Me.CodartDataGridViewTextBoxColumn.HeaderText = "Codigo"
        Me.CodartDataGridViewTextBoxColumn.Name = "CodartDataGridViewTextBoxColumn"
        Me.CodartDataGridViewTextBoxColumn.ReadOnly = True
        Me.CodartDataGridViewTextBoxColumn.Width = 130
        '
        'DesartDataGridViewTextBoxColumn
        '
        Me.DesartDataGridViewTextBoxColumn.DataPropertyName = "des_art"
        Me.DesartDataGridViewTextBoxColumn.HeaderText = "Nombre"
        Me.DesartDataGridViewTextBoxColumn.Name = "DesartDataGridViewTextBoxColumn"
        Me.DesartDataGridViewTextBoxColumn.ReadOnly = True
        Me.DesartDataGridViewTextBoxColumn.Width = 370
        '
        'PulartDataGridViewTextBoxColumn
        '
        Me.PulartDataGridViewTextBoxColumn.DataPropertyName = "pul_art"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        Me.PulartDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.PulartDataGridViewTextBoxColumn.HeaderText = "Precio"
        Me.PulartDataGridViewTextBoxColumn.Name = "PulartDataGridViewTextBoxColumn"
        Me.PulartDataGridViewTextBoxColumn.ReadOnly = True
        Me.PulartDataGridViewTextBoxColumn.Width = 80
        '
        'EuropeoDataGridViewCheckBoxColumn
        '
        Me.EuropeoDataGridViewCheckBoxColumn.DataPropertyName = "europeo"
        Me.EuropeoDataGridViewCheckBoxColumn.HeaderText = "europeo"
        Me.EuropeoDataGridViewCheckBoxColumn.Name = "EuropeoDataGridViewCheckBoxColumn"
        Me.EuropeoDataGridViewCheckBoxColumn.ReadOnly = True
        Me.EuropeoDataGridViewCheckBoxColumn.Width = 60
        '
        'ActlistaBindingSource
        '
        Me.ActlistaBindingSource.DataMember = "actlista"
        Me.ActlistaBindingSource.DataSource = Me.DSMigrador
        '
        'DSMigrador
        '
        Me.DSMigrador.DataSetName = "DSMigrador"
        Me.DSMigrador.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'tbpSeteos
        '
        Me.tbpSeteos.Controls.Add(Me.lblRecargoParaVenta)
        Me.tbpSeteos.Controls.Add(Me.mtbRecargoParaVenta)
        Me.tbpSeteos.Controls.Add(Me.lblDRparaCosto)
        Me.tbpSeteos.Controls.Add(Me.mtbDRparaCosto)
        Me.tbpSeteos.Location = New System.Drawing.Point(4, 22)
        Me.tbpSeteos.Name = "tbpSeteos"
        Me.tbpSeteos.Size = New System.Drawing.Size(725, 492)
        Me.tbpSeteos.TabIndex = 7
        Me.tbpSeteos.Text = "Seteos"
        Me.tbpSeteos.UseVisualStyleBackColor = True
        '
        'lblRecargoParaVenta
        '
        Me.lblRecargoParaVenta.AutoSize = True
        Me.lblRecargoParaVenta.Location = New System.Drawing.Point(97, 91)
        Me.lblRecargoParaVenta.Name = "lblRecargoParaVenta"
        Me.lblRecargoParaVenta.Size = New System.Drawing.Size(103, 13)
        Me.lblRecargoParaVenta.TabIndex = 3
        Me.lblRecargoParaVenta.Text = "Recargo para Venta"
        '
        'mtbRecargoParaVenta
        '
        Me.mtbRecargoParaVenta.Location = New System.Drawing.Point(206, 87)
        Me.mtbRecargoParaVenta.Name = "mtbRecargoParaVenta"
        Me.mtbRecargoParaVenta.Size = New System.Drawing.Size(60, 20)
        Me.mtbRecargoParaVenta.TabIndex = 2
        Me.mtbRecargoParaVenta.Text = "30.00"
        Me.mtbRecargoParaVenta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDRparaCosto
        '
        Me.lblDRparaCosto.AutoSize = True
        Me.lblDRparaCosto.Location = New System.Drawing.Point(97, 45)
        Me.lblDRparaCosto.Name = "lblDRparaCosto"
        Me.lblDRparaCosto.Size = New System.Drawing.Size(82, 13)
        Me.lblDRparaCosto.TabIndex = 1
        Me.lblDRparaCosto.Text = "D/R para Costo"
        '
        'mtbDRparaCosto
        '
        Me.mtbDRparaCosto.Location = New System.Drawing.Point(206, 41)
        Me.mtbDRparaCosto.Name = "mtbDRparaCosto"
        Me.mtbDRparaCosto.Size = New System.Drawing.Size(60, 20)
        Me.mtbDRparaCosto.TabIndex = 0
        Me.mtbDRparaCosto.Text = "25.00"
        Me.mtbDRparaCosto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnMigrarProductos
        '
        Me.btnMigrarProductos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMigrarProductos.Location = New System.Drawing.Point(14, 566)
        Me.btnMigrarProductos.Name = "btnMigrarProductos"
        Me.btnMigrarProductos.Size = New System.Drawing.Size(93, 23)
        Me.btnMigrarProductos.TabIndex = 8
        Me.btnMigrarProductos.Text = "Migrar datos"
        Me.btnMigrarProductos.UseVisualStyleBackColor = True
        '
        'btnMigrarSubRubros
        '
        Me.btnMigrarSubRubros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMigrarSubRubros.Location = New System.Drawing.Point(0, 474)
        Me.btnMigrarSubRubros.Name = "btnMigrarSubRubros"
        Me.btnMigrarSubRubros.Size = New System.Drawing.Size(93, 23)
        Me.btnMigrarSubRubros.TabIndex = 11
        Me.btnMigrarSubRubros.Text = "Migrar Datos"
        Me.btnMigrarSubRubros.UseVisualStyleBackColor = True
        '
        'subrubro
        '
        Me.subrubro.DataPropertyName = "subrubro"
        Me.subrubro.HeaderText = "subrubro"
        Me.subrubro.Name = "subrubro"
        Me.subrubro.ReadOnly = True
        Me.subrubro.Width = 50
        '
        'subtitulo
        '
        Me.subtitulo.DataPropertyName = "subtitulo"
        Me.subtitulo.HeaderText = "subtitulo"
        Me.subtitulo.Name = "subtitulo"
        Me.subtitulo.ReadOnly = True
        Me.subtitulo.Width = 200
        '
        'pgb
        '
        Me.pgb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pgb.Location = New System.Drawing.Point(117, 566)
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(532, 23)
        Me.pgb.TabIndex = 10
        '
        'cmdSql
        '
        Me.cmdSql.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSql.Location = New System.Drawing.Point(665, 566)
        Me.cmdSql.Name = "cmdSql"
        Me.cmdSql.Size = New System.Drawing.Size(75, 23)
        Me.cmdSql.TabIndex = 11
        Me.cmdSql.Text = "Conexion SQL"
        Me.cmdSql.UseVisualStyleBackColor = True
        '
        'CuentaDataGridViewTextBoxColumn
        '
        Me.CuentaDataGridViewTextBoxColumn.DataPropertyName = "cuenta"
        Me.CuentaDataGridViewTextBoxColumn.HeaderText = "cuenta"
        Me.CuentaDataGridViewTextBoxColumn.Name = "CuentaDataGridViewTextBoxColumn"
        Me.CuentaDataGridViewTextBoxColumn.ReadOnly = True
        Me.CuentaDataGridViewTextBoxColumn.Width = 50
        '
        'NombreDataGridViewTextBoxColumn
        '
        Me.NombreDataGridViewTextBoxColumn.DataPropertyName = "nombre"
        Me.NombreDataGridViewTextBoxColumn.HeaderText = "nombre"
        Me.NombreDataGridViewTextBoxColumn.Name = "NombreDataGridViewTextBoxColumn"
        Me.NombreDataGridViewTextBoxColumn.ReadOnly = True
        Me.NombreDataGridViewTextBoxColumn.Width = 200
        '
        'DireccionDataGridViewTextBoxColumn
        '
        Me.DireccionDataGridViewTextBoxColumn.DataPropertyName = "direccion"
        Me.DireccionDataGridViewTextBoxColumn.HeaderText = "direccion"
        Me.DireccionDataGridViewTextBoxColumn.Name = "DireccionDataGridViewTextBoxColumn"
        Me.DireccionDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PostalDataGridViewTextBoxColumn
        '
        Me.PostalDataGridViewTextBoxColumn.DataPropertyName = "postal"
        Me.PostalDataGridViewTextBoxColumn.HeaderText = "postal"
        Me.PostalDataGridViewTextBoxColumn.Name = "PostalDataGridViewTextBoxColumn"
        Me.PostalDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CuitDataGridViewTextBoxColumn
        '
        Me.CuitDataGridViewTextBoxColumn.DataPropertyName = "cuit"
        Me.CuitDataGridViewTextBoxColumn.HeaderText = "cuit"
        Me.CuitDataGridViewTextBoxColumn.Name = "CuitDataGridViewTextBoxColumn"
        Me.CuitDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TelefonoDataGridViewTextBoxColumn
        '
        Me.TelefonoDataGridViewTextBoxColumn.DataPropertyName = "telefono"
        Me.TelefonoDataGridViewTextBoxColumn.HeaderText = "telefono"
        Me.TelefonoDataGridViewTextBoxColumn.Name = "TelefonoDataGridViewTextBoxColumn"
        Me.TelefonoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CalificaDataGridViewTextBoxColumn
        '
        Me.CalificaDataGridViewTextBoxColumn.DataPropertyName = "califica"
        Me.CalificaDataGridViewTextBoxColumn.HeaderText = "califica"
        Me.CalificaDataGridViewTextBoxColumn.Name = "CalificaDataGridViewTextBoxColumn"
        Me.CalificaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CreditoDataGridViewTextBoxColumn
        '
        Me.CreditoDataGridViewTextBoxColumn.DataPropertyName = "credito"
        Me.CreditoDataGridViewTextBoxColumn.HeaderText = "credito"
        Me.CreditoDataGridViewTextBoxColumn.Name = "CreditoDataGridViewTextBoxColumn"
        Me.CreditoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TipoivaDataGridViewTextBoxColumn
        '
        Me.TipoivaDataGridViewTextBoxColumn.DataPropertyName = "tipoiva"
        Me.TipoivaDataGridViewTextBoxColumn.HeaderText = "tipoiva"
        Me.TipoivaDataGridViewTextBoxColumn.Name = "TipoivaDataGridViewTextBoxColumn"
        Me.TipoivaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CondvtaDataGridViewTextBoxColumn
        '
        Me.CondvtaDataGridViewTextBoxColumn.DataPropertyName = "condvta"
        Me.CondvtaDataGridViewTextBoxColumn.HeaderText = "condvta"
        Me.CondvtaDataGridViewTextBoxColumn.Name = "CondvtaDataGridViewTextBoxColumn"
        Me.CondvtaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'FpagoDataGridViewTextBoxColumn
        '
        Me.FpagoDataGridViewTextBoxColumn.DataPropertyName = "fpago"
        Me.FpagoDataGridViewTextBoxColumn.HeaderText = "fpago"
        Me.FpagoDataGridViewTextBoxColumn.Name = "FpagoDataGridViewTextBoxColumn"
        Me.FpagoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'VendedorDataGridViewTextBoxColumn
        '
        Me.VendedorDataGridViewTextBoxColumn.DataPropertyName = "vendedor"
        Me.VendedorDataGridViewTextBoxColumn.HeaderText = "vendedor"
        Me.VendedorDataGridViewTextBoxColumn.Name = "VendedorDataGridViewTextBoxColumn"
        Me.VendedorDataGridViewTextBoxColumn.ReadOnly = True
        '
        'RepartidorDataGridViewTextBoxColumn
        '
        Me.RepartidorDataGridViewTextBoxColumn.DataPropertyName = "repartidor"
        Me.RepartidorDataGridViewTextBoxColumn.HeaderText = "repartidor"
        Me.RepartidorDataGridViewTextBoxColumn.Name = "RepartidorDataGridViewTextBoxColumn"
        Me.RepartidorDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ListaDataGridViewTextBoxColumn
        '
        Me.ListaDataGridViewTextBoxColumn.DataPropertyName = "lista"
        Me.ListaDataGridViewTextBoxColumn.HeaderText = "lista"
        Me.ListaDataGridViewTextBoxColumn.Name = "ListaDataGridViewTextBoxColumn"
        Me.ListaDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ConvenioDataGridViewTextBoxColumn
        '
        Me.ConvenioDataGridViewTextBoxColumn.DataPropertyName = "convenio"
        Me.ConvenioDataGridViewTextBoxColumn.HeaderText = "convenio"
        Me.ConvenioDataGridViewTextBoxColumn.Name = "ConvenioDataGridViewTextBoxColumn"
        Me.ConvenioDataGridViewTextBoxColumn.ReadOnly = True
        '
        'FecultmovDataGridViewTextBoxColumn
        '
        Me.FecultmovDataGridViewTextBoxColumn.DataPropertyName = "fecultmov"
        Me.FecultmovDataGridViewTextBoxColumn.HeaderText = "fecultmov"
        Me.FecultmovDataGridViewTextBoxColumn.Name = "FecultmovDataGridViewTextBoxColumn"
        Me.FecultmovDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SaldoDataGridViewTextBoxColumn
        '
        Me.SaldoDataGridViewTextBoxColumn.DataPropertyName = "saldo"
        Me.SaldoDataGridViewTextBoxColumn.HeaderText = "saldo"
        Me.SaldoDataGridViewTextBoxColumn.Name = "SaldoDataGridViewTextBoxColumn"
        Me.SaldoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DescuentoDataGridViewTextBoxColumn
        '
        Me.DescuentoDataGridViewTextBoxColumn.DataPropertyName = "descuento"
        Me.DescuentoDataGridViewTextBoxColumn.HeaderText = "descuento"
        Me.DescuentoDataGridViewTextBoxColumn.Name = "DescuentoDataGridViewTextBoxColumn"
        Me.DescuentoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TiponegDataGridViewTextBoxColumn
        '
        Me.TiponegDataGridViewTextBoxColumn.DataPropertyName = "tiponeg"
        Me.TiponegDataGridViewTextBoxColumn.HeaderText = "tiponeg"
        Me.TiponegDataGridViewTextBoxColumn.Name = "TiponegDataGridViewTextBoxColumn"
        Me.TiponegDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SectorDataGridViewTextBoxColumn
        '
        Me.SectorDataGridViewTextBoxColumn.DataPropertyName = "sector"
        Me.SectorDataGridViewTextBoxColumn.HeaderText = "sector"
        Me.SectorDataGridViewTextBoxColumn.Name = "SectorDataGridViewTextBoxColumn"
        Me.SectorDataGridViewTextBoxColumn.ReadOnly = True
        '
        'RubroDataGridViewTextBoxColumn
        '
        Me.RubroDataGridViewTextBoxColumn.DataPropertyName = "rubro"
        Me.RubroDataGridViewTextBoxColumn.HeaderText = "rubro"
        Me.RubroDataGridViewTextBoxColumn.Name = "RubroDataGridViewTextBoxColumn"
        Me.RubroDataGridViewTextBoxColumn.ReadOnly = True
        Me.RubroDataGridViewTextBoxColumn.Width = 50
        '
        'TituloDataGridViewTextBoxColumn
        '
        Me.TituloDataGridViewTextBoxColumn.DataPropertyName = "titulo"
        Me.TituloDataGridViewTextBoxColumn.HeaderText = "titulo"
        Me.TituloDataGridViewTextBoxColumn.Name = "TituloDataGridViewTextBoxColumn"
        Me.TituloDataGridViewTextBoxColumn.ReadOnly = True
        Me.TituloDataGridViewTextBoxColumn.Width = 200
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "rubro"
        Me.DataGridViewTextBoxColumn1.HeaderText = "rubro"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'btnBuscarCarpeta
        '
        Me.btnBuscarCarpeta.Location = New System.Drawing.Point(14, 5)
        Me.btnBuscarCarpeta.Name = "btnBuscarCarpeta"
        Me.btnBuscarCarpeta.Size = New System.Drawing.Size(123, 31)
        Me.btnBuscarCarpeta.TabIndex = 12
        Me.btnBuscarCarpeta.Text = "Buscar carpeta DBF..."
        Me.btnBuscarCarpeta.UseVisualStyleBackColor = True
        '
        'txtCarpeta
        '
        Me.txtCarpeta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCarpeta.Location = New System.Drawing.Point(143, 10)
        Me.txtCarpeta.Name = "txtCarpeta"
        Me.txtCarpeta.ReadOnly = True
        Me.txtCarpeta.Size = New System.Drawing.Size(487, 20)
        Me.txtCarpeta.TabIndex = 13
        Me.txtCarpeta.Text = "D:\LISTAPRE"
        '
        'btnCargarInfo
        '
        Me.btnCargarInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCargarInfo.Location = New System.Drawing.Point(636, 5)
        Me.btnCargarInfo.Name = "btnCargarInfo"
        Me.btnCargarInfo.Size = New System.Drawing.Size(107, 31)
        Me.btnCargarInfo.TabIndex = 14
        Me.btnCargarInfo.Text = "Cargar Información"
        Me.btnCargarInfo.UseVisualStyleBackColor = True
        '
        'ActlistaTableAdapter
        '
        Me.ActlistaTableAdapter.ClearBeforeFill = True
        '
        'Migrador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 592)
        Me.Controls.Add(Me.btnCargarInfo)
        Me.Controls.Add(Me.btnMigrarProductos)
        Me.Controls.Add(Me.txtCarpeta)
        Me.Controls.Add(Me.btnBuscarCarpeta)
        Me.Controls.Add(Me.cmdSql)
        Me.Controls.Add(Me.pgb)
        Me.Controls.Add(Me.tbcPrincipal)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Migrador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comercial Ejemplo - Migrador de Articulos (SIGA 19.12.20.1)"
        Me.tbcPrincipal.ResumeLayout(False)
        Me.tbpProductos.ResumeLayout(False)
        Me.tbpProductos.PerformLayout()
        Me.stsEstadoProductos.ResumeLayout(False)
        Me.stsEstadoProductos.PerformLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActlistaBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSMigrador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSeteos.ResumeLayout(False)
        Me.tbpSeteos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbcPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents tbpProductos As System.Windows.Forms.TabPage
    Friend WithEvents btnMigrarProductos As System.Windows.Forms.Button
    Friend WithEvents dgvProductos As System.Windows.Forms.DataGridView
    Friend WithEvents pgb As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdSql As System.Windows.Forms.Button
    Friend WithEvents DSMigrador As RJ_Migrador.DSMigrador
    Friend WithEvents CLICODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLINOMDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLIDOMDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLILOCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLICUIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLITELDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLITIPDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLIDIADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CLIMESDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RUBCODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RUBDESDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RUBCTADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RUBCTDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROCODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRODESDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROCANDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROUNIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROCOSDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROVENDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROMINDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRORUBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRORUDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRCODDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRNOMDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRDOMDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRLOCDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRTELDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRCUIDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PVRMERDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Protected Friend WithEvents stsEstadoProductos As System.Windows.Forms.StatusStrip
    Protected Friend WithEvents tssInfoProductos As System.Windows.Forms.ToolStripStatusLabel
    Protected Friend WithEvents tspBarraProductos As System.Windows.Forms.ToolStripProgressBar
    Protected WithEvents tssRegistrosProductos As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ClientesBindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents CuentaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NombreDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DireccionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PostalDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CuitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TelefonoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalificaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CreditoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoivaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CondvtaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FpagoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VendedorDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RepartidorDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListaDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ConvenioDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FecultmovDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaldoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescuentoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TiponegDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SectorDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RubroDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TituloDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnMigrarSubRubros As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents subrubro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents subtitulo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ActlistaBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ActlistaTableAdapter As RJ_Migrador.DSMigradorTableAdapters.actlistaTableAdapter
    Friend WithEvents tbpSeteos As System.Windows.Forms.TabPage
    Friend WithEvents lblRecargoParaVenta As System.Windows.Forms.Label
    Friend WithEvents mtbRecargoParaVenta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblDRparaCosto As System.Windows.Forms.Label
    Friend WithEvents mtbDRparaCosto As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CodartDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DesartDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PulartDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EuropeoDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnBuscarCarpeta As System.Windows.Forms.Button
    Friend WithEvents txtCarpeta As System.Windows.Forms.TextBox
    Friend WithEvents btnCargarInfo As System.Windows.Forms.Button
    Friend WithEvents fbdCarpeta As System.Windows.Forms.FolderBrowserDialog

End Class
