<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a fresh drive C: as the start script lays it out: the working folder, where a
''' Windows path is the file of that exact name; SYSTEMROOT and PROGRAMDATA; an empty registry.
''' </summary>
Public MustInherit Class FreshDrive
    Implements IDisposable

    Public Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly WorkingFolder As String = Path.Combine(Path.GetTempPath(), "ElvaDex.Tests", Guid.NewGuid().ToString("N"))
    Private ReadOnly started As New List(Of Process)

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "ElvaDex.Tests", "registry"))
    End Sub

    Protected Sub New()
        Directory.CreateDirectory(WorkingFolder)
        Environment.CurrentDirectory = WorkingFolder
        Environment.SetEnvironmentVariable("SYSTEMROOT", "C:\Windows")
        Environment.SetEnvironmentVariable("PROGRAMDATA", "C:\ProgramData")
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("System", False)
    End Sub

    Public Shared Sub Queues(ParamArray names() As String)
        File.WriteAllLines("queues.txt", names)
    End Sub

    Public Shared Sub Create(ByVal name As String, Optional ByVal text As String = "")
        File.WriteAllText(name, text)
    End Sub

    ''' <summary>A driver file of the model, listed in drivers.txt for RUNDLL32 /dd.</summary>
    Public Shared Sub Driver(ByVal model As String, ByVal name As String)
        Create(name)
        File.AppendAllText("drivers.txt", model & "|" & name & vbLf)
    End Sub

    ''' <summary>A data folder with a file in it.</summary>
    Public Shared Sub DataFolder(ByVal name As String)
        Directory.CreateDirectory(name)
        Create(Path.Combine(name, "settings.ini"))
    End Sub

    Public Shared Sub Key(ByVal name As String, Optional ByVal mfg As String = Nothing)
        Using created = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("System\ControlSet001\Enum\USBPrint\" & name)
            If mfg IsNot Nothing Then created.SetValue("mfg", mfg)
        End Using
    End Sub

    Public Shared Function Exists(ByVal name As String) As Boolean
        Return File.Exists(name) OrElse Directory.Exists(name)
    End Function

    ''' <summary>Starts a program that is ended with the test.</summary>
    Public Function Start(ByVal program As String, ByVal arguments As String) As Process
        started.Add(Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False}))
        Return started.Last()
    End Function

    ''' <summary>A copy of a small program running under the name of a printing application.</summary>
    Public Function Running(ByVal name As String) As Process
        File.Copy("/bin/sleep", Path.Combine(WorkingFolder, name))
        Return Start(Path.Combine(WorkingFolder, name), "60")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each program In started
            If Not program.HasExited Then program.Kill()
            program.WaitForExit()
        Next
        Directory.Delete(WorkingFolder, True)
    End Sub
End Class
