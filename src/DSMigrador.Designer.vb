''' <summary>
''' Conjunto de datos tipado del migrador: la tabla actlista recibe las filas de ACTLISTA.DBF.
''' </summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.ComponentModel.ToolboxItem(True)> _
Partial Public Class DSMigrador
    Inherits Global.System.Data.DataSet

    Private tableactlista As actlistaDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "DSMigrador"
        Me.tableactlista = New actlistaDataTable()
        MyBase.Tables.Add(Me.tableactlista)
    End Sub

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property actlista() As actlistaDataTable
        Get
            Return Me.tableactlista
        End Get
    End Property

    Partial Public Class actlistaDataTable
        Inherits Global.System.Data.TypedTableBase(Of actlistaRow)

        Private columncod_art As Global.System.Data.DataColumn
        Private columndes_art As Global.System.Data.DataColumn
        Private columnpul_art As Global.System.Data.DataColumn
        Private columneuropeo As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "actlista"
            Me.columncod_art = New Global.System.Data.DataColumn("cod_art", GetType(String))
            MyBase.Columns.Add(Me.columncod_art)
            Me.columndes_art = New Global.System.Data.DataColumn("des_art", GetType(String))
            MyBase.Columns.Add(Me.columndes_art)
            Me.columnpul_art = New Global.System.Data.DataColumn("pul_art", GetType(Decimal))
            MyBase.Columns.Add(Me.columnpul_art)
            Me.columneuropeo = New Global.System.Data.DataColumn("europeo", GetType(Boolean))
            MyBase.Columns.Add(Me.columneuropeo)
        End Sub

        Public ReadOnly Property cod_artColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncod_art
            End Get
        End Property

        Public ReadOnly Property des_artColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndes_art
            End Get
        End Property

        Public ReadOnly Property pul_artColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpul_art
            End Get
        End Property

        Public ReadOnly Property europeoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columneuropeo
            End Get
        End Property

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New actlistaRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(actlistaRow)
        End Function
    End Class

    Partial Public Class actlistaRow
        Inherits Global.System.Data.DataRow

        Private tableactlista As actlistaDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableactlista = CType(Me.Table, actlistaDataTable)
        End Sub

        Public Property cod_art() As String
            Get
                Try
                    Return CType(Me(Me.tableactlista.cod_artColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cod_art' in table 'actlista' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableactlista.cod_artColumn) = value
            End Set
        End Property

        Public Property des_art() As String
            Get
                Try
                    Return CType(Me(Me.tableactlista.des_artColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'des_art' in table 'actlista' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableactlista.des_artColumn) = value
            End Set
        End Property

        Public Property pul_art() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableactlista.pul_artColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pul_art' in table 'actlista' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableactlista.pul_artColumn) = value
            End Set
        End Property

        Public Property europeo() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableactlista.europeoColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'europeo' in table 'actlista' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableactlista.europeoColumn) = value
            End Set
        End Property
    End Class
End Class

Namespace DSMigradorTableAdapters

    ''' <summary>
    ''' Adaptador de la tabla actlista. Las filas llegan por DBF.GetAct, no por este adaptador.
    ''' </summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True)> _
    Partial Public Class actlistaTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private _clearBeforeFill As Boolean

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property
    End Class
End Namespace
