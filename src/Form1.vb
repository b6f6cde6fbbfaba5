' Drives a Windows Forms tool that discovers access points and services them. On load it hides the
' debug labels, ends an older running copy of itself, and starts a background thread running
' ListenToDFR alongside two UI timers. Timer1 polls flags such as Need2add and APFound every 100
' ms and fills up to three rows of address, serial and name labels. Each row's buttons stop the
' search and then send an identify or reset request, open a web page, or stream a Mondo file block
' by block. Each block waits for an acknowledgment or a one-second AckTimeout. Every long wait
' spins on Application.DoEvents, so the UI keeps processing events while shared flags change.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Threading

Public Class Form1

    Dim timerdone As Boolean
    ''' <summary>
    ''' The upper bound is inclusive in VB, so this buffer holds 1,000,001 bytes.
    ''' </summary>
    Public bytArray(1000000) As Byte
    Public Const STARTBYTE As Integer = &HFD
    Public Const ENDBYTE As Integer = &HFE
    Public Const SENDMONDO = &H42
    ''' <summary>
    ''' Delay60 and DelayTimer_Tick share these two fields: the tick counts seconds up to 60 and
    ''' then sets delaydone, which ends Delay60's wait loop.
    ''' </summary>
    Public delaydone As Boolean
    Public delaycount As Integer
    ''' <summary>
    ''' StartSearch sets this to 0, and the first Timer3 tick after that sets it to 1.
    ''' </summary>
    Public Timer3Ticked As Integer
    Public DevCount As Integer
    ''' <summary>
    ''' A Thread object can be started only once, so this instance serves the first search;
    ''' Button2_Click puts a fresh one here once that search has ended, so the jobs that stop the
    ''' search still reach it.
    ''' </summary>
    Dim Searchthread As New System.Threading.Thread(AddressOf ListenToDFR)
    Public DebugMode As Boolean


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        '*********************************************************************************************
        'change these to change debug mode as needed
        DebugMode = False


        ' The four statistics labels and OutAddress stay hidden unless DebugMode is True. Timer1
        ' still updates their text either way.
        If DebugMode = False Then
            OutAddress.Visible = False
            Label13.Visible = False
            Label14.Visible = False
            Label15.Visible = False
            Label16.Visible = False

        End If

        Label2.Text = ""
        Me.Text = "Dialog UVHF Discovery App V" + Application.ProductVersion
        ' This runs before StartSearch, so an older copy is ended before this one starts
        ' listening.
        KillOldInstances()
        StartSearch()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Exit Sub
    End Sub


    Sub KillOldInstances()
        Dim processlist() As Process
        Dim processname As String
        processname = Process.GetCurrentProcess.ProcessName()
        processlist = Process.GetProcessesByName(processname)
        ' Only the first two processes returned are compared, and the one with the earlier
        ' StartTime is killed. With three or more copies running, the rest are left alone.
        If processlist.Length > 1 Then
            If processlist(0).StartTime < processlist(1).StartTime Then
                processlist(0).Kill()
            Else
                processlist(1).Kill()
            End If
        End If



    End Sub
    Sub StartSearch()

        Try
            Timer1.Interval = 100
            Timer1.Enabled = True
            Timer3.Interval = 1000
            Timer3.Enabled = True
            Label3.Text = "Searching"
            Label3.TextAlign = ContentAlignment.MiddleCenter
            DiscoveryRunning = True
            Timer3Ticked = 0
            ' Searchthread can be started only once. Starting it a second time throws, and the
            ' Catch reports that in a message box.
            Searchthread.Start()
        Catch ex As Exception
            MsgBox("Error in StartSearch: " + Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Re-arms the same timers as StartSearch and sends a fresh broadcast. It restarts the listener
    ''' only when the old thread has ended.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Timer1.Interval = 100
        Timer1.Enabled = True
        Timer3.Interval = 1000
        Timer3.Enabled = True
        Label3.Text = "Searching"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        BroadcastToDFR()
        If Not Searchthread.IsAlive Then
            Searchthread = New System.Threading.Thread(AddressOf ListenToDFR)
            Searchthread.Start()
        End If
        ' The click handler does not return until found becomes True. Meanwhile DoEvents keeps the
        ' timers and other events running.
        While found = False
            Application.DoEvents()

        End While


    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Static, so its value survives between ticks. It advances 0→1→2→3, so successive APFound
        ' ticks fill rows 1, 2 and 3, and after that the branch writes nothing.
        Static loopcount As Integer
        If ProgressBar1.Value = 100 Then
            ProgressBar1.Value = 0
        End If
        ProgressBar1.Value = ProgressBar1.Value + 1
        ' Need2add is cleared before AddToList runs, so each raise of the flag adds at most one
        ' entry.
        If (Need2add) Then
            Need2add = False
            AddToList()
        End If
        If (APFound) Then
            ' do the labels
            If loopcount = 0 Then
                ip1.Text = BLAddress
                sn1.Text = BLSN(thistarget)
                n1.Text = BLName(thistarget)
                loopcount = 1
                Application.DoEvents()
            ElseIf loopcount = 1 Then
                ip2.Text = BLAddress
                sn2.Text = BLSN(thistarget)
                n2.Text = BLName(thistarget)
                loopcount = 2
                Application.DoEvents()
            ElseIf loopcount = 2 Then
                ip3.Text = BLAddress
                sn3.Text = BLSN(thistarget)
                n3.Text = BLName(thistarget)
                loopcount = 3
                Application.DoEvents()
            End If
        End If
        ' The label shows ResponseTime.Seconds minus 2. For example, a value of 5 seconds displays
        ' as 3.
        Label13.Text = "Last Response Time: " + CStr(ResponseTime.Seconds - 2)
        Label14.Text = "Missed: " + CStr(missedresponses)
        Label15.Text = "Sent: " + CStr(BroadcastCount)
        Label16.Text = "Received: " + CStr(RXCount)

    End Sub

    ''' <summary>
    ''' End terminates the whole process at once, without running further form events.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        End
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        ' Toggling visibility once a second makes the status text blink.
        Label3.Visible = Not Label3.Visible
        Timer3Ticked = 1
        If DebugMode = True Then
            OutAddress.Visible = True
            OutAddress.Text = "Broadcasting to " + APAddress

        End If

        DB1.Text = OurAddress

    End Sub

    ''' <summary>
    ''' Blocks for about 60 seconds. DelayTimer ticks once a second, and each tick moves the bar,
    ''' whose maximum is set to 60 here so one tick equals one step.
    ''' </summary>
    Sub Delay60()
        delaydone = False
        delaycount = 0
        DelayTimer.Interval = 1000
        DelayTimer.Enabled = True
        Label3.Visible = True
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 60
        Label3.Text = "Erasing Flash Memory on Access Point"
        While delaydone = False
            Application.DoEvents()
        End While
    End Sub

    Private Sub Timer4_Tick(sender As Object, e As EventArgs)
        End
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Records BLAddress once and reveals the next row of controls. The name, serial and address
    ''' come from BLName and BLSN at index thistarget.
    ''' </summary>
    Sub AddToList()
        'go to a loop that addes the stuff to text boxes
        Dim duplicateAP As Boolean
        duplicateAP = False
        Try
            ' The scan runs from 0 through ListCount inclusive, so it also reads the slot that is
            ' about to be filled.
            For i = 0 To ListCount
                If BLAddressList(i) = BLAddress Then
                    duplicateAP = True
                End If
            Next
            ' A repeated address leaves ListCount and the UI unchanged.
            If duplicateAP = False Then
                BLAddressList(ListCount) = BLAddress
                ListCount = ListCount + 1
                ' Only the first three distinct addresses get a visible row. A fourth is still
                ' stored and counted, but no case matches it.
                Select Case ListCount
                    Case 1
                        sn1.Text = BLSN(thistarget)
                        n1.Text = BLName(thistarget)
                        ip1.Text = BLAddress
                        sn1.Visible = True
                        n1.Visible = True
                        ip1.Visible = True
                        b1.Visible = True
                        Button1.Visible = True
                        Button7.Visible = True
                        Button22.Visible = True
                        Application.DoEvents()
                    Case 2
                        sn2.Text = BLSN(thistarget)
                        n2.Text = BLName(thistarget)
                        ip2.Text = BLAddress
                        sn2.Visible = True
                        n2.Visible = True
                        ip2.Visible = True
                        b2.Visible = True
                        Button18.Visible = True
                        Button16.Visible = True
                        Button21.Visible = True
                    Case 3
                        sn3.Text = BLSN(thistarget)
                        n3.Text = BLName(thistarget)
                        ip3.Text = BLAddress
                        sn3.Visible = True
                        n3.Visible = True
                        ip3.Visible = True
                        b3.Visible = True
                        Button19.Visible = True
                        Button17.Visible = True
                        Button20.Visible = True
                End Select

            End If

        Catch ex As Exception
            MsgBox("Error in AddToList: " + Err.Description)
        End Try
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' b1, b2 and b3 open the web page for rows 0, 1 and 2, setting IPTimeout first.
    ''' </summary>
    Private Sub b1_Click(sender As Object, e As EventArgs) Handles b1.Click
        IPTimeout = True
        LaunchWebpage(0)
    End Sub

    Private Sub b2_Click(sender As Object, e As EventArgs) Handles b2.Click
        IPTimeout = True
        LaunchWebpage(1)
    End Sub

    Private Sub b3_Click(sender As Object, e As EventArgs) Handles b3.Click
        IPTimeout = True
        LaunchWebpage(2)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        WhichAP = 0
        OpenMondo()
        ' Unlike Button4 and Button6, this sends a start command first and skips the
        ' acknowledgment wait while MondoIndex is still 0.
        SendMondoStart(0)
        While (MondoIndex < Mondosize)
            GotAck = False
            Timedout = False
            ListenForACK()
            ' While MondoIndex is 0 there is no wait, so the loop goes straight to the next
            ' ListenForACK.
            If MondoIndex > 0 Then
                StartWatchdog()
                While (GotAck = False And Timedout = False)
                    Application.DoEvents()
                End While
            End If
            Label9.Text = CStr(MondoIndex)
            Application.DoEvents()
        End While
    End Sub
    ''' <summary>
    ''' Timedout is cleared before the timer is enabled, so a stale True cannot end the next wait
    ''' early.
    ''' </summary>
    Sub StartWatchdog()
        Timedout = False
        AckTimeout.Interval = 1000
        AckTimeout.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabling the timer makes each watchdog fire once per StartWatchdog call.
    ''' </summary>
    Private Sub AckTimeout_Tick(sender As Object, e As EventArgs) Handles AckTimeout.Tick
        Timedout = True
        AckTimeout.Enabled = False
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        WhichAP = 0
        OpenMondo()
        While (MondoIndex < Mondosize)
            GotAck = False
            Timedout = False
            ListenForACK()
            StartWatchdog()
            While (GotAck = False And Timedout = False)
                Application.DoEvents()
            End While
            Label9.Text = CStr(MondoIndex)
            Application.DoEvents()
        End While

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ListenToWIFI()

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        WhichAP = 0
        OpenMondo()
        While (MondoIndex < Mondosize)
            GotAck = False
            Timedout = False
            ListenForACK()
            StartWatchdog()
            While (GotAck = False And Timedout = False)
                Application.DoEvents()
            End While
            Label9.Text = CStr(MondoIndex)
            Application.DoEvents()
        End While

    End Sub

    ''' <summary>
    ''' One handler serves the Mondo-send buttons of all three rows (Button7, Button16, Button17).
    ''' The target comes from the Tag of the clicked button.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click, Button16.Click, Button17.Click

        Timer1.Enabled = False
        Timer3.Enabled = False
        ' Stops the discovery listener before the transfer starts, so it is not running during the
        ' transfer.
        Searchthread.Abort()
        WhichAP = sender.tag

        OpenMondo()

        Label3.Text = "Sending Mondo file to Access Point"
        Label3.Visible = True

        ProgressBar1.Value = 0
        ' The loop ends only when MondoIndex reaches Mondosize. Each pass waits up to one second
        ' for GotAck and then moves on even without one.
        While (MondoIndex < Mondosize)
            GotAck = False
            Timedout = False
            ListenForACK()
            ProgressBar1.Maximum = 100
            ' Floating-point division, so progress is not cut to 0, e.g. 512 / 2048 * 100 = 25. The
            ' last block can run past the end of the file, so the count is capped at its size.
            ProgressBar1.Value = CInt((Math.Min(MondoIndex, Mondosize) / Mondosize) * 100)
            StartWatchdog()
            While (GotAck = False And Timedout = False)
                Application.DoEvents()
            End While
            Label9.Text = CStr(MondoIndex)
            Application.DoEvents()
        End While
        Label3.Text = "Mondo File sent to AP!"

    End Sub

    ''' <summary>
    ''' Sets the bar to the elapsed seconds each tick. At 60 it ends the wait in Delay60 and
    ''' restores the transfer status text.
    ''' </summary>
    Private Sub DelayTimer_Tick(sender As Object, e As EventArgs) Handles DelayTimer.Tick
        delaycount += 1
        If delaycount >= 60 Then
            delaydone = True
            DelayTimer.Enabled = False
            Label3.Text = "Sending Mondo file to Access Point"
            Application.DoEvents()
        End If
        ProgressBar1.Value = delaycount
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Requires that discovery has stored at least one address in slot 0 of BLAddressList.
        If BLAddressList(0) = Nothing Then
            MsgBox("Wait for Access Point discovery before programming dock Serial Number")
        Else
            Timer1.Enabled = False
            Timer3.Enabled = False
            SendDockSN()
        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        SendDockMAC()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        SendAPMAC()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        SendAPSN()
    End Sub

    ''' <summary>
    ''' Ending the process here also stops the background listener thread and any DoEvents wait loop
    ''' still running.
    ''' </summary>
    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        End
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        SendDISN()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        SendRepeaterSN()
    End Sub

    ''' <summary>
    ''' Identify buttons map rows to indexes: Button1 is 0, Button18 is 1 and Button19 is 2. Each
    ''' first stops the timers and the search thread.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPIdentify(0)

    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPIdentify(1)
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPIdentify(2)
    End Sub

    ''' <summary>
    ''' Reset buttons map rows to indexes: Button22 is 0, Button21 is 1 and Button20 is 2. Each
    ''' first stops the timers and the search thread.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPReset(0)
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPReset(1)
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Timer1.Enabled = False
        Timer3.Enabled = False
        Searchthread.Abort()
        SendAPReset(2)
    End Sub
End Class
