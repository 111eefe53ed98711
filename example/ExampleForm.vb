' A form with two NumberInput boxes and a Label that shows both values without separators.
Public Class ExampleForm
    Inherits Form

    Private WithEvents First As New NumberInput()
    Private WithEvents Second As New NumberInput() With {.UseFloatInput = True, .Top = 30}
    Private ReadOnly Values As New Label() With {.Top = 60, .AutoSize = True}

    Public Sub New()
        Controls.AddRange({First, Second, Values})
    End Sub

    Private Sub ShowValues(ByVal sender As Object, ByVal e As EventArgs) Handles First.TextChanged, Second.TextChanged
        Values.Text = First.TextNoComma & "  " & Second.TextNoComma
    End Sub

    Public Shared Sub Main()
        Application.Run(New ExampleForm())
    End Sub
End Class
