''' <summary>
''' Styles the main window when it loads, passing "GExtractor" as its title.
''' </summary>
Public Class FrmMain
    Inherits Form

    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AplicarEstiloGlobal(Me, "GExtractor")
    End Sub

End Class
