''' <summary>
''' Sets the form's window icon from the favicon bitmap resource when the form loads.
''' </summary>
Public Class MainForm
    Inherits Form

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Icon = Icon.FromHandle(My.Resources.favicon.GetHicon())
    End Sub
End Class
