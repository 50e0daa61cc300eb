Imports System.Reflection

''' <summary>
''' Answers, in order, the modal dialogs that an action of the form opens (message boxes, InputBox,
''' the folder dialog), as a user would with the given button, and keeps what each one showed: the
''' message of a message box, the text in the box of an InputBox.
''' </summary>
Friend Class Dialogos
    Private ReadOnly _respuestas As New Queue(Of Action(Of Form))
    Public ReadOnly Mensajes As New List(Of String)

    Public Sub New(ParamArray respuestas() As Action(Of Form))
        For Each r In respuestas
            _respuestas.Enqueue(r)
        Next
    End Sub

    ''' <summary>Presses the button with this text, after typing the text given into the dialog's box.</summary>
    Public Shared Function Pulsar(boton As String, Optional escribir As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   If escribir IsNot Nothing Then Controles(f).OfType(Of TextBox)().First().Text = escribir
                   Controles(f).OfType(Of Button)().First(Function(b) b.Text = boton).PerformClick()
               End Sub
    End Function

    Public Sub Ejecutar(accion As Action)
        Dim atendidos As New HashSet(Of Form)
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    If f.Modal AndAlso f.Visible AndAlso atendidos.Add(f) Then
                        Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If texto IsNot Nothing Then
                            Mensajes.Add(CStr(texto.GetValue(f)))
                        ElseIf Controles(f).OfType(Of TextBox)().Any() Then
                            Mensajes.Add(Controles(f).OfType(Of TextBox)().First().Text)
                        End If
                        If _respuestas.Count = 0 Then
                            f.DialogResult = DialogResult.Cancel
                        Else
                            _respuestas.Dequeue()(f)
                        End If
                    End If
                Next
            End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
        Assert.Empty(_respuestas)
    End Sub

    Private Shared Function Controles(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(h) {h}.Concat(Controles(h)))
    End Function
End Class
