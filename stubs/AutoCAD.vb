' Stand-in for AutoCAD, which is not rebuilt here: only the members that the plug-in
' MEMORIALINCRA calls, doing the plainest work that lets its code run.

Namespace Autodesk.AutoCAD.Runtime

    ' Marks the method that the host runs when the user types the command's name.
    <AttributeUsage(AttributeTargets.Method)>
    Public Class CommandMethodAttribute
        Inherits Attribute

        Public ReadOnly Property GlobalName As String

        Public Sub New(ByVal globalName As String)
            Me.GlobalName = globalName
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.EditorInput

    Public Class Editor
        ' AutoCAD's command line: here, standard output.
        Public Sub WriteMessage(ByVal message As String)
            Console.Write(message)
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public Class Document
        Public ReadOnly Property Editor As New Global.Autodesk.AutoCAD.EditorInput.Editor
    End Class

    Public Class DocumentCollection
        ' The stand-in always has one drawing open.
        Public ReadOnly Property MdiActiveDocument As New Document
    End Class

    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As New DocumentCollection

        Public Shared Function ShowModalDialog(ByVal formToShow As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
            Return formToShow.ShowDialog()
        End Function
    End Class

End Namespace
