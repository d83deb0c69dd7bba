' The report tests share ElriDor's global and a window, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ElriDor's shared global (its settings and number formats) that the report code reads. Its
''' settings live in %PROGRAMDATA%\BrisaLin\, which must exist and hold a file.
''' </summary>
Public Class GlobalFixture
    Public ReadOnly Glob As ElriDor.ClsGlobal

    Public Sub New()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "CalroMexTests" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "BrisaLin"))
        IO.File.WriteAllText(IO.Path.Combine(folder, "BrisaLin", "Error.txt"), "")
        ' Only while the global loads its settings, so that the other test assemblies keep theirs.
        Dim previous As String = Environment.GetEnvironmentVariable("PROGRAMDATA")
        Environment.SetEnvironmentVariable("PROGRAMDATA", folder)
        Glob = New ElriDor.ClsGlobal
        Environment.SetEnvironmentVariable("PROGRAMDATA", previous)
    End Sub
End Class
