' Builds the text of SQL statements that insert or update rows for localities, employees, clients,
' suppliers, brands, categories and sub-categories, products, per-branch product stock and prices,
' and a bulk copy of clients into an audit table; it also checks a CUIT's check digit. Each
' builder appends fixed column names and inlined literal values to a StringBuilder and returns the
' text. Nothing here opens a connection or runs the SQL, so the caller executes it. Strings pass
' through TextoSql, dates through ObtenerFecha, and some flags through GetStringFromBoolean.
' Values are positional, so every VALUES list must stay in step with its column list.
Imports System.Text

Module Module1

    ''' <summary>
    ''' Returns an INSERT for one Localidades row with a caller-chosen id. The id goes in unquoted
    ''' through CStr. A Nothing idProvincia becomes SQL null, but an empty idProvincia becomes ''. A
    ''' Nothing nombreLocalidad also becomes '' because TextoSql maps Nothing to the empty string.
    ''' Example: (7, Nothing, "it's") produces VALUES(7, null, 'it''s') at the end of the text.
    ''' </summary>
    Public Function Localidades_I(ByVal idLocalidad As Integer, ByVal idProvincia As String, ByVal nombreLocalidad As String) As String
        Dim stb As New StringBuilder("")
        With stb

            .Append("INSERT INTO  ")
            .Append("Localidades  ")
            .Append("(IdLocalidad, ")
            .Append("IdProvincia, ")
            .Append("NombreLocalidad)  ")
            .Append("VALUES(")
            .Append(CStr(idLocalidad) & ", ")
            ' Only Nothing selects null here; String.Empty still takes the quoted branch and is
            ' stored as an empty string.
            If idProvincia Is Nothing Then
                .Append("null, ")
            Else
                .Append("'" & TextoSql(idProvincia) & "', ")
            End If
            .Append("'" & TextoSql(nombreLocalidad) & "') ")

        End With
        Return stb.ToString
    End Function

    ''' <summary>
    ''' Returns an INSERT for one Empleados row, with each value on its own line through AppendLine;
    ''' the line breaks are only whitespace to SQL. The five text fields are always quoted, so
    ''' Nothing or empty becomes '' rather than NULL. Only IdUsuario is mapped to NULL when missing.
    ''' </summary>
    Public Function Empleados_I(ByVal tipoDocEmpleado As String, _
                                ByVal nroDocEmpleado As String, _
                                ByVal nombreEmpleado As String, _
                                ByVal telefonoEmpleado As String, _
                                ByVal celularEmpleado As String, _
                                ByVal esVendedor As Boolean, _
                                ByVal esComprador As Boolean, _
                                ByVal IdUsuario As String) As String

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("INSERT INTO Empleados  ")
            .AppendLine(" (TipoDocEmpleado, ")
            .AppendLine(" NroDocEmpleado, ")
            .AppendLine(" NombreEmpleado, ")
            .AppendLine(" TelefonoEmpleado, ")
            .AppendLine(" CelularEmpleado, ")
            .AppendLine(" EsVendedor, ")
            .AppendLine(" EsComprador, ")
            .AppendLine(" IdUsuario ")
            .AppendLine(" ) VALUES (")
            .AppendLine("'" & TextoSql(tipoDocEmpleado) & "', ")
            .AppendLine("'" & TextoSql(nroDocEmpleado) & "', ")
            .AppendLine("'" & TextoSql(nombreEmpleado) & "', ")
            .AppendLine("'" & TextoSql(telefonoEmpleado) & "', ")
            .AppendLine("'" & TextoSql(celularEmpleado) & "', ")
            ' IIf returns an Object holding 1 or 0, and ToString turns it into the bare digit.
            ' EsVendedor and EsComprador therefore receive numeric 1/0, unlike the quoted
            ' 'True'/'False' text used for Activo flags elsewhere in this module.
            .AppendLine(IIf(esVendedor, 1, 0).ToString & ", ")
            .AppendLine(IIf(esComprador, 1, 0).ToString & ", ")
            ' A Nothing or empty IdUsuario writes NULL. The comma before this value is already
            ' emitted on the previous line, so neither branch may add a trailing comma before the
            ' closing parenthesis below.
            If Not String.IsNullOrEmpty(IdUsuario) Then
                .AppendLine("'" & TextoSql(IdUsuario) & "'")
            Else
                .AppendLine(" NULL")
            End If

            .AppendLine(") ")
        End With
        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an INSERT for a Clientes row covering all of its columns. The function has no As
    ''' clause, so the string reaches the caller typed as Object. Several numeric ids treat 0 or
    ''' less as "none" and write NULL. Date.MinValue marks a missing birth date, and empty strings
    ''' mark some missing optional text. Mandatory text fields are always quoted and are never NULL.
    ''' </summary>
    Public Function Clientes_I(ByVal tipoDocumento As String, _
                                   ByVal nroDocumento As String, _
                                   ByVal nombreCliente As String, _
                                   ByVal nombreDeFantasia As String, _
                                   ByVal direccion As String, _
                                   ByVal idLocalidad As Integer, _
                                   ByVal telefono As String, _
                                   ByVal fechaNacimiento As Date, _
                                   ByVal nroOperacion As Integer, _
                                   ByVal correoElectronico As String, _
                                   ByVal celular As String, _
                                   ByVal nombreTrabajo As String, _
                                   ByVal direccionTrabajo As String, _
                                   ByVal telefonoTrabajo As String, _
                                   ByVal correoTrabajo As String, _
                                   ByVal idLocalidadTrabajo As Integer, _
                                   ByVal fechaIngresoTrabajo As Date, _
                                   ByVal fechaAlta As Date, _
                                   ByVal saldoPendiente As Double, _
                                   ByVal tipoDocumentoGarante As String, _
                                   ByVal nroDocumentoGarante As String, _
                                   ByVal idCategoria As Integer, _
                                   ByVal idCategoriaFiscal As Short, _
                                   ByVal cuit As String, _
                                   ByVal tipoDocVendedor As String, _
                                   ByVal nrodocVendedor As String, _
                                   ByVal observacion As String, _
                                   ByVal idListaPrecios As Integer, _
                                   ByVal IdZonaGeografica As String, _
                                   ByVal limiteDeCredito As Double, _
                                   ByVal idSucursalAsociada As Integer, _
                                   ByVal descuentoRecargoPorc As Decimal, _
                                   ByVal Activo As Boolean, _
                                   ByVal IdTipoComprobante As String, _
                                   ByVal IdFormasPago As Integer, _
                                   ByVal IdTransportista As Integer, _
                                   ByVal IngresosBrutos As String,
                                   ByVal InscriptoIBStaFe As Boolean,
                                   ByVal LocalIB As Boolean,
                                   ByVal ConvMultilateralIB As Boolean)

        Dim stb As New StringBuilder("")
        With stb
            ' The column list and the appends that follow are positional. Each value below,
            ' including both branches of every If, must emit exactly one value per column in the
            ' same order. Otherwise the database assigns values to the wrong columns or rejects
            ' the statement.
            .Append("INSERT INTO  ")
            .Append("Clientes  ")
            .Append("(TipoDocumento, ")
            .Append("NroDocumento, ")
            .Append("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .Append("TipoDocumentoGarante, ")
            .Append("NroDocumentoGarante, ")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB")
            .Append(") VALUES (")
            .Append("'" & TextoSql(tipoDocumento) & "', ")
            ' nroDocumento is trimmed here and again in the WHERE clause of Clientes_U, so a key
            ' stored by this insert matches the update's filter. Calling Trim also means a Nothing
            ' document number throws NullReferenceException before any text is returned.
            .Append("'" & TextoSql(nroDocumento.Trim) & "', ")
            .Append("'" & TextoSql(nombreCliente) & "', ")
            .Append("'" & TextoSql(nombreDeFantasia) & "', ")
            .Append("'" & TextoSql(direccion) & "', ")
            ' idLocalidad is concatenated unquoted and has no NULL mapping, so 0 is stored as 0.
            ' idLocalidadTrabajo below is handled differently.
            .Append("" & idLocalidad & ", ")
            .Append("'" & TextoSql(telefono) & "', ")
            ' Date.MinValue is the sentinel for "no birth date" and becomes SQL null. Any other
            ' date is written as midnight of that day, because ObtenerFecha is called with False
            ' and drops the time part.
            If (fechaNacimiento = Date.MinValue) Then
                .Append("null, ")
            Else
                .Append("'" & ObtenerFecha(fechaNacimiento, False) & "', ")
            End If
            .Append("'" & CStr(nroOperacion) & "', ")
            .Append("'" & TextoSql(correoElectronico) & "', ")
            .Append("'" & TextoSql(celular) & "', ")
            .Append("'" & TextoSql(nombreTrabajo) & "', ")
            .Append("'" & TextoSql(direccionTrabajo) & "', ")
            .Append("'" & TextoSql(telefonoTrabajo) & "', ")
            .Append("'" & TextoSql(correoTrabajo) & "', ")

            ' A positive work-locality id turns on both work-place columns together. Without it,
            ' the work start date is written as NULL even when fechaIngresoTrabajo holds a real
            ' date. AppendLine in the else branch only adds line breaks, which do not change the
            ' statement.
            If idLocalidadTrabajo > 0 Then
                .Append(idLocalidadTrabajo.ToString & ", ")
                .Append("'" & ObtenerFecha(fechaIngresoTrabajo, False) & "', ")
            Else
                .AppendLine("NULL, ")
                .AppendLine("NULL, ")
            End If

            ' FechaAlta keeps its hour, minute and second because True is passed. The birth date
            ' and work start date are truncated to midnight.
            .Append("'" & ObtenerFecha(fechaAlta, True) & "', ")
            ' Double.ToString formats with the current culture, so the decimal separator in the
            ' SQL follows the thread's culture settings. The same holds for limiteDeCredito and
            ' descuentoRecargoPorc below.
            .Append("" & saldoPendiente.ToString & ", ")

            ' Only the guarantor document type decides here. A non-blank type writes both
            ' guarantor fields, with the number as given even if empty. A blank type writes null
            ' for both. tipoDocumentoGarante must not be Nothing, since Trim is called on it.
            If tipoDocumentoGarante.Trim.Length > 0 Then
                .Append("'" & TextoSql(tipoDocumentoGarante) & "', ")
                .Append("'" & TextoSql(nroDocumentoGarante) & "', ")
            Else
                .Append("null, ")
                .Append("null, ")
            End If

            .Append(" " & idCategoria & ", ")
            .Append(" " & idCategoriaFiscal & ", ")
            .Append(" '" & TextoSql(cuit) & "', ")
            .Append(" '" & TextoSql(tipoDocVendedor) & "', ")
            .Append(" '" & TextoSql(nrodocVendedor) & "', ")
            .Append(" '" & TextoSql(observacion) & "', ")
            ' idListaPrecios is always written as a number, 0 included. idSucursalAsociada,
            ' IdFormasPago and IdTransportista below instead turn values of 0 or less into NULL.
            .Append(idListaPrecios.ToString & ",")
            .Append(" '" & TextoSql(IdZonaGeografica) & "', ")
            .Append(limiteDeCredito.ToString & ", ")

            If idSucursalAsociada > 0 Then
                .Append(idSucursalAsociada.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If

            .Append(descuentoRecargoPorc.ToString & ", ")
            ' Activo is stored as the quoted text 'True' or 'False' from Boolean.ToString, not as
            ' 1/0. Converting that text to the column type is left to the database.
            .Append(" '" & Activo.ToString & "',")

            ' Nothing and empty both give NULL for IdTipoComprobante. IngresosBrutos below follows
            ' the same rule.
            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .Append(" '" & TextoSql(IdTipoComprobante) & "', ")
            Else
                .AppendLine("NULL, ")
            End If

            If IdFormasPago > 0 Then
                .Append(IdFormasPago.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If

            If IdTransportista > 0 Then
                .Append(IdTransportista.ToString & ", ")
            Else
                .AppendLine("NULL, ")
            End If

            If Not String.IsNullOrEmpty(IngresosBrutos) Then
                .Append(" '" & TextoSql(IngresosBrutos) & "', ")
            Else
                .AppendLine("NULL, ")
            End If

            ' When InscriptoIBStaFe is False, LocalIB and ConvMultilateralIB are forced to 'False'
            ' whatever the caller passed. In that branch InscriptoIBStaFe.ToString is always
            ' 'False' as well, so all three values are 'False'.
            If InscriptoIBStaFe Then
                .Append(" '" & InscriptoIBStaFe.ToString & "',")
                .Append(" '" & LocalIB.ToString & "',")
                .Append(" '" & ConvMultilateralIB.ToString & "'")
            Else
                .Append(" '" & InscriptoIBStaFe.ToString & "',")
                .Append(" 'False',")
                .Append(" 'False'")
            End If
            .Append(")")
        End With
        Return stb.ToString
    End Function


    ''' <summary>
    ''' Returns an UPDATE that rewrites every non-key Clientes column for the row matched by
    ''' TipoDocumento and the trimmed NroDocumento; the key columns themselves never change. Its
    ''' arguments mirror Clientes_I, and like it the function has no As clause. Optional values map
    ''' to NULL much as in the insert, with the differences noted below.
    ''' </summary>
    Public Function Clientes_U(ByVal tipoDocumento As String, _
                               ByVal nroDocumento As String, _
                               ByVal nombreCliente As String, _
                               ByVal nombreDeFantasia As String, _
                               ByVal direccion As String, _
                               ByVal idLocalidad As Integer, _
                               ByVal telefono As String, _
                               ByVal fechaNacimiento As Date, _
                               ByVal nroOperacion As Integer, _
                               ByVal correoElectronico As String, _
                               ByVal celular As String, _
                               ByVal nombreTrabajo As String, _
                               ByVal direccionTrabajo As String, _
                               ByVal telefonoTrabajo As String, _
                               ByVal correoTrabajo As String, _
                               ByVal idLocalidadTrabajo As Integer, _
                               ByVal fechaIngresoTrabajo As Date, _
                               ByVal fechaAlta As Date, _
                               ByVal saldoPendiente As Double, _
                               ByVal tipoDocumentoGarante As String, _
                               ByVal nroDocumentoGarante As String, _
                               ByVal idCategoria As Integer, _
                               ByVal idCategoriaFiscal As Short, _
                               ByVal cuit As String, _
                               ByVal tipoDocVendedor As String, _
                               ByVal nrodocVendedor As String, _
                               ByVal observacion As String, _
                               ByVal idListaPrecios As Integer, _
                               ByVal IdZonaGeografica As String, _
                               ByVal limiteDeCredito As Double, _
                               ByVal idSucursalAsociada As Integer, _
                               ByVal descuentoRecargoPorc As Decimal, _
                               ByVal Activo As Boolean, _
                               ByVal IdTipoComprobante As String, _
                               ByVal IdFormasPago As Integer, _
                               ByVal IdTransportista As Integer, _
                               ByVal IngresosBrutos As String,
                               ByVal InscriptoIBStaFe As Boolean,
                               ByVal LocalIB As Boolean,
                               ByVal ConvMultilateralIB As Boolean)

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("UPDATE Clientes SET ")

            .AppendLine("NombreCliente = '" & TextoSql(nombreCliente) & "', ")
            .AppendLine("NombreDeFantasia = '" & TextoSql(nombreDeFantasia) & "', ")
            .AppendLine("Direccion = '" & TextoSql(direccion) & "', ")
            .AppendLine("IdLocalidad = " & idLocalidad & ", ")
            .AppendLine("Telefono = '" & TextoSql(telefono) & "', ")
            ' Uses the same Date.MinValue sentinel as Clientes_I. A missing birth date clears the
            ' stored value to NULL rather than leaving it untouched.
            If (fechaNacimiento = Date.MinValue) Then
                .AppendLine("FechaNacimiento = NULL, ")
            Else
                .AppendLine("FechaNacimiento = '" & ObtenerFecha(fechaNacimiento, False) & "', ")
            End If
            ' nroOperacion is written here as an unquoted integer literal.
            .AppendLine("NroOperacion = " & nroOperacion & ", ")
            .AppendLine("CorreoElectronico = '" & TextoSql(correoElectronico) & "', ")
            .AppendLine("Celular = '" & TextoSql(celular) & "', ")
            .AppendLine("NombreTrabajo = '" & TextoSql(nombreTrabajo) & "', ")
            .AppendLine("DireccionTrabajo = '" & TextoSql(direccionTrabajo) & "', ")
            .AppendLine("TelefonoTrabajo = '" & TextoSql(telefonoTrabajo) & "', ")
            .AppendLine("CorreoTrabajo = '" & TextoSql(correoTrabajo) & "', ")

            If idLocalidadTrabajo > 0 Then
                .AppendLine("IdLocalidadTrabajo = " & idLocalidadTrabajo.ToString & ", ")
                .AppendLine("FechaIngresoTrabajo = '" & ObtenerFecha(fechaIngresoTrabajo, False) & "', ")
            Else
                .AppendLine("IdLocalidadTrabajo = NULL, ")
                .AppendLine("FechaIngresoTrabajo = NULL, ")
            End If

            .AppendLine("FechaAlta = '" & ObtenerFecha(fechaAlta, True) & "', ")
            ' From here on, each assignment starts with its own leading comma instead of ending
            ' with one. A line added below must therefore begin with ", " and end without a comma.
            .AppendLine("SaldoPendiente = " & saldoPendiente.ToString & " ")

            ' Both the guarantor type and the number must be non-blank to be stored; if either is
            ' blank, both columns are cleared to NULL. VB's And evaluates both sides, so Trim runs
            ' on both arguments and neither may be Nothing. Example: type "X" with number "  "
            ' gives NULL for both.
            If tipoDocumentoGarante.Trim.Length > 0 And nroDocumentoGarante.Trim.Length > 0 Then
                .AppendLine(", TipoDocumentoGarante = '" & TextoSql(tipoDocumentoGarante) & "' ")
                .AppendLine(", NroDocumentoGarante = '" & TextoSql(nroDocumentoGarante) & "' ")
            Else
                .AppendLine(", TipoDocumentoGarante = NULL ")
                .AppendLine(", NroDocumentoGarante = NULL ")
            End If

            .AppendLine(", IdCategoria = " & idCategoria.ToString)
            .AppendLine(", IdCategoriaFiscal = " & idCategoriaFiscal.ToString)

            ' A blank or whitespace-only cuit clears the column to NULL here. Clientes_I always
            ' writes the quoted text, so an empty CUIT is stored as '' on insert but as NULL after
            ' an update. cuit must not be Nothing.
            If cuit.Trim.Length > 0 Then
                .AppendLine(", Cuit = '" & TextoSql(cuit) & "' ")
            Else
                .AppendLine(", Cuit = NULL ")
            End If

            .AppendLine(", TipoDocVendedor = '" & TextoSql(tipoDocVendedor) & "' ")
            .AppendLine(", NroDocVendedor = '" & TextoSql(nrodocVendedor) & "' ")

            ' Observacion follows the same blank-to-NULL rule as Cuit and likewise must not be
            ' Nothing.
            If observacion.Trim.Length > 0 Then
                .AppendLine(", Observacion = '" & TextoSql(observacion) & "' ")
            Else
                .AppendLine(", Observacion = NULL ")
            End If

            .AppendLine(", idListaPrecios = " & idListaPrecios.ToString)
            .AppendLine(", IdZonaGeografica = '" & TextoSql(IdZonaGeografica) & "'")
            .AppendLine(", LimiteDeCredito = " & limiteDeCredito.ToString)

            ' Applies the same rule as the insert: an id of 0 or less writes NULL. The same rule
            ' covers the payment-form and carrier ids below.
            If idSucursalAsociada > 0 Then
                .AppendLine(", idSucursalAsociada = " & idSucursalAsociada.ToString)
            Else
                .AppendLine(", idSucursalAsociada = NULL ")
            End If

            .AppendLine(", DescuentoRecargoPorc = " & descuentoRecargoPorc.ToString)
            .AppendLine(", Activo = '" & Activo.ToString & "'")

            If Not String.IsNullOrEmpty(IdTipoComprobante) Then
                .AppendLine(", IdTipoComprobante = '" & TextoSql(IdTipoComprobante) & "'")
            Else
                .AppendLine(", IdTipoComprobante = NULL ")
            End If

            If IdFormasPago > 0 Then
                .AppendLine(", idFormasPago = " & IdFormasPago.ToString)
            Else
                .AppendLine(", idFormasPago = NULL ")
            End If

            If IdTransportista > 0 Then
                .AppendLine(", IdTransportista = " & IdTransportista.ToString)
            Else
                .AppendLine(", IdTransportista = NULL ")
            End If

            If Not String.IsNullOrEmpty(IngresosBrutos) Then
                .AppendLine(", IngresosBrutos = '" & TextoSql(IngresosBrutos) & "'")
            Else
                .AppendLine(", IngresosBrutos = NULL ")
            End If

            ' Same rule as the insert: unless InscriptoIBStaFe is True, LocalIB and
            ' ConvMultilateralIB are overwritten with 'False'.
            If InscriptoIBStaFe Then
                .AppendLine(", InscriptoIBStaFe = '" & InscriptoIBStaFe.ToString & "'")
                .AppendLine(", LocalIB = '" & LocalIB.ToString & "'")
                .AppendLine(", ConvMultilateralIB = '" & ConvMultilateralIB.ToString & "'")
            Else
                .AppendLine(", InscriptoIBStaFe = '" & InscriptoIBStaFe.ToString & "'")
                .AppendLine(", LocalIB = 'False'")
                .AppendLine(", ConvMultilateralIB = 'False'")
            End If

            ' The row is found by type and trimmed number. If no row matches, the UPDATE affects
            ' zero rows and the returned text gives no sign of it.
            .AppendLine(" WHERE TipoDocumento = '" & TextoSql(tipoDocumento) & "'")
            .AppendLine("   AND NroDocumento = '" & TextoSql(nroDocumento.Trim) & "'")
        End With
        Return stb.ToString
    End Function

    ''' <summary>
    ''' Returns an INSERT for one Proveedores row. Every text field is quoted even when empty, with
    ''' Nothing becoming '', and activo is stored as 'True' or 'False'. The idLocalidad argument
    ''' fills the IdLocalidadProveedor column.
    ''' </summary>
    Public Function Proveedores_I(ByVal tipoDocProveedor As String, _
                                  ByVal nroDocProveedor As Long, _
                                  ByVal nombreProveedor As String, _
                                  ByVal direccionProveedor As String, _
                                  ByVal idLocalidad As Integer, _
                                  ByVal cuitProveedor As String, _
                                  ByVal telefonoProveedor As String, _
                                  ByVal faxProveedor As String, _
                                  ByVal idCategoriaFiscal As Short, _
                                  ByVal ingresosBrutos As String, _
                                  ByVal correoElectronico As String, _
                                  ByVal observacion As String, _
                                  ByVal activo As Boolean) As String

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("INSERT INTO Proveedores (")
            .AppendLine("  TipoDocProveedor, ")
            .AppendLine("  NroDocProveedor, ")
            .AppendLine("  NombreProveedor, ")
            .AppendLine("  DireccionProveedor, ")
            .AppendLine("  IdLocalidadProveedor, ")
            .AppendLine("  CuitProveedor, ")
            .AppendLine("  TelefonoProveedor, ")
            .AppendLine("  FaxProveedor, ")
            .AppendLine("  IdCategoriaFiscal, ")
            .AppendLine("  IngresosBrutos, ")
            .AppendLine("  CorreoElectronico, ")
            .AppendLine("  Observacion, ")
            .AppendLine("  Activo ")
            .AppendLine(" ) VALUES (")
            .AppendLine("'" & TextoSql(tipoDocProveedor) & "', ")
            ' The document number is a Long, so it is written unquoted. Any leading zeros in a
            ' typed document number cannot survive in this form.
            .AppendLine(nroDocProveedor.ToString & ", ")
            .AppendLine("'" & TextoSql(nombreProveedor) & "', ")
            .AppendLine("'" & TextoSql(direccionProveedor) & "', ")
            .AppendLine(idLocalidad.ToString & ", ")
            .AppendLine("'" & TextoSql(cuitProveedor) & "', ")
            .AppendLine("'" & TextoSql(telefonoProveedor) & "', ")
            .AppendLine("'" & TextoSql(faxProveedor) & "', ")
            .AppendLine(idCategoriaFiscal.ToString & ", ")
            .AppendLine("'" & TextoSql(ingresosBrutos) & "', ")
            .AppendLine("'" & TextoSql(correoElectronico) & "', ")
            .AppendLine("'" & TextoSql(observacion) & "', ")
            .AppendLine("'" & activo.ToString & "'")
            .AppendLine(")")
        End With
        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an UPDATE that overwrites every non-key supplier column for the row matched by
    ''' tipoDocProveedor and nroDocProveedor. Unlike Clientes_U, it has no blank-to-NULL mapping, so
    ''' empty text is stored as ''.
    ''' </summary>
    Public Function Proveedores_U(ByVal tipoDocProveedor As String, _
                                  ByVal nroDocProveedor As Long, _
                                  ByVal nombreProveedor As String, _
                                  ByVal direccionProveedor As String, _
                                  ByVal idLocalidad As Integer, _
                                  ByVal cuitProveedor As String, _
                                  ByVal telefonoProveedor As String, _
                                  ByVal faxProveedor As String, _
                                  ByVal idCategoriaFiscal As Short, _
                                  ByVal ingresosBrutos As String, _
                                  ByVal correoElectronico As String, _
                                  ByVal observacion As String, _
                                  ByVal activo As Boolean) As String

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0

            .AppendLine("UPDATE Proveedores SET ")
            .AppendLine("  nombreProveedor = '" & TextoSql(nombreProveedor) & "', ")
            .AppendLine("  direccionProveedor = '" & TextoSql(direccionProveedor) & "', ")
            .AppendLine("  idLocalidadProveedor = " & idLocalidad.ToString & ", ")
            .AppendLine("  cuitProveedor = '" & TextoSql(cuitProveedor) & "', ")
            .AppendLine("  telefonoProveedor = '" & TextoSql(telefonoProveedor) & "', ")
            .AppendLine("  faxProveedor = '" & TextoSql(faxProveedor) & "', ")
            .AppendLine("  idCategoriaFiscal = " & idCategoriaFiscal.ToString & ", ")
            .AppendLine("  IngresosBrutos = '" & TextoSql(ingresosBrutos) & "', ")
            .AppendLine("  CorreoElectronico = '" & TextoSql(correoElectronico) & "', ")
            .AppendLine("  observacion = '" & TextoSql(observacion) & "', ")
            .AppendLine("  activo = '" & activo.ToString & "'")
            .AppendLine(" WHERE tipoDocProveedor = '" & TextoSql(tipoDocProveedor) & "' ")
            ' The Long key is written unquoted, the same way Proveedores_I stored it.
            .AppendLine("   AND nroDocProveedor = " & nroDocProveedor.ToString)
        End With
        Return stb.ToString
    End Function

    ''' <summary>
    ''' Returns an INSERT for one Marcas row with a caller-chosen id. comisionPorVenta goes through
    ''' Decimal.ToString under the current culture. For example, 2.5 appears as 2.5 only where the
    ''' culture uses a period as its decimal separator.
    ''' </summary>
    Public Function Marcas_I(ByVal idMarca As Integer, ByVal nombreMarca As String, ByVal comisionPorVenta As Decimal) As String
        Dim stb As New StringBuilder("")
        With stb

            .Append("INSERT INTO  ")
            .Append("Marcas  ")
            .Append("(IdMarca, ")
            .Append("NombreMarca, ")
            .Append("ComisionPorVenta ")
            .Append(") VALUES (")
            .Append(CStr(idMarca) & ", ")
            .Append("'" & TextoSql(nombreMarca) & "', ")
            .Append(comisionPorVenta.ToString & ") ")

        End With
        Return stb.ToString
    End Function

    ''' <summary>
    ''' Returns an UPDATE of the name and commission for the brand with the given id; the id itself
    ''' is not changed. Example: (3, "Brand A", 1.5D) under a period-decimal culture gives UPDATE
    ''' Marcas  SET  nombreMarca = 'Brand A', ComisionPorVenta = 1.5 WHERE idMarca = 3.
    ''' </summary>
    Public Function Marcas_U(ByVal idMarca As Integer, ByVal nombreMarca As String, ByVal comisionPorVenta As Decimal) As String
        Dim stb As New StringBuilder("")
        With stb

            .Append("UPDATE  ")
            .Append("Marcas  ")
            .Append("SET  ")
            .Append("nombreMarca = '" & TextoSql(nombreMarca) & "', ")
            .Append("ComisionPorVenta = " & comisionPorVenta.ToString)
            .Append(" WHERE ")
            .Append("idMarca = " & CStr(idMarca))

        End With
        Return stb.ToString
    End Function

#Region "  Metodos para Generacion de Rubros "

    ''' <summary>
    ''' Returns an INSERT for a Rubros row with a caller-chosen id. Example: (4, "Tools") gives
    ''' INSERT INTO Rubros  (IdRubro,   NombreRubro  ) VALUES (4, 'Tools') with one trailing space.
    ''' </summary>
    Public Function Rubros_I(ByVal idRubro As Integer,
                             ByVal nombreRubro As String) As String

        Dim stb As New StringBuilder("")
        With stb

            .Append("INSERT INTO Rubros ")
            .Append(" (IdRubro, ")
            .Append("  NombreRubro ")
            .Append(" ) VALUES (")
            .Append(CStr(idRubro) & ", ")
            .Append("'" & TextoSql(nombreRubro) & "'")
            .Append(") ")

        End With

        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an UPDATE that renames the Rubros row with idRubro; only the name column changes.
    ''' </summary>
    Public Function Rubros_U(ByVal idRubro As Integer,
                             ByVal nombreRubro As String) As String

        Dim stb As New StringBuilder("")
        With stb

            .Append("UPDATE Rubros ")
            .Append("   SET nombreRubro = '" & TextoSql(nombreRubro) & "'")
            .Append(" WHERE idRubro = " & CStr(idRubro))

        End With

        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an INSERT for a SubRubros row under a parent idRubro. It has no As clause, so the
    ''' text comes back typed as Object. The integer ids are joined with &amp; directly, which
    ''' writes their decimal digits; descuentoRecargo uses Decimal.ToString under the current
    ''' culture.
    ''' </summary>
    Public Function SubRubros_I(ByVal idRubro As Integer,
                             ByVal idSubRubro As Integer,
                             ByVal nombreSubRubro As String,
                             ByVal descuentoRecargo As Decimal)

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0

            .AppendLine("INSERT INTO SubRubros (")
            .AppendLine(" idRubro, ")
            .AppendLine(" IdSubRubro, ")
            .AppendLine(" NombreSubRubro, ")
            .AppendLine(" DescuentoRecargo ")
            .AppendLine(" ) VALUES (")
            .AppendLine(idRubro & ", ")
            .AppendLine(idSubRubro & ", ")
            .AppendLine("'" & TextoSql(nombreSubRubro) & "', ")
            .AppendLine(descuentoRecargo.ToString)
            .AppendLine(")")


        End With

        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an UPDATE of the name and DescuentoRecargo for one sub-category. The WHERE clause
    ''' needs both idRubro and idSubRubro, because it matches the two together. Like SubRubros_I, it
    ''' returns Object.
    ''' </summary>
    Public Function SubRubros_U(ByVal idRubro As Integer,
                               ByVal idSubRubro As Integer,
                               ByVal nombreSubRubro As String,
                               ByVal descuentoRecargo As Decimal)

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0

            .AppendLine("UPDATE SubRubros SET ")
            .AppendLine(" NombreSubRubro = '" & TextoSql(nombreSubRubro) & "', ")
            .AppendLine(" DescuentoRecargo = " & descuentoRecargo.ToString)
            .AppendLine(" WHERE idRubro = " & idRubro)
            .AppendLine("  AND idSubRubro = " & idSubRubro)


        End With

        Return stb.ToString

    End Function
#End Region

#Region " Métodos para generar sentencias SQL para Pruductos"

    ''' <summary>
    ''' Returns an INSERT for a Productos row, typed as Object since there is no As clause. The
    ''' caller-supplied fields come first (IdProducto through EsRetornable), followed by 57 columns
    ''' that always receive fixed literal defaults. Adding a parameter means inserting its column
    ''' and its value at matching positions. Zero ids and empty optional strings become NULL. Flags
    ''' use two encodings: quoted 'True'/'False' for AfectaStock, Activo, Lote and NroSerie, and
    ''' unquoted 1/0 through GetStringFromBoolean for the rest.
    ''' </summary>
    Public Function Productos_I(ByVal idProducto As String,
                                ByVal nombreProducto As String,
                                ByVal tamano As Decimal,
                                ByVal idUnidadDeMedida As String,
                                ByVal idMarca As Integer,
                                ByVal idModelo As Integer,
                                ByVal idRubro As Integer,
                                ByVal idSubRubro As Integer,
                                ByVal mesesGarantia As Integer,
                                ByVal idTipoImpuesto As String,
                                ByVal alicuota As Decimal,
                                ByVal alicuota2 As Decimal,
                                ByVal afectaStock As Boolean,
                                ByVal activo As Boolean,
                                ByVal lote As Boolean,
                                ByVal nroSerie As Boolean,
                                ByVal codigoDeBarras As String,
                                ByVal esServicio As Boolean,
                                ByVal publicarEnWeb As Boolean,
                                ByVal observacion As String,
                                ByVal esCompuesto As Boolean,
                                ByVal descStockComp As Boolean,
                                ByVal esDeCompras As Boolean,
                                ByVal esDeVentas As Boolean,
                                ByVal idMoneda As Integer,
                                ByVal CodigoDeBarrasConPrecio As Boolean,
                                ByVal permiteModificarDescripcion As Boolean,
                                esAlquilable As Boolean,
                                ByVal EquipoMarca As String,
                                ByVal EquipoModelo As String,
                                ByVal caractSII As String,
                                ByVal numeroSerie As String,
                                ByVal anio As Integer,
                                ByVal pagaIngresosBrutos As Boolean,
                                ByVal embalaje As Integer,
                                ByVal kilos As Decimal,
                                ByVal idFormula As Integer,
                                ByVal idProductoMercosur As String,
                                ByVal idProductoSecretaria As String,
                                ByVal publicarListaDePreciosClientes As Boolean,
                                ByVal facturacionCantidadNegativa As Boolean,
                                ByVal solicitaEnvase As Boolean,
                                ByVal alertaDeCaja As Boolean,
                                ByVal nombreCorto As String,
                                ByVal esRetornable As Boolean)

        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .Append("INSERT INTO Productos (")
            .Append("   IdProducto")
            .Append("  ,NombreProducto")
            .Append("  ,Tamano")
            .Append("  ,IdUnidadDeMedida")
            .Append("  ,IdMarca")
            .Append("  ,IdModelo")
            .Append("  ,IdRubro")
            .Append("  ,IdSubRubro")
            .Append("  ,MesesGarantia")
            .Append("  ,IdTipoImpuesto")
            .Append("  ,Alicuota")
            .Append("  ,Alicuota2")
            .Append("  ,AfectaStock")
            .Append("  ,Activo")
            .Append("  ,Lote")
            .Append("  ,NroSerie")
            .Append("  ,CodigoDeBarras")
            .Append("  ,EsServicio")
            .Append("  ,PublicarEnWeb")
            .Append("  ,Observacion")
            .Append("  ,EsCompuesto")
            .Append("  ,DescontarStockComponentes")
            .Append("  ,EsDeCompras")
            .Append("  ,EsDeVentas")
            .Append("  ,IdMoneda")
            .Append("  ,CodigoDeBarrasConPrecio")
            .Append("  ,PermiteModificarDescripcion")
            .Append("  ,EsAlquilable")
            .Append("  ,EquipoMarca")
            .Append("  ,EquipoModelo")
            .Append("  ,CaractSII")
            .Append("  ,NumeroSerie")
            .Append("  ,Anio")
            .Append("  ,PagaIngresosBrutos")
            .Append("  ,Embalaje")
            ' Switching from Append to AppendLine only puts line breaks between column names. Each
            ' name carries its own leading comma, so the list stays well-formed either way.
            ' Bracketed names are quoted identifiers and refer to the same columns as unbracketed
            ' ones.
            .AppendLine("  ,Kilos")
            .AppendLine("  ,IdFormula")
            .AppendLine("  ,IdProductoMercosur")
            .AppendLine("  ,IdProductoSecretaria")
            .AppendLine("  ,publicarListaDePreciosClientes")
            .AppendLine("  ,facturacionCantidadNegativa")
            .AppendLine("  ,solicitaEnvase")
            .AppendLine("  ,alertaDeCaja")
            .AppendLine("  ,nombreCorto")
            .AppendLine("  ,EsRetornable")
            ' No parameter feeds the columns from PorcImpuestoInterno to CalidadFechaEntProg.
            ' Their values are the literals written after esRetornable below, in the same order.
            .AppendLine("  ,PorcImpuestoInterno")
            .AppendLine("  ,CalculaPreciosSegunFormula")
            .AppendLine("  ,EsCambiable")
            .AppendLine("  ,UnidHasta4")
            .AppendLine("  ,UnidHasta5")
            .AppendLine("  ,UHPorc4")
            .AppendLine("  ,UHPorc5")
            .AppendLine("  ,ObservacionCompras")
            .AppendLine("  ,SolicitaPrecioVentaPorTamano")
            .AppendLine("  ,EsBonificable")
            .AppendLine("  ,esComercial")
            .AppendLine("  ,ActualizaPreciosSucursalesAsociadas")
            .AppendLine("  ,CalidadStatusLiberado")
            .AppendLine("  ,CalidadStatusEntregado")
            .AppendLine("  ,Foto")
            .AppendLine("  ,Orden")
            .AppendLine("  ,[CodigoLargoProducto]")
            .AppendLine("  ,[IdProveedor]")
            .AppendLine("  ,[ModalidadCodigoDeBarras]")
            .AppendLine("  ,[EsObservacion]")
            .AppendLine("  ,[UnidHasta1]")
            .AppendLine("  ,[UnidHasta2]")
            .AppendLine("  ,[UnidHasta3]")
            .AppendLine("  ,[UHPorc1]")
            .AppendLine("  ,[UHPorc2]")
            .AppendLine("  ,[UHPorc3]")
            .AppendLine("  ,[PrecioPorEmbalaje]")
            .AppendLine("  ,[IdCuentaCompras]")
            .AppendLine("  ,[IdCuentaVentas]")
            .AppendLine("  ,[ImporteImpuestoInterno]")
            .AppendLine("  ,[EsOferta]")
            .AppendLine("  ,[IncluirExpensas]")
            .AppendLine("  ,[IdCuentaComprasSecundaria]")
            .AppendLine("  ,IdCentroCosto")
            .AppendLine("  ,[IdProduccionProceso]")
            .AppendLine("  ,[IdProduccionForma]")
            .AppendLine("  ,[Espmm]")
            .AppendLine("  ,[CodigoSAE]")
            .AppendLine("  ,[EspPulgadas]")
            .AppendLine("  ,[IdSubSubRubro]")
            .AppendLine("  ,[FechaActualizacionWeb]")
            .AppendLine("  ,[Alto]")
            .AppendLine("  ,[Ancho]")
            .AppendLine("  ,[Largo]")
            .AppendLine("  ,[OrigenPorcImpInt]")
            .AppendLine("  ,[DescRecProducto]")
            .AppendLine("  ,[FechaExportacionWeb]")
            .AppendLine("  ,CalidadFechaLiberado")
            .AppendLine("  ,[CalidadUserEntregado]")
            .AppendLine("  ,[CalidadFechaIngreso]")
            .AppendLine("  ,[CalidadFechaEgreso]")
            .AppendLine("  ,[CalidadNroCertificado]")
            .AppendLine("  ,[CalidadFecCertificado]")
            .AppendLine("  ,[CalidadUsrCertificado]")
            .AppendLine("  ,[CalidadObservaciones]")
            .AppendLine("  ,[CalidadFechaPreEnt]")
            .AppendLine("  ,[CalidadFechaEntProg]")
            .Append(") VALUES (")
            .Append("  '" & TextoSql(idProducto) & "'")
            .Append("  ,'" & TextoSql(nombreProducto) & "'")

            ' Size and unit of measure go together. A zero tamano writes NULL for both, even when
            ' idUnidadDeMedida is set. A non-zero size writes the size unquoted and the unit
            ' quoted.
            If tamano = Decimal.Zero Then
                .Append("  ,null")
                .Append("  ,null")
            Else
                .Append("  ," & tamano.ToString() & "")
                .Append("  ,'" & TextoSql(idUnidadDeMedida) & "'")
            End If

            ' idMarca and idRubro are always written, 0 included. idModelo and idSubRubro treat 0
            ' as "none" and write null.
            .Append("  ," & idMarca.ToString() & "")
            If idModelo = 0 Then
                .Append("  ,null")
            Else
                .Append("  ," & idModelo.ToString() & "")
            End If


            .Append("  ," & idRubro.ToString() & "")

            If (idSubRubro = 0) Then
                .Append("  ,null")
            Else
                .Append("  ," & idSubRubro.ToString())
            End If

            .Append(", " & mesesGarantia.ToString)
            ' Calling ToString requires idTipoImpuesto to be non-Nothing. The result is the same
            ' text, which is then quote-doubled and wrapped in quotes.
            .Append(", '" & TextoSql(idTipoImpuesto.ToString) & "'")
            .Append(", " & alicuota.ToString)
            ' The second rate is kept only when it is zero or more and differs from the first;
            ' otherwise Alicuota2 is NULL. Examples: alicuota 5 with alicuota2 5 gives NULL;
            ' alicuota2 -1 gives NULL; alicuota2 2.5 gives 2.5; alicuota2 0 with alicuota 5 gives
            ' 0.
            If alicuota2 >= Decimal.Zero AndAlso Not alicuota2 = alicuota Then
                .Append(", " & alicuota2.ToString)
            Else
                .Append(", NULL")
            End If
            ' These four flags are written as quoted 'True'/'False' text. The flags from
            ' esServicio onward use unquoted 1/0, so converting the text form is left to the
            ' database.
            .Append(", '" & afectaStock.ToString & "'")
            .Append(", '" & activo.ToString & "'")
            .Append(", '" & lote.ToString & "'")
            .Append(", '" & nroSerie.ToString & "'")

            ' Nothing and empty barcodes both become NULL. The same rule applies to EquipoMarca,
            ' EquipoModelo, caractSII, numeroSerie, idProductoMercosur and idProductoSecretaria.
            ' observacion and nombreCorto are always quoted instead.
            If String.IsNullOrEmpty(codigoDeBarras) Then
                .Append("  , NULL")
            Else
                .Append("  ,'" & TextoSql(codigoDeBarras) & "'")
            End If
            ' AppendFormat substitutes the "1" or "0" string at {0}. No number formatting applies,
            ' since the argument is already text.
            .AppendFormat(", {0}", GetStringFromBoolean(esServicio))
            .AppendFormat(", {0}", GetStringFromBoolean(publicarEnWeb))
            .Append(", '" & TextoSql(observacion) & "'")
            .AppendFormat(", {0}", GetStringFromBoolean(esCompuesto))
            .AppendFormat(", {0}", GetStringFromBoolean(descStockComp))
            .AppendFormat(", {0}", GetStringFromBoolean(esDeCompras))
            .AppendFormat(", {0}", GetStringFromBoolean(esDeVentas))
            .Append(", " & idMoneda.ToString)
            .AppendFormat(", {0}", GetStringFromBoolean(CodigoDeBarrasConPrecio))
            .AppendFormat(", {0}", GetStringFromBoolean(permiteModificarDescripcion))
            .AppendFormat(", {0}", GetStringFromBoolean(esAlquilable))
            If String.IsNullOrEmpty(EquipoMarca) Then
                .Append("  , NULL")
            Else
                .Append("  ,'" & TextoSql(EquipoMarca) & "'")
            End If
            If String.IsNullOrEmpty(EquipoModelo) Then
                .Append("  , NULL")
            Else
                .Append("  ,'" & TextoSql(EquipoModelo) & "'")
            End If
            If String.IsNullOrEmpty(caractSII) Then
                .Append("  , NULL")
            Else
                .Append("  ,'" & TextoSql(caractSII) & "'")
            End If
            If String.IsNullOrEmpty(numeroSerie) Then
                .Append("  , NULL")
            Else
                .Append("  ,'" & TextoSql(numeroSerie) & "'")
            End If
            ' A year of 0 is treated as "not given" and stored as NULL; any other value is written
            ' unquoted.
            If anio = 0 Then
                .Append("  , NULL")
            Else
                .Append("  ," & anio.ToString)
            End If
            .AppendFormat(", {0}", GetStringFromBoolean(pagaIngresosBrutos))
            .Append(", " & embalaje.ToString)
            .AppendLine(", " & kilos.ToString)
            ' IdFormula is written only for composite products; for any other product it is NULL
            ' whatever idFormula holds. On a composite product, idFormula is concatenated
            ' unquoted, so 0 is stored as 0.
            If esCompuesto Then
                .AppendLine("  ," & idFormula)
            Else
                .AppendLine("  ,NULL")
            End If

            If String.IsNullOrEmpty(idProductoMercosur) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & TextoSql(idProductoMercosur) & "'")
            End If
            If String.IsNullOrEmpty(idProductoSecretaria) Then
                .AppendLine("  , NULL")
            Else
                .AppendLine("  ,'" & TextoSql(idProductoSecretaria) & "'")
            End If
            .AppendLine("  ," & GetStringFromBoolean(publicarListaDePreciosClientes))
            .AppendLine("  ," & GetStringFromBoolean(facturacionCantidadNegativa))
            .AppendLine("  ," & GetStringFromBoolean(solicitaEnvase))
            .AppendLine("  ," & GetStringFromBoolean(alertaDeCaja))
            ' nombreCorto is always quoted, so Nothing or empty gives '' rather than NULL.
            .AppendLine("  ,'" & TextoSql(nombreCorto) & "'")
            .AppendLine("  ," & GetStringFromBoolean(esRetornable))
            ' These are the defaults for the 57 trailing columns, one per column in list order.
            ' For example, ActualizaPreciosSucursalesAsociadas receives 1, EsOferta receives 'NO',
            ' OrigenPorcImpInt receives 'NETO', and the last ten Calidad columns receive NULL.
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,''")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,1")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,''")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,0")
            .AppendLine("  ,'NO'")
            .AppendLine("  ,0")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,0")
            .AppendLine("  ,''")
            .AppendLine("  ,''")
            .AppendLine("  ,NULL")
            .AppendFormat("  ,NULL")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,0")
            .AppendLine("  ,'NETO'")
            .AppendLine("  ,0")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine("  ,NULL")
            .AppendLine(") ")

        End With

        Return stb.ToString

    End Function

    ''' <summary>
    ''' Returns an UPDATE that changes only NombreProducto for the given IdProducto; every other
    ''' column written by Productos_I keeps its stored value. It has no As clause, so the string is
    ''' returned as Object.
    ''' </summary>
    Public Function Productos_U(ByVal idProducto As String, ByVal nombreProducto As String)
        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("UPDATE Productos ")
            .AppendLine("   SET NombreProducto = '" & TextoSql(nombreProducto) & "'")
            .AppendFormat(" WHERE IdProducto = '{0}'", TextoSql(idProducto))

        End With

        Return stb.ToString
    End Function
    ''' <summary>
    ''' Returns an INSERT that creates a product's row for one branch, holding prices, stock, stock
    ''' limits, the acting user and the current timestamp. The row is keyed by idProducto and
    ''' idSucursal, which ProductosSucursales_U uses to find it later.
    ''' </summary>
    Public Function ProductosSucursales_I(ByVal idProducto As String, _
                                          ByVal idSucursal As Integer, _
                                          ByVal precioFabrica As Double, _
                                          ByVal precioCosto As Double, _
                                          ByVal precioVenta As Double, _
                                          ByVal stock As Double, _
                                          ByVal puntoDePedido As Double, _
                                          ByVal stockMinimo As Double, _
                                          ByVal stockMaximo As Double, _
                                          ByVal usuario As String) As String
        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("INSERT INTO ProductosSucursales")
            .AppendLine("   (IdProducto, ")
            .AppendLine("   IdSucursal, ")
            .AppendLine("   PrecioFabrica, ")
            .AppendLine("   PrecioCosto, ")
            .AppendLine("   Stock, ")
            .AppendLine("   StockInicial, ")
            .AppendLine("   PuntoDePedido, ")
            .AppendLine("   StockMinimo, ")
            .AppendLine("   StockMaximo, ")
            .AppendLine("   Usuario, ")
            .AppendLine("   FechaActualizacion, ")
            .AppendLine("   StockReservado, ")
            .AppendLine("   StockDefectuoso, ")
            .AppendLine("   StockFuturo, ")
            .AppendLine("   StockFuturoReservado ")
            .AppendLine("   ) ")
            .AppendLine("   VALUES(")
            .AppendLine("   '" & TextoSql(idProducto) & "'")
            .AppendLine("   ," & idSucursal.ToString)
            .AppendLine("   ," & precioFabrica.ToString)
            .AppendLine("   ," & precioCosto.ToString)
            ' The same stock figure fills both Stock and StockInicial, so the opening stock
            ' recorded for the branch equals the stock at creation. For example, stock 12 writes
            ' 12 to both columns.
            .AppendLine("   ," & stock.ToString)
            .AppendLine("   ," & stock.ToString)
            .AppendLine("   ," & puntoDePedido.ToString)
            .AppendLine("   ," & stockMinimo.ToString)
            .AppendLine("   ," & stockMaximo.ToString)
            .AppendLine("   ,'" & TextoSql(usuario) & "'")
            ' Date.Now is read when the text is built, not when the statement runs. It keeps its
            ' time because True is passed, and it comes from the clock of the machine building the
            ' SQL.
            .AppendLine("   ,'" & ObtenerFecha(Date.Now, True) & "'")
            ' StockReservado, StockDefectuoso, StockFuturo and StockFuturoReservado all start at
            ' 0.
            .AppendLine("   ,0")
            .AppendLine("   ,0")
            .AppendLine("   ,0")
            .AppendLine("   ,0")
            .AppendLine("   )")

        End With

        Return stb.ToString

    End Function
    ''' <summary>
    ''' Returns an UPDATE of the prices, stock and limits for one product at one branch, and
    ''' re-stamps the user and timestamp. StockInicial is not touched, so the opening figure set by
    ''' the insert survives later stock changes.
    ''' </summary>
    Public Function ProductosSucursales_U(ByVal idProducto As String, _
                                          ByVal idSucursal As Integer, _
                                          ByVal precioFabrica As Double, _
                                          ByVal precioCosto As Double, _
                                          ByVal precioVenta As Double, _
                                          ByVal stock As Double, _
                                          ByVal puntoDePedido As Double, _
                                          ByVal stockMinimo As Double, _
                                          ByVal stockMaximo As Double, _
                                          ByVal usuario As String) As String
        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("UPDATE ProductosSucursales SET ")
            .AppendLine("   PrecioFabrica = " & precioFabrica.ToString)
            .AppendLine("   ,PrecioCosto = " & precioCosto.ToString)
            .AppendLine("   ,Stock = " & stock.ToString)
            .AppendLine("   ,PuntoDePedido = " & puntoDePedido.ToString)
            .AppendLine("   ,StockMinimo = " & stockMinimo.ToString)
            .AppendLine("   ,StockMaximo = " & stockMaximo.ToString)
            .AppendLine("   ,Usuario = '" & TextoSql(usuario) & "'")
            .AppendLine("   ,FechaActualizacion = '" & ObtenerFecha(Date.Now, True) & "'")
            .AppendLine(" WHERE IdProducto = '" & TextoSql(idProducto) & "'")
            .AppendLine("   AND IdSucursal = " & idSucursal)
        End With

        Return stb.ToString

    End Function

    ''' <summary>
    ''' Returns an INSERT for one product price in one branch and price list, with a caller-supplied
    ''' update time that keeps its time of day. AppendFormat runs the Decimal precioVenta through
    ''' composite formatting, which uses the current culture for the decimal separator. The pieces
    ''' have no line breaks; each begins with spaces or a comma, which keeps the tokens apart.
    ''' </summary>
    Public Function ProductosSucursalesPrecios_I(idProducto As String,
                                                 idSucursal As Integer,
                                                 idListaPrecios As Integer,
                                                 precioVenta As Decimal,
                                                 fechaActualizacion As Date,
                                                 usuario As String) As String

        Dim stb As New StringBuilder("")
        With stb
            .Append("INSERT INTO ProductosSucursalesPrecios")
            .Append("           (IdProducto")
            .Append("           ,IdSucursal")
            .Append("           ,IdListaPrecios")
            .Append("           ,PrecioVenta")
            .Append("           ,FechaActualizacion")
            .Append("           ,Usuario)")
            .Append("     VALUES (")
            .AppendFormat("           '{0}'", TextoSql(idProducto))
            .AppendFormat("           ,{0}", idSucursal)
            .AppendFormat("           ,{0}", idListaPrecios)
            .AppendFormat("           ,{0}", precioVenta)
            .AppendFormat("           ,'{0}'", ObtenerFecha(fechaActualizacion, True))
            .AppendFormat("           ,'{0}'", TextoSql(usuario))
            .Append(")")

        End With
        Return stb.ToString

    End Function

    ''' <summary>
    ''' Returns an UPDATE of the sale price, timestamp and user for the row matched by product,
    ''' branch and price list together. If no such row exists, the statement affects zero rows;
    ''' creating the row is done by ProductosSucursalesPrecios_I.
    ''' </summary>
    Public Function ProductosSucursalesPrecios_U(idProducto As String,
                                                 idSucursal As Integer,
                                                 idListaPrecios As Integer,
                                                 precioVenta As Decimal,
                                                 fechaActualizacion As Date,
                                                 usuario As String) As String

        Dim stb As New StringBuilder("")
        With stb
            .Append("UPDATE ProductosSucursalesPrecios")
            .Append("   SET ")
            .AppendFormat("      PrecioVenta = {0}", precioVenta)
            .AppendFormat("      ,FechaActualizacion = '{0}'", ObtenerFecha(fechaActualizacion, True))
            .AppendFormat("      ,Usuario = '{0}'", TextoSql(usuario))
            .AppendFormat(" WHERE IdProducto = '{0}'", TextoSql(idProducto))
            .AppendFormat("   AND IdSucursal = {0}", idSucursal)
            .AppendFormat("   AND IdListaPrecios = {0}", idListaPrecios)
        End With

        Return stb.ToString

    End Function

#End Region


#Region " Metodos para insertar / actulizar filas de auditoria"

#Region "Clientes"
    ''' <summary>
    ''' Returns an INSERT ... SELECT that copies every row of Clientes into AuditoriaClientes in one
    ''' statement, because there is no WHERE clause. Each copy is stamped with GETDATE(), operation
    ''' 'A' and user 'Admin'. The column lists in the INSERT and the SELECT are identical and must
    ''' stay so. A Clientes column that should be audited has to be added to both lists.
    ''' </summary>
    Public Function AuditoriasClientes_I() As String
        Dim stb As New StringBuilder("")
        With stb
            .Length = 0
            .AppendLine("INSERT INTO AuditoriaClientes")
            .AppendLine("     (FechaAuditoria")
            .AppendLine("     ,OperacionAuditoria")
            .AppendLine("     ,UsuarioAuditoria")
            .Append(",TipoDocumento, ")
            .Append("NroDocumento, ")
            .Append("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .Append("TipoDocumentoGarante, ")
            .Append("NroDocumentoGarante, ")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB")
            .AppendLine(")")
            ' GETDATE() is evaluated by the database server when the statement runs, so the audit
            ' time comes from the server's clock. ProductosSucursales_I, by contrast, uses the
            ' client-side Date.Now.
            .AppendLine("SELECT GETDATE() AS FechaAuditoria")
            .AppendLine("     ,'A' AS OperacionAuditoria")
            .AppendLine("     ,'Admin' AS UsuarioAuditoria")
            .Append(",TipoDocumento, ")
            .Append("NroDocumento, ")
            .Append("NombreCliente, ")
            .Append("NombreDeFantasia, ")
            .Append("Direccion, ")
            .Append("IdLocalidad, ")
            .Append("Telefono, ")
            .Append("FechaNacimiento, ")
            .Append("NroOperacion, ")
            .Append("CorreoElectronico, ")
            .Append("Celular, ")
            .Append("NombreTrabajo, ")
            .Append("DireccionTrabajo, ")
            .Append("TelefonoTrabajo, ")
            .Append("CorreoTrabajo, ")
            .Append("IdLocalidadTrabajo, ")
            .Append("FechaIngresoTrabajo, ")
            .Append("FechaAlta, ")
            .Append("SaldoPendiente, ")
            .Append("TipoDocumentoGarante, ")
            .Append("NroDocumentoGarante, ")
            .Append("IdCategoria,  ")
            .Append("IdCategoriaFiscal, ")
            .Append("Cuit, ")
            .Append("TipoDocVendedor, ")
            .Append("NroDocVendedor, ")
            .Append("Observacion, ")
            .Append("idListaPrecios, ")
            .Append("IdZonaGeografica, ")
            .Append("LimiteDeCredito, ")
            .Append("IdSucursalAsociada, ")
            .Append("DescuentoRecargoPorc, ")
            .Append("Activo, ")
            .Append("IdTipoComprobante, ")
            .Append("IdFormasPago, ")
            .Append("IdTransportista,")
            .Append("IngresosBrutos,")
            .Append("InscriptoIBStaFe,")
            .Append("LocalIB,")
            .Append("ConvMultilateralIB")
            .AppendLine(" FROM Clientes")
        End With
        Return stb.ToString
    End Function
#End Region

#End Region


#Region " Metodos de validacion"

    ''' <summary>
    ''' Checks an 11-digit CUIT by its check digit. The first ten digits are weighted
    ''' 5,4,3,2,7,6,5,4,3,2 and the last digit by 1, and the number is valid when the weighted sum
    ''' is a multiple of 11. Example: 20123456786 gives 10+0+3+4+21+24+25+24+21+16+6 = 154 = 14 ×
    ''' 11, so True. Ending in 5 instead gives 153, which is not divisible by 11, so False.
    ''' </summary>
    Public Function EsCuitValido(ByVal CUIT As String) As Boolean

        ' Only an exact length of 11 passes. Separators such as hyphens are not stripped, so
        ' formatted input is rejected. CUIT must not be Nothing, because Length is read first.
        If (CUIT.Length = 11) Then

        Else
            ' La longitud no es válida.
            Return False
        End If

        Dim resultado As Decimal = 0
        Dim digitos(10) As Integer

        ' Each character is tested alone with IsNumeric before any Integer.Parse runs. A
        ' non-numeric character therefore returns False instead of throwing a FormatException
        ' below.
        For x As Integer = 0 To 10
            If Not IsNumeric(CUIT.Substring(x, 1)) Then
                Return False
            End If
        Next

        ' Each character is parsed on its own, giving one integer from 0 to 9 per position; index
        ' 0 is the leftmost character.
        digitos(0) = Integer.Parse(CUIT.Substring(0, 1))
        digitos(1) = Integer.Parse(CUIT.Substring(1, 1))
        digitos(2) = Integer.Parse(CUIT.Substring(2, 1))
        digitos(3) = Integer.Parse(CUIT.Substring(3, 1))
        digitos(4) = Integer.Parse(CUIT.Substring(4, 1))
        digitos(5) = Integer.Parse(CUIT.Substring(5, 1))
        digitos(6) = Integer.Parse(CUIT.Substring(6, 1))
        digitos(7) = Integer.Parse(CUIT.Substring(7, 1))
        digitos(8) = Integer.Parse(CUIT.Substring(8, 1))
        digitos(9) = Integer.Parse(CUIT.Substring(9, 1))
        digitos(10) = Integer.Parse(CUIT.Substring(10, 1))

        ' The weights restart after the sixth digit: positions 0–5 use 5,4,3,2,7,6 and positions
        ' 6–9 use 5,4,3,2. The final check digit is counted once.
        resultado = digitos(0) * 5 + digitos(1) * 4 + digitos(2) * 3 + digitos(3) * 2 + digitos(4) * 7 + digitos(5) * 6
        resultado = resultado + (digitos(6) * 5) + (digitos(7) * 4) + (digitos(8) * 3) + (digitos(9) * 2) + (digitos(10) * 1)
        ' resultado is a Decimal, so dividing by 11 keeps the fraction. Comparing it with
        ' Int(resultado) is True exactly when the sum had no remainder. For example, 154 / 11 = 14
        ' equals Int(14), while 153 / 11 ≈ 13.909 differs from 13.
        resultado = resultado / 11

        Return resultado = Int(resultado)

    End Function
#End Region


#Region " Metodos auxiliares para generacion de cadenas "
    ''' <summary>
    ''' Formats a date as text in the pattern yyyyMMdd HH:mm:ss, with no separators in the date
    ''' part; callers wrap the result in quotes. With traerHoraReal True, the actual time is
    ''' appended in 24-hour form, since Hour runs 0 to 23. With False, the time is always 00:00:00
    ''' whatever fecha holds.
    ''' </summary>
    Private Function ObtenerFecha(ByVal fecha As Date, ByVal traerHoraReal As Boolean) As String
        Dim stb As New StringBuilder("")
        With stb
            ' The fixed-width formats "0000" and "00" pad with leading zeros, so every result is
            ' 17 characters long; for example, month 3 becomes 03.
            .Append(fecha.Year.ToString("0000"))
            .Append(fecha.Month.ToString("00"))
            .Append(fecha.Day.ToString("00"))

            If traerHoraReal Then
                .Append(" ")
                .Append(fecha.Hour.ToString("00"))
                .Append(":")
                .Append(fecha.Minute.ToString("00"))
                .Append(":")
                .Append(fecha.Second.ToString("00"))
            Else
                .Append(" 00:00:00")
            End If

        End With
        Return stb.ToString
    End Function

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling each single quote; for example,
    ''' it's becomes it''s. Callers add the surrounding quotes. Nothing is returned as the empty
    ''' string, so a missing value ends up as '' in the SQL, never NULL. Builders that want NULL
    ''' test for Nothing or empty before calling.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then
            Return String.Empty
        End If
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the bare digit 1 or 0 for use as an unquoted SQL literal. Callers insert it without
    ''' quotes, unlike the quoted 'True'/'False' that Boolean.ToString produces elsewhere in this
    ''' module.
    ''' </summary>
    Public Function GetStringFromBoolean(valor As Boolean) As String
        If valor Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

#End Region

End Module
