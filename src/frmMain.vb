' Scans the machine for one family of label and disc printers and removes the chosen models' print
' queues, driver packages, drivers and leftover data folders. btnFind_Click builds all the state:
' per-model lists of matching queue names from the installed printers, per-model lists of oem INF
' file numbers whose text names the model, and a per-model Exists flag that driver files, data
' folders and USB enumeration registry keys can also raise; each raised flag enables its checkbox.
' btnRemove_Click first refuses to run while certain printing programs are open, then for each
' checked model deletes queues, INF and PNF files, the driver model and folders through rundll32
' PrintUIEntry, ATTRIB and file-system calls. Removal uses the lists from the most recent scan,
' and it disables and clears every checkbox, so each removal needs a fresh scan.
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.VisualBasic.FileIO


Public Class frmMain
    ''' <summary>
    ''' Both paths are read from environment variables once in frmMain_Load; every spooler driver
    ''' path and the second data-folder location are built by appending fixed subpaths to them, so
    ''' Load must have run before either button is used.
    ''' </summary>
    Dim programData As String
    Dim systemRoot As String
    ''' <summary>
    ''' Per-model scan state, repeated below for each model prefix: CurrentLine holds the INF line
    ''' being read, pkgCount the number of INF files that matched, and PkgDelList their oem numbers.
    ''' PkgDelList is filled from index 1 upward, so slot 0 stays empty and UBound equals pkgCount;
    ''' after two hits it has slots 0 to 2 with the numbers in 1 and 2.
    ''' </summary>
    Dim seCurrentLine As String
    Dim sepkgCount As Integer
    Dim sePkgDelList(0) As Object
    Dim PROCurrentLine As String
    Dim PROpkgCount As Integer
    Dim PROPkgDelList(0) As Object
    Dim iiCurrentLine As String
    Dim iipkgCount As Integer
    Dim iiPkgDelList(0) As Object
    Dim XRCurrentLine As String
    Dim XRpkgCount As Integer
    Dim XRPkgDelList(0) As Object
    Dim XRPCurrentLine As String
    Dim XRPpkgCount As Integer
    Dim XRPPkgDelList(0) As Object
    Dim bravoCurrentLine As String
    Dim bravopkgCount As Integer
    Dim bravoPkgDelList(0) As Object
    Dim clp810CurrentLine As String
    Dim clp810pkgCount As Integer
    Dim clp810PkgDelList(0) As Object
    Dim clp800CurrentLine As String
    Dim clp800pkgCount As Integer
    Dim clp800PkgDelList(0) As Object
    Dim clp400CurrentLine As String
    Dim clp400pkgCount As Integer
    Dim clp400PkgDelList(0) As Object
    Dim sigz6CurrentLine As String
    Dim sigz6pkgCount As Integer
    Dim sigz6PkgDelList(0) As Object
    ''' <summary>
    ''' Paths of oem0.inf through oem140.inf, 141 entries. The index equals the number in the file
    ''' name, which lets the INF passes store only the index and lets btnRemove_Click rebuild both
    ''' the .inf and .pnf paths from it; a file numbered above 140 is never scanned.
    ''' </summary>
    Dim myFiles(140) As String
    ''' <summary>
    ''' True when any evidence of a model turned up: a queue name, INF text, driver file, data
    ''' folder or registry key. btnFind_Click only ever sets these to True and uses them to enable
    ''' checkboxes; btnRemove_Click resets all of them to False.
    ''' </summary>
    Dim bravoExists As Boolean
    Dim seExists As Boolean
    Dim PROExists As Boolean
    Dim xrpExists As Boolean
    Dim iiExists As Boolean
    Dim xrExists As Boolean
    Dim clp810Exists As Boolean
    Dim clp800Exists As Boolean
    Dim clp400Exists As Boolean
    Dim sigZ6Exists As Boolean
    ''' <summary>
    ''' Snapshot of the checkboxes taken by btnRemove_Click just before it clears them, so the
    ''' removal blocks can still tell which models were chosen.
    ''' </summary>
    Dim bravoRemove As Boolean
    Dim seRemove As Boolean
    Dim PRORemove As Boolean
    Dim xrpRemove As Boolean
    Dim iiRemove As Boolean
    Dim xrRemove As Boolean
    Dim clp810Remove As Boolean
    Dim clp800Remove As Boolean
    Dim clp400Remove As Boolean
    Dim sigZ6Remove As Boolean
    ''' <summary>
    ''' Number of installed printer queues seen by the last scan; it bounds the queue-name loop in
    ''' btnFind_Click.
    ''' </summary>
    Dim printerCount As Integer
    ''' <summary>
    ''' Queue names matched per model, stored from index 0, each with its own count. The count, not
    ''' UBound, bounds the removal loops: with zero matches the array still has one empty slot after
    ''' ReDim (0), and that slot must never be passed to PrintUIEntry as a queue name.
    ''' </summary>
    Dim bravoFound(0) As Object
    Dim bravoFoundCount As Integer
    Dim bravo2Found(0) As Object
    Dim bravo2FoundCount As Integer
    Dim bravoXRFound(0) As Object
    Dim bravoXRFoundCount As Integer
    Dim bravoXRPFound(0) As Object
    Dim bravoXRPFoundCount As Integer
    Dim bravoPROFound(0) As Object
    Dim bravoPROFoundCount As Integer
    Dim BravoSEFound(0) As Object
    Dim BravoSEFoundCount As Integer
    Dim sigZ6Found(0) As Object
    Dim sigZ6FoundCount As Integer
    Dim clp810Found(0) As Object
    Dim clp810FoundCount As Integer
    Dim clp800Found(0) As Object
    Dim clp800FoundCount As Integer
    Dim clp400Found(0) As Object
    Dim clp400FoundCount As Integer
    ''' <summary>
    ''' Win32 Sleep blocks the calling thread for the given milliseconds. It is called from the
    ''' click handlers, so the form handles no messages during a pause; the pauses exist because
    ''' Process.Start returns without waiting, and the launched rundll32 or ATTRIB command needs
    ''' time before a step that depends on it.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" _
(ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Warns the user, keeps the process-list form hidden, captures the two environment paths,
    ''' fills the INF path table and zeroes the queue counters before any button can be used.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MessageBox.Show("Please close all printing applications and all Torlafen-related software before using this application.", "Notice", MessageBoxButtons.OK)
        ' Setting Visible on the default instance creates that form without showing it;
        ' btnRemove_Click later fills its list box and shows it when blocking programs are
        ' running.
        frmProcessChecker.Visible = False
        ' If either variable were undefined the value would be Nothing, and every path built from
        ' it would start at the relative subpath instead of a drive.
        systemRoot = Environment.GetEnvironmentVariable("SYSTEMROOT")
        programData = Environment.GetEnvironmentVariable("PROGRAMDATA")


        ' These paths use a literal C: inf folder, as do the .inf and .pnf paths rebuilt in
        ' btnRemove_Click; systemRoot is not used for them.
        myFiles(0) = "C:\Windows\inf\oem0.inf"
        myFiles(1) = "C:\Windows\inf\oem1.inf"
        myFiles(2) = "C:\Windows\inf\oem2.inf"
        myFiles(3) = "C:\Windows\inf\oem3.inf"
        myFiles(4) = "C:\Windows\inf\oem4.inf"
        myFiles(5) = "C:\Windows\inf\oem5.inf"
        myFiles(6) = "C:\Windows\inf\oem6.inf"
        myFiles(7) = "C:\Windows\inf\oem7.inf"
        myFiles(8) = "C:\Windows\inf\oem8.inf"
        myFiles(9) = "C:\Windows\inf\oem9.inf"
        myFiles(10) = "C:\Windows\inf\oem10.inf"
        myFiles(11) = "C:\Windows\inf\oem11.inf"
        myFiles(12) = "C:\Windows\inf\oem12.inf"
        myFiles(13) = "C:\Windows\inf\oem13.inf"
        myFiles(14) = "C:\Windows\inf\oem14.inf"
        myFiles(15) = "C:\Windows\inf\oem15.inf"
        myFiles(16) = "C:\Windows\inf\oem16.inf"
        myFiles(17) = "C:\Windows\inf\oem17.inf"
        myFiles(18) = "C:\Windows\inf\oem18.inf"
        myFiles(19) = "C:\Windows\inf\oem19.inf"
        myFiles(20) = "C:\Windows\inf\oem20.inf"
        myFiles(21) = "C:\Windows\inf\oem21.inf"
        myFiles(22) = "C:\Windows\inf\oem22.inf"
        myFiles(23) = "C:\Windows\inf\oem23.inf"
        myFiles(24) = "C:\Windows\inf\oem24.inf"
        myFiles(25) = "C:\Windows\inf\oem25.inf"
        myFiles(26) = "C:\Windows\inf\oem26.inf"
        myFiles(27) = "C:\Windows\inf\oem27.inf"
        myFiles(28) = "C:\Windows\inf\oem28.inf"
        myFiles(29) = "C:\Windows\inf\oem29.inf"
        myFiles(30) = "C:\Windows\inf\oem30.inf"
        myFiles(31) = "C:\Windows\inf\oem31.inf"
        myFiles(32) = "C:\Windows\inf\oem32.inf"
        myFiles(33) = "C:\Windows\inf\oem33.inf"
        myFiles(34) = "C:\Windows\inf\oem34.inf"
        myFiles(35) = "C:\Windows\inf\oem35.inf"
        myFiles(36) = "C:\Windows\inf\oem36.inf"
        myFiles(37) = "C:\Windows\inf\oem37.inf"
        myFiles(38) = "C:\Windows\inf\oem38.inf"
        myFiles(39) = "C:\Windows\inf\oem39.inf"
        myFiles(40) = "C:\Windows\inf\oem40.inf"
        myFiles(41) = "C:\Windows\inf\oem41.inf"
        myFiles(42) = "C:\Windows\inf\oem42.inf"
        myFiles(43) = "C:\Windows\inf\oem43.inf"
        myFiles(44) = "C:\Windows\inf\oem44.inf"
        myFiles(45) = "C:\Windows\inf\oem45.inf"
        myFiles(46) = "C:\Windows\inf\oem46.inf"
        myFiles(47) = "C:\Windows\inf\oem47.inf"
        myFiles(48) = "C:\Windows\inf\oem48.inf"
        myFiles(49) = "C:\Windows\inf\oem49.inf"
        myFiles(50) = "C:\Windows\inf\oem50.inf"
        myFiles(51) = "C:\Windows\inf\oem51.inf"
        myFiles(52) = "C:\Windows\inf\oem52.inf"
        myFiles(53) = "C:\Windows\inf\oem53.inf"
        myFiles(54) = "C:\Windows\inf\oem54.inf"
        myFiles(55) = "C:\Windows\inf\oem55.inf"
        myFiles(56) = "C:\Windows\inf\oem56.inf"
        myFiles(57) = "C:\Windows\inf\oem57.inf"
        myFiles(58) = "C:\Windows\inf\oem58.inf"
        myFiles(59) = "C:\Windows\inf\oem59.inf"
        myFiles(60) = "C:\Windows\inf\oem60.inf"
        myFiles(61) = "C:\Windows\inf\oem61.inf"
        myFiles(62) = "C:\Windows\inf\oem62.inf"
        myFiles(63) = "C:\Windows\inf\oem63.inf"
        myFiles(64) = "C:\Windows\inf\oem64.inf"
        myFiles(65) = "C:\Windows\inf\oem65.inf"
        myFiles(66) = "C:\Windows\inf\oem66.inf"
        myFiles(67) = "C:\Windows\inf\oem67.inf"
        myFiles(68) = "C:\Windows\inf\oem68.inf"
        myFiles(69) = "C:\Windows\inf\oem69.inf"
        myFiles(70) = "C:\Windows\inf\oem70.inf"
        myFiles(71) = "C:\Windows\inf\oem71.inf"
        myFiles(72) = "C:\Windows\inf\oem72.inf"
        myFiles(73) = "C:\Windows\inf\oem73.inf"
        myFiles(74) = "C:\Windows\inf\oem74.inf"
        myFiles(75) = "C:\Windows\inf\oem75.inf"
        myFiles(76) = "C:\Windows\inf\oem76.inf"
        myFiles(77) = "C:\Windows\inf\oem77.inf"
        myFiles(78) = "C:\Windows\inf\oem78.inf"
        myFiles(79) = "C:\Windows\inf\oem79.inf"
        myFiles(80) = "C:\Windows\inf\oem80.inf"
        myFiles(81) = "C:\Windows\inf\oem81.inf"
        myFiles(82) = "C:\Windows\inf\oem82.inf"
        myFiles(83) = "C:\Windows\inf\oem83.inf"
        myFiles(84) = "C:\Windows\inf\oem84.inf"
        myFiles(85) = "C:\Windows\inf\oem85.inf"
        myFiles(86) = "C:\Windows\inf\oem86.inf"
        myFiles(87) = "C:\Windows\inf\oem87.inf"
        myFiles(88) = "C:\Windows\inf\oem88.inf"
        myFiles(89) = "C:\Windows\inf\oem89.inf"
        myFiles(90) = "C:\Windows\inf\oem90.inf"
        myFiles(91) = "C:\Windows\inf\oem91.inf"
        myFiles(92) = "C:\Windows\inf\oem92.inf"
        myFiles(93) = "C:\Windows\inf\oem93.inf"
        myFiles(94) = "C:\Windows\inf\oem94.inf"
        myFiles(95) = "C:\Windows\inf\oem95.inf"
        myFiles(96) = "C:\Windows\inf\oem96.inf"
        myFiles(97) = "C:\Windows\inf\oem97.inf"
        myFiles(98) = "C:\Windows\inf\oem98.inf"
        myFiles(99) = "C:\Windows\inf\oem99.inf"
        myFiles(100) = "C:\Windows\inf\oem100.inf"
        myFiles(101) = "C:\Windows\inf\oem101.inf"
        myFiles(102) = "C:\Windows\inf\oem102.inf"
        myFiles(103) = "C:\Windows\inf\oem103.inf"
        myFiles(104) = "C:\Windows\inf\oem104.inf"
        myFiles(105) = "C:\Windows\inf\oem105.inf"
        myFiles(106) = "C:\Windows\inf\oem106.inf"
        myFiles(107) = "C:\Windows\inf\oem107.inf"
        myFiles(108) = "C:\Windows\inf\oem108.inf"
        myFiles(109) = "C:\Windows\inf\oem109.inf"
        myFiles(110) = "C:\Windows\inf\oem110.inf"
        myFiles(111) = "C:\Windows\inf\oem111.inf"
        myFiles(112) = "C:\Windows\inf\oem112.inf"
        myFiles(113) = "C:\Windows\inf\oem113.inf"
        myFiles(114) = "C:\Windows\inf\oem114.inf"
        myFiles(115) = "C:\Windows\inf\oem115.inf"
        myFiles(116) = "C:\Windows\inf\oem116.inf"
        myFiles(117) = "C:\Windows\inf\oem117.inf"
        myFiles(118) = "C:\Windows\inf\oem118.inf"
        myFiles(119) = "C:\Windows\inf\oem119.inf"
        myFiles(120) = "C:\Windows\inf\oem120.inf"
        myFiles(121) = "C:\Windows\inf\oem121.inf"
        myFiles(122) = "C:\Windows\inf\oem122.inf"
        myFiles(123) = "C:\Windows\inf\oem123.inf"
        myFiles(124) = "C:\Windows\inf\oem124.inf"
        myFiles(125) = "C:\Windows\inf\oem125.inf"
        myFiles(126) = "C:\Windows\inf\oem126.inf"
        myFiles(127) = "C:\Windows\inf\oem127.inf"
        myFiles(128) = "C:\Windows\inf\oem128.inf"
        myFiles(129) = "C:\Windows\inf\oem129.inf"
        myFiles(130) = "C:\Windows\inf\oem130.inf"
        myFiles(131) = "C:\Windows\inf\oem131.inf"
        myFiles(132) = "C:\Windows\inf\oem132.inf"
        myFiles(133) = "C:\Windows\inf\oem133.inf"
        myFiles(134) = "C:\Windows\inf\oem134.inf"
        myFiles(135) = "C:\Windows\inf\oem135.inf"
        myFiles(136) = "C:\Windows\inf\oem136.inf"
        myFiles(137) = "C:\Windows\inf\oem137.inf"
        myFiles(138) = "C:\Windows\inf\oem138.inf"
        myFiles(139) = "C:\Windows\inf\oem139.inf"
        myFiles(140) = "C:\Windows\inf\oem140.inf"


        ' Counters start at zero and are reset again at the start of each scan, so until a scan
        ' has filled the Found lists every removal loop over queue names runs zero times.
        bravoFoundCount = 0
        bravo2FoundCount = 0
        bravoXRFoundCount = 0
        bravoXRPFoundCount = 0
        bravoPROFoundCount = 0
        BravoSEFoundCount = 0
        sigZ6FoundCount = 0
        clp810FoundCount = 0
        clp800FoundCount = 0
        clp400FoundCount = 0

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without raising form closing events.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        End

    End Sub

    ''' <summary>
    ''' Runs the removal for each checked model after making sure none of the listed programs is
    ''' running. Every model block uses the same ingredients: delete its queues, pause, delete its
    ''' recorded INF and PNF files, delete its driver model if a marker file is present, pause, and
    ''' for some models delete data folders. Commands run through Process.Start are never awaited,
    ''' which is why fixed pauses separate the steps.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim challengeProcess As Diagnostics.Process
        Dim foundprocesses As Integer = 0
        ' Friendly names of blocking programs; each hit grows the array with ReDim Preserve to
        ' index foundprocesses before the counter is raised, so after n hits UBound is n - 1.
        Dim foundProcessNames(0) As Object
        ' GetProcesses with "." lists processes on the local machine. ProcessName carries no .exe
        ' extension, so each test compares the bare executable name, and Like without wildcard
        ' characters acts as an exact match. The six names differ, so one process adds at most one
        ' entry.
        For Each challengeProcess In Process.GetProcesses(".") ' Run through all of the processes.
            If challengeProcess.ProcessName = "stcd" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "SureThing CD Labeler"
                foundprocesses += 1
            End If
            If challengeProcess.ProcessName = "PTPublisher" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "PTPublisher"
                foundprocesses += 1
            End If
            If challengeProcess.ProcessName Like "PrimoDVD" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "PrimoDVD"
                foundprocesses += 1
            End If
            If challengeProcess.ProcessName Like "PTBurn" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "PTBurn"
                foundprocesses += 1
            End If
            If challengeProcess.ProcessName Like "PTRip" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "PTRip"
                foundprocesses += 1
            End If
            If challengeProcess.ProcessName Like "nicese4" Then ' if one of them matches the program name as shown below
                ReDim Preserve foundProcessNames(foundprocesses) ' Increase foundProcessNames
                foundProcessNames(foundprocesses) = "NiceLabel 4"
                foundprocesses += 1
            End If
        Next

        ' Any blocking program stops the handler before anything is changed. Example: two matches
        ' leave foundProcessNames with UBound 1, so the loop adds both names to the list on the
        ' other form and the user is shown that form instead of a removal.
        If foundprocesses > 0 Then
            Dim intLoopCounter As Integer
            For intLoopCounter = 0 To UBound(foundProcessNames)
                frmProcessChecker.lstProcesses.Items.Add(foundProcessNames(intLoopCounter))
            Next
            ' Hiding before showing makes the form display again and take focus even when it is
            ' already open.
            frmProcessChecker.Hide()
            frmProcessChecker.Show()
            Exit Sub
        End If
        ' Checkboxes become enabled only through a scan, so with none checked there is nothing to
        ' remove; the handler explains the order of use and stops.
        If chkBravo.Checked = False And chkBravo2.Checked = False And chkBravoPro.Checked = False And chkBravoSE.Checked = False And chkBravoXR.Checked = False And chkBravoXRP.Checked = False And chkLX400.Checked = False And chkLX810.Checked = False And chkLX800.Checked = False And chkSignatureZ6.Checked = False Then
            MessageBox.Show("You must click ""Find Drivers"" to scan for drivers and and then check the box corresponding to the one you want removed.", "Please select a printer to remove", MessageBoxButtons.OK)
            Exit Sub
        Else
            Dim intLoopCounter As Integer
            ' All Remove flags are cleared and then set from the boxes because the boxes are
            ' unchecked a few lines down, and every model block below reads only these flags.
            bravoRemove = False : seRemove = False : PRORemove = False : xrpRemove = False : iiRemove = False : xrRemove = False : clp810Remove = False : clp800Remove = False : clp400Remove = False : sigZ6Remove = False
            If chkBravo2.Checked = True Then : iiRemove = True : End If
            If chkBravo.Checked = True Then : bravoRemove = True : End If
            If chkBravoSE.Checked = True Then : seRemove = True : End If
            If chkBravoPro.Checked = True Then : PRORemove = True : End If
            If chkBravoXRP.Checked = True Then : xrpRemove = True : End If
            If chkBravoXR.Checked = True Then : xrRemove = True : End If
            If chkBravo2.Checked = True Then : iiRemove = True : End If
            If chkLX810.Checked = True Then : clp810Remove = True : End If
            If chkLX800.Checked = True Then : clp800Remove = True : End If
            If chkLX400.Checked = True Then : clp400Remove = True : End If
            If chkSignatureZ6.Checked = True Then : sigZ6Remove = True : End If
            ' Disabling and unchecking every box and resetting every Exists flag forces a new scan
            ' before the next removal; the Found and PkgDelList data from the last scan stay in
            ' memory until that scan replaces them.
            chkBravo.Enabled = False : chkBravo2.Enabled = False : chkBravoPro.Enabled = False : chkBravoSE.Enabled = False : chkBravoXR.Enabled = False : chkBravoXRP.Enabled = False : chkLX400.Enabled = False : chkLX810.Enabled = False : chkLX800.Enabled = False : chkSignatureZ6.Enabled = False
            chkBravo.Checked = False : chkBravo2.Checked = False : chkBravoPro.Checked = False : chkBravoSE.Checked = False : chkBravoXR.Checked = False : chkBravoXRP.Checked = False : chkLX400.Checked = False : chkLX810.Checked = False : chkLX800.Checked = False : chkSignatureZ6.Checked = False
            bravoExists = False : iiExists = False : PROExists = False : seExists = False : xrExists = False : xrpExists = False : clp400Exists = False : clp810Exists = False : clp800Exists = False : sigZ6Exists = False
            ' The model blocks run one after another in a fixed order, each only when its own flag
            ' is set, so several models can be removed in one click.
            If seRemove = True Then 'SE 
                If BravoSEFoundCount > 0 Then
                    For intLoopCounter = 0 To BravoSEFoundCount - 1 ' Looking for printer SE removement
                        ' PrintUIEntry /dl deletes the local queue named after /n. Replace strips
                        ' any double quotes from the stored name so it cannot close the quoted
                        ' argument early, and Chr(34) supplies the closing quote; a stored name
                        ' Lab "A" becomes /n "Lab A".
                        Process.Start("RUNDLL32.exe", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(BravoSEFound(intLoopCounter)), """", "") & Chr(34))
                    Next
                    ' Gives the queue deletions time to finish before driver files are touched; in
                    ' this block the pause happens only when at least one queue was deleted.
                    Sleep(2800)
                End If
                ' Starts at 1 because slot 0 is never filled; with no matching INF files UBound is
                ' 0 and the body does not run. The & operator turns the stored Object into text,
                ' so a stored 7 yields C:\Windows\inf\oem7.inf.
                For intLoopCounter = 1 To UBound(sePkgDelList)
                    Try
                        ' Each file gets its own Try, so a failure reports that file and the loop
                        ' moves on to the next one. Any exception, whatever its cause, produces
                        ' the same message.
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".inf") = True Then
                            ' ATTRIB -r clears the read-only attribute, since deleting a read-only
                            ' file throws; Process.Start does not wait for ATTRIB to exit, so the
                            ' 1.4 second pause gives it time before DeleteFile runs.
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".inf""") ' clean up driver files
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        ' The precompiled .pnf beside each .inf shares its base name, so the same
                        ' oem number finds it; it is removed under its own Try with its own
                        ' message.
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".pnf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".pnf""") ' clean up pnf file
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & sePkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next

                ' PrintUIEntry /dd deletes the driver model named after /m. It is attempted only
                ' when this model's DLL exists in the spooler driver folder under systemRoot, and
                ' only after the queues were deleted, so no remaining queue of this model should
                ' still use the driver.
                If My.Computer.FileSystem.FileExists(systemRoot & "\system32\spool\drivers\w32x86\3\PTDPse_d.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher SE""")
                End If
                'begin file and folder removal

                Sleep(1500)
                ' Driver data is looked for in two locations, the all-users Application Data path
                ' and the PROGRAMDATA path; each is checked and deleted with all its contents
                ' under a separate Try, so a failure on one still lets the other be tried.
                Try
                    If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher SE") = True Then
                        My.Computer.FileSystem.DeleteDirectory("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher SE", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher SE" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
                Try
                    If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher SE\") = True Then
                        My.Computer.FileSystem.DeleteDirectory(programData & "\PTI\Drivers\Disc Publisher SE\", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to " & programData & "\PTI\Drivers\Disc Publisher SE" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
            End If

            ' PRO block, same sequence as the previous one; here the 2.8 second pause runs even
            ' when no PRO queue was found.
            If PRORemove = True Then 'Pro

                If bravoPROFoundCount > 0 Then
                    ' Deletes every queue name collected for PRO in the last scan, quoting the
                    ' name the same way as the previous block.
                    For intLoopCounter = 0 To bravoPROFoundCount - 1 ' Looking for printer temporary removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(bravoPROFound(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                ' Uses the PRO INF numbers; the .pnf files in this block are deleted directly,
                ' with no ATTRIB call before them.
                For intLoopCounter = 1 To UBound(PROPkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & PROPkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next


                ' This DLL is also the marker tested before deleting the XRP model below, and
                ' btnFind_Click uses its presence to flag either PRO or XRP, not both.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\PT_DPPro_u.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher PRO""")
                End If
                Sleep(1500)
                ' Deletes the PRO data folders from both locations, each under its own Try like
                ' the previous block.
                Try
                    If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher PRO") = True Then
                        My.Computer.FileSystem.DeleteDirectory("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher PRO", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher PRO" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
                Try
                    If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher PRO\") = True Then
                        My.Computer.FileSystem.DeleteDirectory(programData & "\PTI\Drivers\Disc Publisher PRO\", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to " & programData & "\PTI\Drivers\Disc Publisher PRO" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
            End If

            ' Block for the ii variant: queues, INF packages and the driver model, but no data
            ' folders.
            If iiRemove = True Then
                If bravo2FoundCount > 0 Then
                    ' Queue names come from bravo2Found, filled from names containing the II
                    ' suffix during the scan.
                    For intLoopCounter = 0 To bravo2FoundCount - 1 ' Looking for printer bravo2 removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(bravo2Found(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                For intLoopCounter = 1 To UBound(iiPkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & iiPkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next


                ' The ii driver is deleted when Bravo2_u.dll exists; the XR block below tests the
                ' same file, and btnFind_Click treats this file as evidence for only one of the
                ' two variants.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo2_u.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher II""")
                End If
                Sleep(1500)

            End If

            ' XR block: queues from bravoXRFound, INF numbers from XRPkgDelList, then the XR
            ' driver model; no data folders are removed.
            If xrRemove = True Then
                ' For these counts, >= 1 is the same test as the > 0 used in the earlier blocks.
                If bravoXRFoundCount >= 1 Then
                    For intLoopCounter = 0 To bravoXRFoundCount - 1 ' Looking for printer bravoXR removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(bravoXRFound(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                ' XRPkgDelList holds only files whose matching line named XR without XRP, so XRP
                ' packages are left to their own block.
                For intLoopCounter = 1 To UBound(XRPkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & XRPkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next
                'warning: iivs xr use same folders....

                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo2_u.dll") = True Then
                    ' Same PrintUIEntry /dd call as the ii block with a different model name,
                    ' gated on the same marker file.
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher XR""")
                End If
                Sleep(1500) ' XR



            End If

            ' XRP block: queues, INF packages, driver model and both data folders for XRP.
            If xrpRemove = True Then
                If bravoXRPFoundCount >= 1 Then
                    For intLoopCounter = 0 To bravoXRPFoundCount - 1 ' Looking for printer bravoXRP removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(bravoXRPFound(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                ' XRPPkgDelList holds files with any line containing the XRP string, collected by
                ' their own pass in btnFind_Click.
                For intLoopCounter = 1 To UBound(XRPPkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & XRPPkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next
                'warning: xr vs xrp use same folders....

                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\PT_DPPro_u.dll") = True Then
                    ' Gated on the same DLL as the PRO driver deletion; when both PRO and XRP are
                    ' checked, both model deletions are attempted.
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher XRP""")
                End If
                Sleep(1500)

                ' Removes the XRP data folders from both locations, each under its own Try.
                Try
                    If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher XRP") = True Then
                        My.Computer.FileSystem.DeleteDirectory("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher XRP", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher XRP" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
                Try
                    If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher XRP\") = True Then
                        My.Computer.FileSystem.DeleteDirectory(programData & "\PTI\Drivers\Disc Publisher XRP\", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to " & programData & "\PTI\Drivers\Disc Publisher XRP" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
            End If

            ' Base-model block. bravoFound holds only queue names that matched none of the
            ' suffixed patterns, and bravoPkgDelList only files with a line naming the base string
            ' with no suffix, so this block works from lists kept apart from the variants' lists.
            If bravoRemove = True Then
                If bravoFoundCount >= 1 Then
                    For intLoopCounter = 0 To bravoFoundCount - 1 ' Looking for printer bravo removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(bravoFound(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                ' Same INF and PNF cleanup as the other blocks, driven by bravoPkgDelList; each
                ' file has separate Try blocks for .inf and .pnf.
                For intLoopCounter = 1 To UBound(bravoPkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & bravoPkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next
                ' The base model's driver is deleted only when Bravo_u.dll exists in the driver
                ' folder.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo_u.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Disc Publisher""")
                End If
                Sleep(1500)
            End If

            ' Block for the 810 label printer: queues, INF packages, driver model and both data
            ' folders.
            If clp810Remove = True Then
                If clp810FoundCount >= 1 Then
                    For intLoopCounter = 0 To clp810FoundCount - 1 ' Looking for printer clp810 removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(clp810Found(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800)
                ' Rebuilds each .inf and .pnf path from the oem numbers stored in
                ' clp810PkgDelList.
                For intLoopCounter = 1 To UBound(clp810PkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp810PkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next

                ' The 810 driver model is deleted when pt_810_u.dll exists.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\pt_810_u.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Color Label 810""")
                End If
                Sleep(1500)
                ' Removes the 810 data folders from both locations, each under its own Try.
                Try
                    If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810") = True Then
                        My.Computer.FileSystem.DeleteDirectory("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
                Try
                    If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Color Label 810\") = True Then
                        My.Computer.FileSystem.DeleteDirectory(programData & "\PTI\Drivers\Color Label 810\", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Access denied to " & programData & "\PTI\Drivers\Color Label 810" & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                End Try
            End If

            ' Block for the 800 label printer, whose lists were keyed on the generic label-printer
            ' string; there is no data-folder step here.
            If clp800Remove = True Then
                If clp800FoundCount >= 1 Then
                    For intLoopCounter = 0 To clp800FoundCount - 1 ' Looking for printer clp800 removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(clp800Found(intLoopCounter)), """", "") & Chr(34))
                    Next
                End If
                Sleep(2800) '--clp800
                For intLoopCounter = 1 To UBound(clp800PkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp800PkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                Next
                ' The model name passed to /m here is that generic string, and the marker is
                ' pt_lbl_d.dll.
                If My.Computer.FileSystem.FileExists(systemRoot & "\system32\spool\drivers\w32x86\3\pt_lbl_d.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Color Label Printer""")
                End If
                Sleep(1500) ' clp800#1

            End If

            ' Block for the 400 label printer; as in the SE block, the 2.8 second pause only
            ' follows when queues were deleted.
            If clp400Remove = True Then
                If clp400FoundCount >= 1 Then
                    For intLoopCounter = 0 To clp400FoundCount - 1 ' Looking for printer clp400 removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(clp400Found(intLoopCounter)), """", "") & Chr(34))
                    Next
                    Sleep(2800)
                End If
                For intLoopCounter = 1 To UBound(clp400PkgDelList)

                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".inf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".pnf")
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & clp400PkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try

                Next

                ' The 400 driver model is deleted when pt_400_u.dll exists.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\pt_400_u.dll") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""Color Label 400""")
                End If
                Sleep(1500)

                ' Deletes a driver subfolder under the spooler's w32x86 folder directly; any error
                ' is caught and dropped with no message, so the handler still reaches the
                ' completion notice.
                Try
                    If My.Computer.FileSystem.DirectoryExists(systemRoot & "\system32\spool\drivers\w32x86\pticolor_label_400da7f") = True Then
                        My.Computer.FileSystem.DeleteDirectory(systemRoot & "\system32\spool\drivers\w32x86\pticolor_label_400da7f", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception

                End Try
            End If

            ' Z6 block. Unlike the other blocks it deletes the driver model before the INF
            ' packages, and it ends by deleting a spooler driver subfolder with errors ignored.
            If sigZ6Remove = True Then
                ' Signature Z6 Removal
                If sigZ6FoundCount >= 1 Then
                    For intLoopCounter = 0 To sigZ6FoundCount - 1 ' Looking for printer sigZ6 removement
                        Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dl /n """ & Replace(CStr(sigZ6Found(intLoopCounter)), """", "") & Chr(34))
                    Next
                    Sleep(2800)
                End If


                ' The driver model is deleted when the SigZ6_d.dat file is present in the driver
                ' folder.
                If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\SigZ6_d.dat") = True Then
                    Process.Start("RUNDLL32", "PRINTUI.DLL,PrintUIEntry /dd /m""CD/DVD Printer 6""")
                End If

                ' INF and PNF cleanup for the Z6 numbers, with no pause between the driver
                ' deletion and this loop apart from the 1.4 second wait after each ATTRIB.
                For intLoopCounter = 1 To UBound(sigz6PkgDelList)
                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".inf") = True Then
                            Process.Start("ATTRIB", "-r ""C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".inf""")
                            Sleep(1400)
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".inf") 'Driver file removement
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".inf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try

                    Try
                        If My.Computer.FileSystem.FileExists("C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".pnf") = True Then
                            My.Computer.FileSystem.DeleteFile("C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".pnf") 'Driver pnf file removement
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Access denied to C:\Windows\inf\oem" & sigz6PkgDelList(intLoopCounter) & ".pnf" & vbCrLf & vbCrLf & "Make sure you have full administrator rights and that the file is not marked as read-only, then close all applications and attempt to remove it again.  Contact your system admnistrator or Torlafen Technical Support if you need further assistance.", "Error", MessageBoxButtons.OK)
                    End Try

                Next

                ' A failure here is swallowed so that the completion message below is still shown.
                Try
                    If My.Computer.FileSystem.DirectoryExists(systemRoot & "\system32\spool\drivers\w32x86\torlafen_technology_i5d6c") = True Then
                        My.Computer.FileSystem.DeleteDirectory(systemRoot & "\system32\spool\drivers\w32x86\torlafen_technology_i5d6c", DeleteDirectoryOption.DeleteAllContents)
                    End If
                Catch ex As Exception

                End Try
            End If

            ' Shown after every removal run whatever happened before, since each failure was
            ' already reported in its own message; the text tells the user to scan and remove
            ' again if any error appeared.
            MessageBox.Show("Completed!  If you received any error messages, please make sure you have all printing applications closed, then attempt to find and remove the Torlafen printer again.", "Completed", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds per-model state from four sources in turn: installed queue names, oem INF contents,
    ''' driver files and data folders, and USB enumeration registry keys. Every source can only
    ''' raise an Exists flag, never lower it, and the final step enables the checkbox of each raised
    ''' flag.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim intLoopCounter As Integer

        ' Found lists and counts are reset so repeated scans do not collect duplicate queue names;
        ' the Exists flags are not reset here, only in btnRemove_Click.
        ReDim bravo2Found(0)
        bravo2FoundCount = 0
        ReDim bravoXRFound(0)
        bravoXRFoundCount = 0
        ReDim bravoXRPFound(0)
        bravoXRPFoundCount = 0
        ReDim BravoSEFound(0)
        BravoSEFoundCount = 0
        ReDim bravoPROFound(0)
        bravoPROFoundCount = 0
        ReDim bravoFound(0)
        bravoFoundCount = 0

        ReDim clp400Found(0)
        clp400FoundCount = 0
        ReDim clp800Found(0)
        clp800FoundCount = 0
        ReDim clp810Found(0)
        clp810FoundCount = 0
        ReDim sigZ6Found(0)
        sigZ6FoundCount = 0


        '----------------------------

        printerCount = PrinterSettings.InstalledPrinters.Count

        ' InstalledPrinters is indexed from 0 to Count - 1. Each name is tested against every
        ' pattern in turn, so one name can land in several lists where the patterns overlap,
        ' except where a test excludes it.
        For intLoopCounter = 0 To printerCount - 1
            Dim printerName As String = PrinterSettings.InstalledPrinters.Item(intLoopCounter)
            ' Like with * at both ends is a contains test. Growing with ReDim Preserve to count -
            ' 1 keeps the list 0-based: the first hit makes the count 1 and writes slot 0, the
            ' second makes it 2 and writes slot 1.
            If printerName Like "*Disc Publisher II*" Then
                bravo2FoundCount += 1
                ReDim Preserve bravo2Found(bravo2FoundCount - 1)
                bravo2Found(bravo2FoundCount - 1) = printerName
                iiExists = True
            End If
            ' PRO queues are collected here; the later Else chain keeps PRO names out of the
            ' base-model list.
            If printerName Like "*Disc Publisher PRO*" Then
                bravoPROFoundCount += 1
                ReDim Preserve bravoPROFound(bravoPROFoundCount - 1)
                bravoPROFound(bravoPROFoundCount - 1) = printerName
                PROExists = True
            End If
            'Bravo XR
            If Not printerName Like "*Disc Publisher XRP*" AndAlso printerName Like "*Disc Publisher XR*" Then
                ' The XR string is contained in the XRP string, so an XRP name would also match
                ' the XR pattern; the Not test in the condition above sends such names only to the
                ' XRP list below.
                bravoXRFoundCount += 1
                ReDim Preserve bravoXRFound(bravoXRFoundCount - 1)
                bravoXRFound(bravoXRFoundCount - 1) = printerName
                xrExists = True
            End If
            ' XRP names are collected here with no exclusion, since no longer suffix exists among
            ' these patterns.
            If printerName Like "*Disc Publisher XRP*" Then
                'BravoXRP 
                bravoXRPFoundCount += 1
                ReDim Preserve bravoXRPFound(bravoXRPFoundCount - 1)
                bravoXRPFound(bravoXRPFoundCount - 1) = printerName
                xrpExists = True
            End If
            If printerName Like "*Disc Publisher SE*" Then
                BravoSEFoundCount += 1
                ReDim Preserve BravoSEFound(BravoSEFoundCount - 1)
                BravoSEFound(BravoSEFoundCount - 1) = printerName
                seExists = True
            End If
            ' The 800 list is keyed on the generic label-printer string rather than a model
            ' number, unlike the 810 and 400 lists.
            If printerName Like "*Color Label Printer*" Then
                clp800FoundCount += 1
                ReDim Preserve clp800Found(clp800FoundCount - 1)
                clp800Found(clp800FoundCount - 1) = printerName
                clp800Exists = True
            End If
            If printerName Like "*Color Label 810*" Then
                clp810FoundCount += 1
                ReDim Preserve clp810Found(clp810FoundCount - 1)
                clp810Found(clp810FoundCount - 1) = printerName
                clp810Exists = True
            End If
            If printerName Like "*Color Label 400*" Then
                clp400FoundCount += 1
                ReDim Preserve clp400Found(clp400FoundCount - 1)
                clp400Found(clp400FoundCount - 1) = printerName
                clp400Exists = True
            End If
            If printerName Like "*CD/DVD Printer 6*" Then
                sigZ6FoundCount += 1
                ReDim Preserve sigZ6Found(sigZ6FoundCount - 1)
                sigZ6Found(sigZ6FoundCount - 1) = printerName
                sigZ6Exists = True
            End If
            ' Base-model detection: the nested Else chain reaches the base test only for names
            ' that matched none of the suffixed patterns. Example: an XRP name stops at the XR
            ' test on the third level, because the XR string is contained in it, and never reaches
            ' bravoFound; a name with only the base string falls through all five tests and is
            ' added.
            If printerName Like "*Disc Publisher PRO*" Then
                'Disc Publisher PRO, do nothing
            Else
                If printerName Like "*Disc Publisher II*" Then
                    'Disc Publisher 2
                Else
                    If printerName Like "*Disc Publisher XR*" Then
                        'Disc Publisher XR
                    Else
                        If printerName Like "*Disc Publisher XRP*" Then
                            'Disc Publisher XRP
                        Else
                            If printerName Like "*Disc Publisher SE*" Then
                                'Disc Publisher SE
                            Else

                                If printerName Like "*Disc Publisher*" Then
                                    bravoFoundCount += 1
                                    ReDim Preserve bravoFound(bravoFoundCount - 1)
                                    bravoFound(bravoFoundCount - 1) = printerName
                                    bravoExists = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next


        ' First of ten INF passes, one per model, each reopening every existing oem file. A pass
        ' reads a file line by line and stops at the first line containing the model's string, so
        ' a file is recorded at most once per model, though one file can appear in several models'
        ' lists.
        sepkgCount = 0
        ReDim sePkgDelList(0)


        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                ' The reader is opened only for files that exist and is closed after the loop
                ' whether or not a line matched.
                Dim se As StreamReader = New StreamReader(myFiles(intLoopCounter))
                ' Peek returns -1 at end of file, so ReadLine never returns Nothing inside the
                ' loop; an empty file skips the loop entirely.
                While se.Peek <> -1 'While there are  lines in the file, continue to read
                    seCurrentLine = se.ReadLine
                    ' InStr returns the 1-based position of the text or 0, and any nonzero value
                    ' counts as True; a match at character 15 gives 15 and enters the branch.
                    If InStr(seCurrentLine, "Disc Publisher SE") Then
                        sepkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve sePkgDelList(sepkgCount)
                        ' Stores the loop index, which is the file's oem number, at the 1-based
                        ' slot just made by ReDim Preserve.
                        sePkgDelList(sepkgCount) = intLoopCounter
                        seExists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                se.Close()
            End If
        Next

        ' PRO pass, built the same way as the SE pass and filling PROPkgDelList.
        PROpkgCount = 0
        ReDim PROPkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim PRO As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While PRO.Peek <> -1 'While there are  lines in the file, continue to read
                    PROCurrentLine = PRO.ReadLine
                    If InStr(PROCurrentLine, "Disc Publisher PRO") Then
                        PROpkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve PROPkgDelList(PROpkgCount)
                        PROPkgDelList(PROpkgCount) = intLoopCounter
                        PROExists = True

                        Exit While 'Ends the while statement
                    End If
                End While
                PRO.Close()
            End If
        Next



        ' XR pass; its test below keeps lines that also name XRP out of this list.
        XRpkgCount = 0
        ReDim XRPkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim XR As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While XR.Peek <> -1 'While there are  lines in the file, continue to read
                    XRCurrentLine = XR.ReadLine
                    ' Here And mixes an Integer with a Boolean, so it works bitwise with True as
                    ' -1, all bits set. A line with the XR string at position 12 and no XRP gives
                    ' 12 And -1 = 12, nonzero, so it matches; if XRP is present the comparison is
                    ' False, 0, and 12 And 0 = 0.
                    If InStr(XRCurrentLine, "Disc Publisher XR") And InStr(XRCurrentLine, "Disc Publisher XRP") = 0 Then
                        XRpkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve XRPkgDelList(XRpkgCount)
                        XRPkgDelList(XRpkgCount) = intLoopCounter
                        xrExists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                XR.Close()
            End If
        Next

        ' Pass for the II suffix, filling iiPkgDelList.
        iipkgCount = 0
        ReDim iiPkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim ii As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While ii.Peek <> -1 'While there are  lines in the file, continue to read
                    iiCurrentLine = ii.ReadLine
                    If InStr(iiCurrentLine, "Disc Publisher II") Then
                        iipkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve iiPkgDelList(iipkgCount)
                        iiPkgDelList(iipkgCount) = intLoopCounter
                        iiExists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                ii.Close()
            End If
        Next


        ' XRP pass; any line containing the XRP string records the file.
        XRPpkgCount = 0
        ReDim XRPPkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim XRP As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While XRP.Peek <> -1 'While there are  lines in the file, continue to read
                    XRPCurrentLine = XRP.ReadLine
                    If InStr(XRPCurrentLine, "Disc Publisher XRP") Then
                        XRPpkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve XRPPkgDelList(XRPpkgCount)
                        XRPPkgDelList(XRPpkgCount) = intLoopCounter
                        xrpExists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                XRP.Close()
            End If
        Next


        ' Base-model pass, filling bravoPkgDelList.
        bravopkgCount = 0
        ReDim bravoPkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim bravo As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While bravo.Peek <> -1 'While there are  lines in the file, continue to read
                    bravoCurrentLine = bravo.ReadLine
                    ' A line counts for the base model only when it contains none of the five
                    ' suffixed strings; only then is the base string tested. Lines naming a
                    ' variant are skipped and reading continues, so a file is still recorded if a
                    ' later line names the base model alone.
                    If InStr(bravoCurrentLine, "Disc Publisher SE") = 0 And InStr(bravoCurrentLine, "Disc Publisher II") = 0 And InStr(bravoCurrentLine, "Disc Publisher XR") = 0 And InStr(bravoCurrentLine, "Disc Publisher XRP") = 0 And InStr(bravoCurrentLine, "Disc Publisher PRO") = 0 Then
                        If InStr(bravoCurrentLine, "Disc Publisher") Then
                            bravopkgCount += 1 'increases sepkgCount by 1
                            ReDim Preserve bravoPkgDelList(bravopkgCount)
                            bravoPkgDelList(bravopkgCount) = intLoopCounter
                            bravoExists = True
                            Exit While 'Ends the while statement
                        End If
                    End If
                End While
                bravo.Close()
            End If
        Next


        ' Pass for the 810 label printer, filling clp810PkgDelList.
        clp810pkgCount = 0
        ReDim clp810PkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim clp810 As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While clp810.Peek <> -1 'While there are  lines in the file, continue to read
                    clp810CurrentLine = clp810.ReadLine
                    If InStr(clp810CurrentLine, "Color Label 810") Then
                        clp810pkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve clp810PkgDelList(clp810pkgCount)
                        clp810PkgDelList(clp810pkgCount) = intLoopCounter
                        ' The reader is closed here before leaving the loop and again after it;
                        ' Close on a StreamReader that is already closed has no further effect.
                        clp810.Close()
                        clp810Exists = True
                        Exit While 'Ends the while statement
                    End If

                End While
                clp810.Close()
            End If
        Next

        ' Pass for the generic label-printer string, filling clp800PkgDelList; it closes the
        ' reader on a match the same way as the 810 pass.
        clp800pkgCount = 0
        ReDim clp800PkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim clp800 As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While clp800.Peek <> -1 'While there are  lines in the file, continue to read
                    clp800CurrentLine = clp800.ReadLine
                    If InStr(clp800CurrentLine, "Color Label Printer") Then
                        clp800pkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve clp800PkgDelList(clp800pkgCount)
                        clp800PkgDelList(clp800pkgCount) = intLoopCounter
                        clp800.Close()
                        clp800Exists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                clp800.Close()
            End If
        Next

        ' Pass for the 400 label printer, filling clp400PkgDelList.
        clp400pkgCount = 0
        ReDim clp400PkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim clp400 As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While clp400.Peek <> -1 'While there are  lines in the file, continue to read
                    clp400CurrentLine = clp400.ReadLine
                    If InStr(clp400CurrentLine, "Color Label 400") Then
                        clp400pkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve clp400PkgDelList(clp400pkgCount)
                        clp400PkgDelList(clp400pkgCount) = intLoopCounter
                        clp400.Close()
                        clp400Exists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                clp400.Close()
            End If
        Next

        ' Pass for the Z6 device string, filling sigz6PkgDelList.
        sigz6pkgCount = 0
        ReDim sigz6PkgDelList(0)
        For intLoopCounter = 0 To UBound(myFiles)
            If My.Computer.FileSystem.FileExists(myFiles(intLoopCounter)) Then
                Dim sigz6 As StreamReader = New StreamReader(myFiles(intLoopCounter))
                While sigz6.Peek <> -1 'While there are  lines in the file, continue to read
                    sigz6CurrentLine = sigz6.ReadLine
                    If InStr(sigz6CurrentLine, "CD/DVD Printer 6") Then
                        sigz6pkgCount += 1 'increases sepkgCount by 1
                        ReDim Preserve sigz6PkgDelList(sigz6pkgCount)
                        sigz6PkgDelList(sigz6pkgCount) = intLoopCounter
                        sigz6.Close()
                        sigZ6Exists = True
                        Exit While 'Ends the while statement
                    End If
                End While
                sigz6.Close()
            End If
        Next


        'Checking for files/folders due to registry corruption
        If My.Computer.FileSystem.FileExists(systemRoot & "\system32\spool\drivers\w32x86\3\PTDPse_d.dll") = True Then
            ' Fallback evidence: driver files and data folders that remain can flag a model even
            ' when no queue or INF match was found, so leftovers can still be chosen for removal.
            seExists = True
        End If
        If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher SE") = True Then
            seExists = True
        End If
        If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher SE\") = True Then
            seExists = True
        End If
        If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher PRO") = True Then
            PROExists = True
        End If
        ' PT_DPPro_u.dll serves both PRO and XRP, so it flags only one. Example: neither found
        ' earlier and the file present, this test sets PROExists, the next test then sees
        ' PROExists True and leaves xrpExists False. If only XRP was found earlier, PROExists
        ' stays False here and the next test sets xrpExists again.
        If xrpExists = False Then
            If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\PT_DPPro_u.dll") = True Then
                PROExists = True
            End If
        End If
        If PROExists = False Then
            If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\PT_DPPro_u.dll") = True Then
                xrpExists = True
            End If
        End If
        If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher PRO\") = True Then
            PROExists = True
        End If
        ' The same rule for Bravo2_u.dll, shared by ii and XR, in the opposite order: when neither
        ' was found, XR is flagged here and the following test is skipped because xrExists is now
        ' True.
        If iiExists = False Then
            If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo2_u.dll") = True Then
                xrExists = True
            End If
        End If

        If xrExists = False Then
            If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo2_u.dll") = True Then
                iiExists = True
            End If
        End If
        ' XRP data folders in either location raise the XRP flag regardless of the shared-file
        ' rule above.
        If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Disc Publisher XRP") = True Then
            xrpExists = True
        End If
        If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Disc Publisher XRP\") = True Then
            xrpExists = True
        End If
        ' Each label printer and the Z6 are flagged by their own driver file or data folders,
        ' checked independently.
        If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\pt_400_u.dll") = True Then
            clp400Exists = True
        End If

        If My.Computer.FileSystem.DirectoryExists("C:\Documents and Settings\All Users\Application Data\PTI\Drivers\Color Label 810") = True Then
            clp810Exists = True
        End If

        If My.Computer.FileSystem.DirectoryExists(programData & "\PTI\Drivers\Color Label 810\") = True Then
            clp810Exists = True
        End If

        If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\pt_810_u.dll") = True Then
            clp810Exists = True
        End If

        If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\Bravo_d.dll") = True Then
            bravoExists = True
        End If

        If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\3\SigZ6_d.dll") = True Then
            sigZ6Exists = True
        End If


        ' The base model's driver file is checked in both the 3 and 2 subfolders under w32x86.
        If My.Computer.FileSystem.FileExists(systemRoot & "\System32\spool\drivers\w32x86\2\Bravo_d.dll") = True Then
            bravoExists = True
        End If

        'Registry document searches
        'Disc Publisher SE
        Dim seMfg
        ' seMfg is an untyped Object. A missing key leaves it Nothing, which does not equal
        ' "Torlafen".
        If seExists = False Then
            ' GetValue returns Nothing when the key is missing. It returns the default "Torlafen"
            ' when the key exists without an mfg value. A match therefore means the key exists and
            ' mfg is either absent or equal to "Torlafen". ControlSet001 is read directly.
            seMfg = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPRINT\Torlafen_Technology_Inc.Disc_Publisher_se", "mfg", "Torlafen")
            ' Only this lookup depends on the flag being False; the lookups for the other models
            ' below run whatever the earlier sources found.
            If seMfg = "Torlafen" Then
                seExists = True
            End If
        End If
        ' The Object from GetValue is converted to String implicitly. A missing key gives Nothing,
        ' which compares unequal to the default; an mfg value holding different text also leaves
        ' the flag unchanged, so only an existing key with an absent or matching mfg raises it.
        Dim proMfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Disc_Publisher_PRO", "mfg", "Torlafen")
        If proMfg = "Torlafen" Then PROExists = True

        Dim xrMfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Disc_Publisher_XR", "mfg", "Torlafen")
        If xrMfg = "Torlafen" Then xrExists = True

        Dim iiMfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Disc_Publisher_II", "mfg", "Torlafen")
        If iiMfg = "Torlafen" Then iiExists = True

        Dim xrpMfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Disc_Publisher_XRP", "mfg", "Torlafen")
        If xrpMfg = "Torlafen" Then xrpExists = True

        Dim clp810Mfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Color_Label_810", "mfg", "Torlafen")
        If clp810Mfg = "Torlafen" Then clp810Exists = True

        ' This model's device key name has a different form from the other keys, so it is matched
        ' only under exactly this path.
        Dim clp400Mfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\PTIColor_Label_400", "mfg", "Torlafen")
        If clp400Mfg = "Torlafen" Then clp400Exists = True

        Dim sigZ6Mfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.CD_Color_Printer_6", "mfg", "Torlafen")
        If sigZ6Mfg = "Torlafen" Then sigZ6Exists = True

        Dim bravoMfg As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\System\ControlSet001\Enum\USBPrint\Torlafen_Technology_Inc.Disc_Publisher", "mfg", "Torlafen")
        If bravoMfg = "Torlafen" Then bravoExists = True

        ' Boxes are only enabled here, never disabled; they stay enabled until btnRemove_Click
        ' disables them all, and a model with no evidence keeps its box in whatever state it
        ' already had.
        If bravoExists = True Then chkBravo.Enabled = True
        If iiExists = True Then chkBravo2.Enabled = True
        If PROExists = True Then chkBravoPro.Enabled = True
        If xrExists = True Then chkBravoXR.Enabled = True
        If xrpExists = True Then chkBravoXRP.Enabled = True
        If seExists = True Then chkBravoSE.Enabled = True
        If sigZ6Exists = True Then chkSignatureZ6.Enabled = True
        If clp400Exists = True Then chkLX400.Enabled = True
        If clp810Exists = True Then chkLX810.Enabled = True
        If clp800Exists = True Then chkLX800.Enabled = True

    End Sub  'Find Drivers

End Class
