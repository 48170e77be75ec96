Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the plug-in's command as AutoCAD does and, as the user would, answers each window it opens.
Public Module Dialog
    Public Const MEMREG As String = "Software\Valnero\MEMORIALINCRA"
    Public Messages As New List(Of String)   ' the message boxes shown, in order
    Public Windows As New List(Of String)    ' the other windows shown
    Public FileToPick As String              ' typed into a file dialog; Nothing cancels it
    Public Answer As String                  ' the button pressed on a message box
    Public LeftOpen As Boolean               ' the dialog was still open after the test's action

    ' A fresh MEMREG key holding the given name/value pairs, as the caller leaves it.
    Public Sub Reset(ParamArray values() As Object)
        Registry.CurrentUser.DeleteSubKeyTree(MEMREG, False)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(MEMREG)
            For i As Integer = 0 To values.Length - 1 Step 2
                k.SetValue(CStr(values(i)), values(i + 1))
            Next
        End Using
        Messages.Clear() : Windows.Clear()
        FileToPick = Nothing : Answer = "Yes" : LeftOpen = False
    End Sub

    ' A surveyed 100 m square near E 300000, N 7400000 (meridian 45 W, south), clockwise, as the
    ' host leaves it in packed "X20n" records, with the required fields filled.
    Public Function Survey(ParamArray extra() As Object) As Object()
        Dim e() As String = {"300000", "300000", "300100", "300100", "300000"}
        Dim n() As String = {"7400000", "7400100", "7400100", "7400000", "7400000"}
        Dim v As New List(Of Object) From {"X00", "*", "X20", 5, "X01", "ABC", "X02", "Fazenda Boa Vista",
            "X03", "Jose da Silva", "X04", "Campinas", "X05", "SP", "X06", "Gleba 1", "X07", "12345", "X11", "45", "X15", "S"}
        For i As Integer = 0 To 4
            Dim f(32) As String
            For j As Integer = 0 To 31 : f(j) = "" : Next
            f(0) = CStr(i Mod 4 + 1) : f(1) = "ABC-M-000" & (i Mod 4 + 1) : f(2) = If(i = 0, "0", "100.004")
            f(6) = e(i) : f(7) = n(i) : f(9) = "Estrada " & i : f(32) = "*"
            v.Add("X20" & i) : v.Add(String.Join(";", f))
        Next
        v.AddRange(extra)
        Return v.ToArray()
    End Function

    Public Function Value(ByVal name As String) As Object
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(MEMREG)
            Return k.GetValue(name)
        End Using
    End Function

    ' Runs the command MEMORIALINCRA; act is done on the open dialog, which is then closed if
    ' act left it open.
    Public Sub Run(Optional ByVal act As Action(Of FormMEMORIALINCRA) = Nothing)
        Dim failure As Exception = Nothing
        Dim seen As New HashSet(Of Form)
        Dim ticks As Integer = 0
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ticks += 1
                If Application.OpenForms.Count = 0 Then Return
                Dim f As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                ' Without an action the dialog is expected to close by itself.
                If act Is Nothing AndAlso TypeOf f Is FormMEMORIALINCRA AndAlso ticks > 60 Then
                    LeftOpen = True
                    f.Close()
                End If
                If Not seen.Add(f) Then Return
                If TypeOf f Is FormMEMORIALINCRA Then
                    If act Is Nothing Then Return
                    f.BeginInvoke(New MethodInvoker(
                        Sub()
                            Try
                                act(CType(f, FormMEMORIALINCRA))
                            Catch ex As Exception
                                failure = ex
                            End Try
                            LeftOpen = f.Visible
                            If f.Visible Then f.Close()
                        End Sub))
                ElseIf f.GetType().Name = "MessageBoxForm" Then
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    Click(f, Answer, "OK")
                ElseIf f.GetType().Name = "DialogForm" Then
                    If FileToPick Is Nothing Then
                        Click(f, "Cancel")
                    Else
                        f.Controls.OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = FileToPick
                        Click(f, "Open", "Save")
                    End If
                Else
                    Windows.Add(f.Text)
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                End If
            End Sub
        Dim onError As ThreadExceptionEventHandler = Sub(s, e) failure = e.Exception
        AddHandler Application.ThreadException, onError
        timer.Start()
        Try
            Call New CMDMEMORIALINCRA().MEMORIALINCRA()
        Finally
            timer.Dispose()
            For Each f As Form In seen
                f.Dispose()
            Next
            RemoveHandler Application.ThreadException, onError
        End Try
        If failure IsNot Nothing Then Throw New Exception("The dialog failed: " & failure.Message, failure)
    End Sub

    Private Sub Click(ByVal f As Form, ParamArray captions() As String)
        Dim b As Button = f.Controls.OfType(Of Button)().First(Function(x) captions.Contains(x.Text))
        f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
    End Sub
End Module
