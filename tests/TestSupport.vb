' Tests share the program's static state (galleries, the owner form), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A new main window, the program's own My.Forms.MainForm, with application data in a new
    ''' temporary folder (Mono reads it from XDG_CONFIG_HOME).
    ''' </summary>
    Friend Function FreshMainForm() As MainForm
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", NewFolder())
        Global.Options.My.MyProject.Forms.MainForm = Nothing
        Return Global.Options.My.MyProject.Forms.MainForm
    End Function

    Friend Function WriteIni(ParamArray lines As String()) As String
        Dim file As String = Path.Combine(NewFolder(), "import.ini")
        System.IO.File.WriteAllLines(file, lines)
        Return file
    End Function

End Module
