''' <summary>A later run of Find Drivers and Remove Driver Files acts on what it is asked to alone.</summary>
Public Class RepeatedRunTests
    Inherits FreshDrive

    <Fact>
    Public Sub ASecondRemovalLeavesTheModelsOfTheFirstAlone()
        ' The SE folder is created again after the first removal. Its surviving the second run
        ' shows a removal acts only on the boxes ticked at that time.
        Dim seData = "C:\ProgramData\PTI\Drivers\Disc Publisher SE\"
        Dim lx810Data = "C:\ProgramData\PTI\Drivers\Color Label 810\"
        DataFolder(seData)
        Using program As New Program
            program.FindDrivers()
            program.Tick("chkBravoSE")
            program.RemoveDriverFiles()
            Program.Answer("Completed")
            DataFolder(seData)
            DataFolder(lx810Data)
            program.FindDrivers()
            program.Tick("chkLX810")
            program.RemoveDriverFiles()
            Program.Answer("Completed")
            Assert.True(Exists(seData))
            Assert.False(Exists(lx810Data))
        End Using
    End Sub

    <Fact>
    Public Sub ARescanForgetsTheInfNumbersOfAnEarlierOne()
        Queues("Disc Publisher SE")
        Create("C:\Windows\inf\oem3.inf", "Disc Publisher SE")
        Using program As New Program
            program.FindDrivers()
            ' The INF is rewritten to name no model before the rescan. The INF matched by the
            ' first scan must therefore be kept, not deleted.
            Create("C:\Windows\inf\oem3.inf", "Generic printer")
            program.FindDrivers()
            program.Tick("chkBravoSE")
            program.RemoveDriverFiles()
            Program.Answer("Completed")
            Assert.True(Exists("C:\Windows\inf\oem3.inf"))
        End Using
    End Sub
End Class
