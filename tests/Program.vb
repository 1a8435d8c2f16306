''' <summary>
''' Runs the program in this process as its user starts it (its Sub Main, on a thread of its own)
''' and drives its windows as the user does, by their titles and the names of their controls.
''' </summary>
Friend Class Program
    Implements IDisposable

    Private Shared ReadOnly openForms As FormCollection
    Private ReadOnly ui As Thread
    Public ReadOnly Main As Form

    Shared Sub New()
        ' Taken on the test's thread before any program's thread starts, so that Application's set-up,
        ' which opens Mono's X connection, runs on one thread and not on two at once.
        openForms = Application.OpenForms
    End Sub

    Public Sub New()
        ui = New Thread(Sub() GetType(ElvaDex.frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}))
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Answer("Notice")
        Main = WaitForm("Torlafen Driver Remover")
    End Sub

    ''' <summary>The visible window with this title, or Nothing.</summary>
    Public Shared Function OpenForm(ByVal title As String) As Form
        Try
            For Each form As Form In openForms
                If form.Text = title AndAlso form.Visible Then Return form
            Next
        Catch ex As InvalidOperationException
        End Try
        Return Nothing
    End Function

    Public Shared Function WaitForm(ByVal title As String) As Form
        For tries = 1 To 900
            Dim form = OpenForm(title)
            If form IsNot Nothing Then Return form
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("No window """ & title & """")
    End Function

    ''' <summary>The control of this type on the form whose name or text this is.</summary>
    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal nameOrText As String) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso (child.Name = nameOrText OrElse child.Text = nameOrText) Then Return child
            Dim inner = Find(Of T)(child, nameOrText)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the button and returns at once, while what it opens may still be up.</summary>
    Public Shared Sub Click(ByVal form As Form, ByVal button As String)
        form.BeginInvoke(Sub() Find(Of Button)(form, button).PerformClick())
    End Sub

    ''' <summary>Clicks OK on the message box with this title once it shows, and waits till it is gone.</summary>
    Public Shared Sub Answer(ByVal title As String)
        Dim box = WaitForm(title)
        Click(box, "OK")
        For tries = 1 To 600
            If Not box.Visible Then Return
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("""" & title & """ stays up")
    End Sub

    Public Sub FindDrivers()
        Main.Invoke(Sub() Find(Of Button)(Main, "btnFind").PerformClick())
    End Sub

    Public Sub RemoveDriverFiles()
        Click(Main, "btnRemove")
    End Sub

    ''' <summary>Ticks the boxes, as a user can tick only enabled ones.</summary>
    Public Sub Tick(ParamArray boxes() As String)
        For Each name In boxes
            Main.Invoke(Sub()
                            Dim box = Find(Of CheckBox)(Main, name)
                            If Not box.Enabled Then Throw New InvalidOperationException(name & " is disabled")
                            box.Checked = True
                        End Sub)
        Next
    End Sub

    ''' <summary>The names of the enabled model boxes, in the order of their names.</summary>
    Public Function Enabled() As String()
        Return Main.Invoke(Function() Find(Of GroupBox)(Main, "GroupBox1").Controls.OfType(Of CheckBox).Where(Function(box) box.Enabled).Select(Function(box) box.Name).OrderBy(Function(name) name, StringComparer.Ordinal).ToArray())
    End Function

    ''' <summary>Whether the program's Sub Main has returned within the time.</summary>
    Public Function Ended() As Boolean
        Return ui.Join(10000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If ui.IsAlive Then Main.BeginInvoke(Sub() openForms.Cast(Of Form).ToList().ForEach(Sub(form) form.Close()))
        ui.Join(30000)
        ' Has Mono send the X server the unmapping of the program's windows, held back once their
        ' thread has ended, so that no stale window stays on the screen.
        Application.DoEvents()
    End Sub
End Class
