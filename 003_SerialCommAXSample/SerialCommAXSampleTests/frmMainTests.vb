''' <summary>
''' Drives frmMain as a user does, through its buttons, with the modem stand-in on COM3. A timer on
''' the form's thread closes every dialog and message box that opens, and notes its title.
''' </summary>
Public Class frmMainTests
    Implements IDisposable

    Private ReadOnly modemLink As String = IO.Path.Combine(IO.Path.GetTempPath(), "serialcommax-test-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly modem As Process
    Private ReadOnly form As frmMain
    Private ReadOnly dialogs As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the thread that pumps messages, so it fires even while a
    ''' modal dialog opened by a button click runs its own message loop; that is what lets
    ''' PerformClick return instead of blocking.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 100}

    Public Sub New()
        ' The script path is quoted so a base directory with spaces stays one argument; the link
        ' path is what the script is told to create.
        modem = Process.Start(New ProcessStartInfo("python3", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "modem.py") & """ " & modemLink) With {.UseShellExecute = False})
        ' The form must not be built before the link exists, so a failed start fails the
        ' constructor after five seconds.
        WaitFor(Function() IO.File.Exists(modemLink))
        ' Set before the form is created; a later test points this variable at a missing path to
        ' make opening fail.
        Environment.SetEnvironmentVariable("SERIALCOMMAX_COM3", modemLink)
        form = New frmMain()
        form.Show()
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form closes first, while the modem process is still running.
        If Not form.IsDisposed Then form.Close()
        closer.Dispose()
        Environment.SetEnvironmentVariable("SERIALCOMMAX_COM3", Nothing)
        modem.Kill()
        ' Waiting for exit before the delete keeps the script from recreating or holding the link.
        modem.WaitForExit()
        IO.File.Delete(modemLink)
    End Sub

    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        ' ToArray takes a snapshot, because closing a form changes OpenForms during the loop.
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If open IsNot form Then
                ' The title is recorded before Close, while the form is still valid.
                dialogs.Add(open.Text)
                open.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pumps the form's messages until the condition holds, for five seconds at most.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(5)
        Do Until condition() OrElse Date.Now > deadline
            ' DoEvents lets timer ticks and the form's events run on this thread between checks.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' The condition is evaluated again, so a timeout fails the test instead of passing
        ' silently.
        Assert.True(condition())
    End Sub

    ''' <summary>
    ''' ON, OFF and Send Command's Enabled.
    ''' </summary>
    Private Function Buttons() As Boolean()
        Return {form.cmdOn.Enabled, form.cmdOff.Enabled, form.cmdATCommand.Enabled}
    End Function

    <Fact>
    Public Sub StartListsTheLinesAndSelectsTheFirst()
        Assert.Equal({"Stand-in Data Voice Modem", "Stand-in IP Voice Line"}, form.Combo1.Items.Cast(Of String)())
        Assert.Equal(0, form.Combo1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub LineInfoAndLocalInformationShowInResults()
        form.Combo1.SelectedIndex = 1
        form.cmdLineInfo.PerformClick()
        form.cmdLocInfo.PerformClick()
        Assert.Contains("Device Name:Stand-in IP Voice Line" & vbCrLf, form.txtResults.Text)
        Assert.Contains("Comm Port:-1" & vbCrLf, form.txtResults.Text)
        Assert.EndsWith("Local country Code:1" & vbCrLf & "Local city Code:212" & vbCrLf, form.txtResults.Text)
    End Sub

    <Fact>
    Public Sub OnSendCommandShowsOKAndOffPutsTheButtonsBack()
        form.cmdOn.PerformClick()
        Assert.Equal({False, True, True}, Buttons())
        form.cmdATCommand.PerformClick()
        ' The reply arrives asynchronously, so messages are pumped until it appears.
        WaitFor(Function() form.txtResults.Text.Contains("OK"))
        form.cmdOff.PerformClick()
        Assert.Equal({True, False, False}, Buttons())
        Assert.Empty(dialogs)
    End Sub

    <Fact>
    Public Sub OnForALineWithoutAPortChangesNothing()
        form.Combo1.SelectedIndex = 1
        form.cmdOn.PerformClick()
        ' One pass of pending messages gives any dialog a chance to be caught before the check.
        Application.DoEvents()
        Assert.Equal({True, False, False}, Buttons())
        Assert.Empty(dialogs)
    End Sub

    <Fact>
    Public Sub AnUnopenablePortShowsTheErrorAndLeavesTheButtons()
        Dim message As String = Nothing
        AddHandler form.cComm1.Error, Sub(sender, e) message = e.sErrMessage
        Environment.SetEnvironmentVariable("SERIALCOMMAX_COM3", modemLink & ".missing")
        form.cmdOn.PerformClick()
        Assert.Equal(form.cComm1.GetSystemMessage(2), message)
        ' The single entry is the error message box, which the timer closed inside the click.
        Assert.Equal(1, dialogs.Count)
        Assert.Equal({True, False, False}, Buttons())
    End Sub

    <Fact>
    Public Sub LocalPropertiesAndConfigOpenTheirDialogs()
        form.cmdLocProp.PerformClick()
        form.cmdConfig.PerformClick()
        ' Titles come in click order, because each dialog is closed before the next click runs.
        Assert.Equal({"Dialing Properties", "Stand-in Data Voice Modem Properties"}, dialogs)
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesThePort()
        form.cmdOn.PerformClick()
        form.Close()
        Assert.Equal(0, form.cComm1.NumOfLines())
        Assert.Equal(6, form.cComm1.CommWrite("AT" & vbCr))
    End Sub
End Class
