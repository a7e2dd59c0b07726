''' <summary>
''' Handles the base Load event with an empty handler that does nothing.
''' </summary>
Public Class AddComm

    Private Sub AddComm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
