' Stands in for Process.Start(document or address), which Mono 6.6 and later (Debian's 6.8 among
' them) no longer hands to the desktop: it throws Win32Exception "Access denied" for a file and
' "Cannot find the specified file" for an address. On Unix the target goes to xdg-open, the
' desktop's opener, with the program's "\" turned to "/" for a local file and "http://" put
' before an address written from "www."; elsewhere Process.Start is called as before.
' Compiled into A3C (src/A3C.vbproj); the program's links and Help > Help call it.
Module Mod_ShellStart

    Public Sub StartWithSystem(ByVal Target As String)
        If Environment.OSVersion.Platform <> PlatformID.Unix Then
            Process.Start(Target)
            Exit Sub
        End If
        If IO.File.Exists(Target.Replace("\", "/")) Then Target = Target.Replace("\", "/")
        If Target.StartsWith("www.") Then Target = "http://" & Target
        Process.Start(New ProcessStartInfo("xdg-open", """" & Target & """") With {.UseShellExecute = False})
    End Sub

End Module
