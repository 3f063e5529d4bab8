''' <summary>
''' Splash form that closes itself when tmrShowForm ticks.
''' </summary>
Public Class frmSplash

    Private Sub tmrShowForm_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrShowForm.Tick
        Close()
    End Sub

End Class
