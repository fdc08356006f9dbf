' A stand-in for the update installer: when run, it records that it ran in installer.log of the
' stand-ins' state folder ($BRITEVAN_STUB_STATE, else $HOME/.britevan-stubs).
Module Installer
    Sub Main(args As String())
        Dim dir As String = Environment.GetEnvironmentVariable("BRITEVAN_STUB_STATE")
        If String.IsNullOrEmpty(dir) Then dir = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".britevan-stubs")
        IO.Directory.CreateDirectory(dir)
        IO.File.AppendAllText(IO.Path.Combine(dir, "installer.log"), "ran " & Reflection.Assembly.GetEntryAssembly().Location & " " & String.Join(" ", args) & vbLf)
    End Sub
End Module
