''' <summary>The rules that Find Drivers and Remove Driver Files rest on.</summary>
Public Class RuleTests
    Inherits FreshDrive

    ''' <summary>
    ''' Each call starts and closes a program of its own, so one test can scan the drive several
    ''' times as it changes it.
    ''' </summary>
    Private Shared Function Found() As String()
        Using program As New Program
            program.FindDrivers()
            Return program.Enabled()
        End Using
    End Function

    <Fact>
    Public Sub XrAndXrpAreToldApartInQueueNamesAndInfLines()
        Queues("Disc Publisher XRP")
        Create("C:\Windows\inf\oem1.inf", "Disc Publisher XRP")
        Assert.Equal({"chkBravoXRP"}, Found())
        ' The queue list and the INF are overwritten before the second scan. An XR name must not
        ' also count as XRP, nor the reverse.
        Queues("Disc Publisher XR")
        Create("C:\Windows\inf\oem1.inf", "Disc Publisher XR")
        Assert.Equal({"chkBravoXR"}, Found())
    End Sub

    <Fact>
    Public Sub ThePlainDiscPublisherTakesNoSpecificModel()
        Queues("Disc Publisher SE", "Disc Publisher II")
        Create("C:\Windows\inf\oem1.inf", "Disc Publisher PRO")
        Create("C:\Windows\inf\oem2.inf", "Disc Publisher XR")
        ' The queues enable chkBravo2 and chkBravoSE, and the INFs enable chkBravoPro and
        ' chkBravoXR. No chkBravo appears, although every name starts with the plain model's name.
        Assert.Equal({"chkBravo2", "chkBravoPro", "chkBravoSE", "chkBravoXR"}, Found())
    End Sub

    <Fact>
    Public Sub ASharedDriverFileIsCreditedToOneModelOnly()
        Create("C:\Windows\System32\spool\drivers\w32x86\3\PT_DPPro_u.dll")
        Create("C:\Windows\System32\spool\drivers\w32x86\3\Bravo2_u.dll")
        ' With no queues, the two files enable chkBravoPro and chkBravoXR. Once queues show XRP
        ' and II, the same files yield chkBravoXRP and chkBravo2 instead, and the first two drop
        ' out.
        Assert.Equal({"chkBravoPro", "chkBravoXR"}, Found())
        Queues("Disc Publisher XRP", "Disc Publisher II")
        Assert.Equal({"chkBravo2", "chkBravoXRP"}, Found())
    End Sub

    <Fact>
    Public Sub ARegistryKeyCountsWithMfgAbsentOrTorlafen()
        Key("Torlafen_Technology_Inc.Disc_Publisher_se")
        Key("Torlafen_Technology_Inc.Disc_Publisher_PRO", "Torlafen")
        Key("Torlafen_Technology_Inc.Disc_Publisher_XR", "Other Maker")
        ' A key counts when its mfg value is absent or names the expected maker. The key whose mfg
        ' names another maker enables nothing.
        Assert.Equal({"chkBravoPro", "chkBravoSE"}, Found())
    End Sub

    <Fact>
    Public Sub ARemovalClearsTheReadOnlyFlagOfTheInfItDeletes()
        Create("C:\Windows\inf\oem3.inf", "Disc Publisher SE")
        File.SetAttributes("C:\Windows\inf\oem3.inf", FileAttributes.ReadOnly)
        ' A second name for the INF's file shows its flag once the INF is deleted.
        Start("ln", """C:\Windows\inf\oem3.inf"" second.inf").WaitForExit()
        Using program As New Program
            program.FindDrivers()
            program.Tick("chkBravoSE")
            program.RemoveDriverFiles()
            Program.Answer("Completed")
        End Using
        Assert.False(Exists("C:\Windows\inf\oem3.inf"))
        Assert.False(File.GetAttributes("second.inf").HasFlag(FileAttributes.ReadOnly))
    End Sub

    <Fact>
    Public Sub AFailedDeleteShowsAccessDeniedAndTheRunGoesOnToCompleted()
        Dim data = "C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810"
        DataFolder(data)
        ' chattr +i makes the file immutable, so deleting it fails even for root. The Finally
        ' clears the flag so Dispose can still delete the working folder.
        Start("chattr", "+i """ & Path.Combine(data, "settings.ini") & """").WaitForExit()
        Try
            Using program As New Program
                program.FindDrivers()
                program.Tick("chkLX810")
                program.RemoveDriverFiles()
                ' The Error box must show first, and the run must still reach Completed
                ' afterwards.
                Program.Answer("Error")
                Program.Answer("Completed")
            End Using
        Finally
            Start("chattr", "-i """ & Path.Combine(data, "settings.ini") & """").WaitForExit()
        End Try
    End Sub
End Class
