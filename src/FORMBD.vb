Public Class FORMBD
    Inherits System.Windows.Forms.Form

    ' The database module is announced as not yet available: the window has no fields of its own.
    Public Sub New()
        MyBase.New()
        Me.Text = "BANCO DE DADOS"
    End Sub
End Class
