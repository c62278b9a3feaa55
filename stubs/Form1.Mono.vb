' Stand-in for what Windows Forms on Windows does with a form that its Load event closes: it stops
' creating the form. Mono goes on and fails on the window that Close destroyed. Compiled into
' WURv5Checker off Windows only (src/WURv5Checker.vbproj).
Partial Class Form1

    Protected Overrides Sub OnCreateControl()
        If Not IsDisposed Then MyBase.OnCreateControl()
    End Sub
End Class
