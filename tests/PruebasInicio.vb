<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PruebasInicio

    <Fact>
    Public Sub ElProgramaAbreLaVentanaPrincipalYCierraLaPresentacion()
        ' Runs the real startup of the application, splash screen included, on this thread until
        ' the main window closes.
        Dim app As New RJ_Migrador.My.MyApplication()
        Dim titulo As String = Nothing
        Dim presentacion As SplashScreen1 = Nothing
        ' On idle, once the main window is visible, this keeps its title and the splash form, then
        ' closes the window so Run returns. Checking titulo stops a second capture.
        Dim alEsperar As EventHandler =
            Sub(s, e)
                Dim principal = app.OpenForms.OfType(Of Migrador)().FirstOrDefault()
                If principal IsNot Nothing AndAlso principal.Visible AndAlso titulo Is Nothing Then
                    titulo = principal.Text
                    presentacion = RJ_Migrador.My.MyProject.Forms.m_SplashScreen1
                    principal.Close()
                End If
            End Sub
        ' es-AR uses a comma as its decimal separator, so the check below shows that startup sets
        ' its own number format.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-AR")
        AddHandler Application.Idle, alEsperar
        Try
            app.Run(New String() {})
        Finally
            RemoveHandler Application.Idle, alEsperar
        End Try

        Dim version As String = GetType(Migrador).Assembly.GetName().Version.ToString()
        Assert.Equal("Comercial Ejemplo - Migrador de Articulos (SIGA 19.12.20.1) - Version: " & version, titulo)
        Assert.Equal(".", Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        Assert.Equal("dd/MM/yyyy", Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern)
        Assert.NotNull(presentacion)
        Assert.True(presentacion.IsDisposed)
    End Sub

End Class
