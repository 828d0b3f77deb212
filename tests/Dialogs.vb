<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers each modal form that opens while it lives (file dialogs, MsgBox, InputBox) as a user
''' would: types InputText into a text box, then presses the default button, or the cancel button
''' when Yes is False. The captions of the forms it answered are kept in order.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Captions As New List(Of String)
    Public InputText As String = ""
    Public Yes As Boolean = True
    Private ReadOnly Answered As New HashSet(Of Form)
    Private WithEvents Timer1 As New Timer With {.Interval = 100}

    Sub New()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Modal AndAlso f.AcceptButton IsNot Nothing AndAlso Answered.Add(f) Then
                Captions.Add(f.Text)
                For Each c As Control In f.Controls
                    If TypeOf c Is TextBox Then c.Text = InputText
                Next
                Dim b As IButtonControl = If(Yes, f.AcceptButton, f.CancelButton)
                ' Clicked after this tick returns, so that a dialog it opens is answered too.
                f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
        Timer1.Dispose()
    End Sub

End Class
