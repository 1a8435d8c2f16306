''' <summary>One test a job, each through the program as its user runs it.</summary>
Public Class JobTests
    Inherits FreshDrive

    ''' <summary>
    ''' Starting the program means getting past the opening notice, which Program's constructor
    ''' answers, before the main window is found. On an empty drive none of the model boxes may come
    ''' up enabled.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheNoticeThenTheMainWindowWithItsTenBoxesDisabled()
        Using program As New Program
            ' The count runs on the window's own thread through Invoke, because the controls
            ' belong to the program's UI thread. CInt unboxes the Object that Invoke returns.
            Assert.Equal(10, CInt(program.Main.Invoke(Function() Program.Find(Of GroupBox)(program.Main, "GroupBox1").Controls.OfType(Of CheckBox).Count())))
            Assert.Empty(program.Enabled())
        End Using
    End Sub

    <Fact>
    Public Sub FindDriversEnablesJustTheModelsPresent()
        ' Each kind of evidence appears once: queue names, an INF whose text names a model, a
        ' driver file, a data folder, and a registry key with a maker value. The Office queue and
        ' the generic INF name no model, so exactly six boxes come on.
        Queues("Office Laser", "Disc Publisher SE (USB)", "Disc Publisher")
        Create("C:\Windows\inf\oem2.inf", "Generic printer")
        Create("C:\Windows\inf\oem12.inf", "[Models]" & vbCrLf & """Color Label 810"" = Install")
        Create("C:\Windows\System32\spool\drivers\w32x86\3\pt_400_u.dll")
        DataFolder("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher PRO")
        Key("Torlafen_Technology_Inc.CD_Color_Printer_6", "Torlafen")
        Using program As New Program
            program.FindDrivers()
            ' Enabled sorts ordinally, so the expected array follows name order, not the order the
            ' evidence was laid down above.
            Assert.Equal({"chkBravo", "chkBravoPro", "chkBravoSE", "chkLX400", "chkLX810", "chkSignatureZ6"}, program.Enabled())
        End Using
    End Sub

    <Fact>
    Public Sub RemoveDriverFilesRemovesJustTheTickedModels()
        ' A numbered copy of a queue name and a "(USB)" one belong to the same model. Once
        ' chkBravoSE and chkLX810 are removed, only the 400 model's queue is left.
        Queues("Disc Publisher SE", "Color Label 810 #2", "Disc Publisher SE (USB)", "Color Label 400")
        Create("C:\Windows\inf\oem3.inf", "Disc Publisher SE")
        Create("C:\Windows\inf\oem3.pnf")
        Create("C:\Windows\inf\oem7.inf", "Color Label 810")
        Create("C:\Windows\inf\oem7.pnf")
        Create("C:\Windows\inf\oem9.inf", "Color Label 400")
        Driver("Disc Publisher SE", "C:\Windows\system32\spool\drivers\w32x86\3\PTDPse_d.dll")
        Driver("Color Label 810", "C:\Windows\System32\spool\drivers\w32x86\3\pt_810_u.dll")
        Driver("Color Label 400", "C:\Windows\System32\spool\drivers\w32x86\3\pt_400_u.dll")
        DataFolder("C:\ProgramData\PTI\Drivers\Disc Publisher SE\")
        DataFolder("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810")
        DataFolder("C:\Windows\system32\spool\drivers\w32x86\pticolor_label_400da7f")
        Using program As New Program
            program.FindDrivers()
            program.Tick("chkBravoSE", "chkLX810")
            program.RemoveDriverFiles()
            Program.Answer("Completed")
            ' Every Windows path here is a plain file name in the working folder, so listing "."
            ' shows what survived. Only the 400 model's DLL, INF and folder remain, plus the two
            ' lists. Both INFs of the removed models go, along with their PNF files.
            Assert.Equal({"C:\Windows\System32\spool\drivers\w32x86\3\pt_400_u.dll", "C:\Windows\inf\oem9.inf", "C:\Windows\system32\spool\drivers\w32x86\pticolor_label_400da7f", "drivers.txt", "queues.txt"},
                         Directory.GetFileSystemEntries(".").Select(AddressOf Path.GetFileName).OrderBy(Function(name) name, StringComparer.Ordinal))
            Assert.Equal({"Color Label 400"}, File.ReadAllLines("queues.txt"))
            ' The driver list is rewritten too, keeping only the lines of models that were not
            ' removed.
            Assert.Equal({"Color Label 400|C:\Windows\System32\spool\drivers\w32x86\3\pt_400_u.dll"}, File.ReadAllLines("drivers.txt"))
            ' After a completed removal every box is disabled again, even chkLX400, whose evidence
            ' is still on the drive.
            Assert.Empty(program.Enabled())
        End Using
    End Sub

    <Fact>
    Public Sub RemoveDriverFilesWhileAPrintingProgramRunsListsItAndRemovesNothing()
        Queues("Disc Publisher SE")
        ' A copy of sleep named after a printing application must stop the removal. The warning
        ' lists that process, and queues.txt stays untouched.
        Running("PTBurn")
        Using program As New Program
            program.FindDrivers()
            program.Tick("chkBravoSE")
            program.RemoveDriverFiles()
            Dim warning = Program.WaitForm("Warning!")
            ' The list box's items are read on the warning's own thread and copied into an array
            ' so they can be compared here.
            Assert.Equal({"PTBurn"}, warning.Invoke(Function() Program.Find(Of ListBox)(warning, "lstProcesses").Items.Cast(Of Object).ToArray()))
            Assert.Equal({"Disc Publisher SE"}, File.ReadAllLines("queues.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveDriverFilesWithNothingTickedAsksForAPrinter()
        Queues("Disc Publisher SE")
        Using program As New Program
            program.FindDrivers()
            program.RemoveDriverFiles()
            ' With nothing ticked, the program prompts instead of removing. The box the scan
            ' enabled stays enabled, so the prompt keeps the scan's state.
            Program.Answer("Please select a printer to remove")
            Assert.Equal({"chkBravoSE"}, program.Enabled())
            Assert.Equal({"Disc Publisher SE"}, File.ReadAllLines("queues.txt"))
        End Using
    End Sub

    ''' <summary>
    ''' No scan and no tick happen here, yet the warning about nicese4 shows rather than the prompt
    ''' to select a printer. Its OK must end Sub Main and dispose both windows.
    ''' </summary>
    <Fact>
    Public Sub WarningOkClosesBothWindowsAndEndsTheProgram()
        Running("nicese4")
        Using program As New Program
            program.RemoveDriverFiles()
            Dim warning = Program.WaitForm("Warning!")
            Program.Click(warning, "OK")
            ' Ended waits up to ten seconds on the UI thread, so a program that stays open fails
            ' here instead of hanging the run.
            Assert.True(program.Ended())
            Assert.True(warning.IsDisposed AndAlso program.Main.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' The program starts through the start script in a process of its own, given the working
        ' folder. This way the keys go to real X windows, not through Invoke.
        Dim started = Start(Path.Combine(Repo, "stubs", "start"), WorkingFolder)
        ' Keys sent to each window of that title, not typed: a typed key whose window closes before its
        ' release stays held down for the tests after this one. They go again till the program ends,
        ' as a key that comes before its window is ready for it is lost.
        For tries = 1 To 20
            ' Return answers the notice, and alt+x on the main window is the exit key under test.
            ' Each xdotool run gets up to ten seconds.
            Start("xdotool", "search --onlyvisible --name ^Notice$ key --window %@ Return").WaitForExit(10000)
            Start("xdotool", "search --onlyvisible --name ""Torlafen Driver Remover"" key --window %@ alt+x").WaitForExit(10000)
            ' A round ends the loop once the program exits within a second of it; after twenty
            ' rounds without exit, the assertion below fails.
            If started.WaitForExit(1000) Then Exit For
        Next
        Assert.True(started.HasExited)
    End Sub
End Class
