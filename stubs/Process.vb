' Stand-in for System.Diagnostics.Process.Start(url): Mono 6.8 does not hand an address on to the
' desktop, so this hands it to xdg-open (Debian's xdg-utils), as the Windows shell hands it to the
' default browser. Compiled into WURv5Checker off Windows only (src/WURv5Checker.vbproj).
Friend Class Process

    Public Shared Sub Start(ByVal url As String)
        System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False})
    End Sub
End Class
