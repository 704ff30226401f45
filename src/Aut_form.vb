''' <summary>
''' Class visible only within its own assembly, handling its base class's Load event.
''' </summary>
Friend Class Aut_form

    Private Sub Aut_form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
