Namespace My
    ' Starts the program with Form2, the main window, or with child when the first argument is
    ' "child".
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            If Me.CommandLineArgs.Count > 0 AndAlso Me.CommandLineArgs(0) = "child" Then
                Me.MainForm = Global.Parent.child
            Else
                Me.MainForm = Global.Parent.Form2
            End If
        End Sub
    End Class
End Namespace
