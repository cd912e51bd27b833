' Drives a serial and telephony-line control, cComm1, from a form. On load, Init runs first, then
' each line's device name fills Combo1, and the combo position serves as the line index for every
' later call. Opening the selected line's COM port enables AT command sending until the port is
' closed. Output from the control's events and the info buttons goes into txtResults.
Option Explicit On
Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub cmdATCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdATCommand.Click
        Dim SdataLen As Short
        Dim ReturnCode As Integer
        Dim sMsg As String

        ' A carriage return ends the command, so "ATZ" becomes 4 characters and any CommWrite
        ' result other than 4 counts as not sent.
        sMsg = txtATCommand.Text & vbCr
        SdataLen = Len(sMsg)

        ReturnCode = cComm1.CommWrite(sMsg)

        If ReturnCode <> SdataLen Then
            MsgBox("The command was not sent.")
        End If
    End Sub

    Private Sub cmdConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConfig.Click
        Dim ReturnCode As Integer

        ' The combo position is passed as the line index, and a nonzero result is left without
        ' handling.
        ReturnCode = cComm1.LineConfigDialog(Combo1.SelectedIndex)
        If ReturnCode <> 0 Then
            'Error Handling
        End If
    End Sub

    Private Sub cmdLineInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLineInfo.Click
        Dim LineInfo As SerialCommAX.LineDevCap
        Dim sMsg As String
        Dim ret As Integer

        ' LineIndex is set first, as in the load loop, so the details describe the line chosen in
        ' the combo.
        cComm1.LineIndex = Combo1.SelectedIndex
        ret = cComm1.LineGetDevDetails(LineInfo)


        sMsg = vbCrLf & "Device Name:" & LineInfo.DeviceName & vbCrLf & "Tapi Capability: " & LineInfo.TapiCapability & vbCrLf & "Max Rate: " & LineInfo.MaxRate & vbCrLf & "Support Monitor Digits: " & LineInfo.MonitorDigits & vbCrLf & "Support Generate Digits: " & LineInfo.GenerateDigits & vbCrLf & "Data Mode:" & LineInfo.MediaDatamodem & vbCrLf & "Interactivevoice:" & LineInfo.MediaInteractivevoice & vbCrLf & "Auto Voice:" & LineInfo.MediaAutomatedvoice & vbCrLf & "Comm Port:" & cComm1.GetPortNumber(Combo1.SelectedIndex) & vbCrLf
        ' This replaces the earlier results, while the location button and control events append
        ' to them.
        txtResults.Text = sMsg
        txtResults.Text = txtResults.Text & vbCrLf
    End Sub

    Private Sub cmdLocInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLocInfo.Click
        txtResults.Text = txtResults.Text & "Local country Code:" & cComm1.GetCountryCode & vbCrLf
        txtResults.Text = txtResults.Text & "Local city Code:" & cComm1.GetCityCode & vbCrLf
    End Sub

    Private Sub cmdLocProp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLocProp.Click
        cComm1.LineTranslateDialog()
    End Sub

    Private Sub cmdOff_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOff.Click
        Dim ReturnCode As Integer

        ' A zero result means the port closed, so sending is disabled and opening is enabled
        ' again.
        ReturnCode = cComm1.CommClose()
        If ReturnCode = 0 Then
            cmdOff.Enabled = False
            cmdATCommand.Enabled = False
            cmdOn.Enabled = True
        Else
            'Error Handling 
        End If
    End Sub

    Private Sub cmdOn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOn.Click
        Dim ret As Integer
        Dim port As Short

        port = cComm1.GetPortNumber(Combo1.SelectedIndex)
        ' A negative port number means the line has no usable port, so nothing is opened.
        If port < 0 Then
            Exit Sub
        End If
        cComm1.Port = port
        ' Port 3 yields "COM3", opened with the settings typed in txtSetting.
        ret = cComm1.CommOpen("COM" & port, txtSetting.Text)
        If ret = 0 Then
            cmdOff.Enabled = True
            cmdATCommand.Enabled = True
            cmdOn.Enabled = False
        End If
    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LineInfo As SerialCommAX.LineDevCap
        Dim sName As String
        Dim i As Integer
        Dim nLines As Integer

        ' Init comes before any line count or detail call.
        cComm1.Init("Trial Mode.")

        ' nLines is the last line index, so with no lines the loop runs from 0 to -1, never
        ' executes, and no selection is made.
        nLines = cComm1.NumOfLines - 1

        For i = 0 To nLines Step 1
            cComm1.LineIndex = i
            cComm1.LineGetDevDetails(LineInfo)


            sName = LineInfo.DeviceName
            Combo1.Items.Add(sName)
        Next i
        If Combo1.Items.Count > 0 Then
            Combo1.SelectedIndex = 0
        End If
    End Sub

    Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The port is closed before DeInit, reversing the order used on load.
        cComm1.CommClose()
        cComm1.DeInit()
    End Sub

    Private Sub txtResults_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResults.TextChanged
        If Len(txtResults.Text) > 0 Then
            ' For 10 characters the caret goes to position 9, and the length check keeps empty
            ' text from giving -1.
            txtResults.SelectionStart = Len(txtResults.Text) - 1
        End If
    End Sub

    Private Sub cComm1_CommEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxSerialCommAX.__cComm_CommEventEvent) Handles cComm1.CommEvent
        ' Each control message is appended on its own line.
        txtResults.Text = txtResults.Text & eventArgs.sMessage & vbCrLf
    End Sub

    Private Sub cComm1_Error(ByVal eventSender As System.Object, ByVal eventArgs As AxSerialCommAX.__cComm_ErrorEvent) Handles cComm1.Error
        MsgBox(eventArgs.sErrMessage)
    End Sub
End Class
