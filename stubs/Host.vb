' Stand-in for AutoCAD, the host's part: "acad PLUGIN.dll COMMAND" loads the plug-in as NETLOAD
' does and runs the command named after it, as AutoCAD's command line does.

Namespace Autodesk.AutoCAD.ApplicationServices

    Module Host
        Sub Main(ByVal args As String())
            Dim plugin As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(args(0))
            For Each t As Type In plugin.GetTypes()
                For Each m As System.Reflection.MethodInfo In t.GetMethods()
                    Dim cmd As Runtime.CommandMethodAttribute = CType(Attribute.GetCustomAttribute(m, GetType(Runtime.CommandMethodAttribute)), Runtime.CommandMethodAttribute)
                    If cmd IsNot Nothing AndAlso String.Equals(cmd.GlobalName, args(1), StringComparison.OrdinalIgnoreCase) Then
                        m.Invoke(If(m.IsStatic, Nothing, Activator.CreateInstance(t)), Nothing)
                        Return
                    End If
                Next
            Next
            Console.Error.WriteLine("Comando desconhecido: " & args(1))
            Environment.ExitCode = 1
        End Sub
    End Module

End Namespace
