Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        ''' <summary>The main form is the one named by the first command-line argument, Form2 by default.</summary>
        Protected Overrides Sub OnCreateMainForm()
            Dim name As String = If(CommandLineArgs.Count > 0, CommandLineArgs(0), "Form2")
            Me.MainForm = CType(Activator.CreateInstance(GetType(MyApplication).Assembly.GetType("essaiTrend." & name, True)), Form)
        End Sub
    End Class
End Namespace
