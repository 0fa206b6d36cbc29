' Uploads a firmware hex file from disk to a device over a serial port. Picking a device sets the
' file dialog's name and filter, the confirmation text, the success reply to expect and which of
' two send paths btnSend_Click takes. One path writes the file one character at a time, watching
' for error codes and then optionally for a success reply. The other, VM2xUpdate, sends the file
' line by line and needs a reply after each line. Both paths share the class-level flag and hand
' it to Auswertung, which either closes the form or resets the controls; device and port indices
' are saved on closing and restored on load.
Imports System.IO.Ports
Imports System.Text

Public Class frmMain
    Public progname As String = "PELSANOR Firmware Updater"
    ''' <summary>
    ''' Line settings used by every OpenSerialPort call in this class; baudrate, datenbits, stopbits
    ''' and parity only get their values in frmMain_Load, so no port may be opened before the form
    ''' has loaded.
    ''' </summary>
    Private baudrate As Integer, datenbits As Integer, paritybit As Integer, startbit As Integer = 1
    Private stopbits As StopBits, parity As Parity
    ''' <summary>
    ''' Whole firmware file as ASCII text, set in ofdFirmwarefile_FileOk; it is cleared to "" after
    ''' a character-path error and at the end of VM2xUpdate, so a file must be loaded again before
    ''' the next send.
    ''' </summary>
    Private firmwarecontent As String
    ''' <summary>
    ''' updatemeldung is the Yes/No prompt shown before sending; erfolgsmeldung is the reply the
    ''' character path waits for after sending, and "" means success needs no reply.
    ''' </summary>
    Private updatemeldung As String, erfolgsmeldung As String
    Private E1 As String = My.Resources.strE1
    Private E2 As String = My.Resources.strE2
    ''' <summary>
    ''' Matches the whole reply text exactly, so "E2" returns the E2 message but "E2" followed by a
    ''' line break returns ""; callers treat "" as no error.
    ''' </summary>
    Private Function Updateerror(ByVal Uperror As String) As String
        Select Case Uperror
            Case "E1"
                Return E1
            Case "E2"
                Return E2
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Timing fields for the character path's reply wait; VM2xUpdate declares its own locals with
    ''' the same names.
    ''' </summary>
    Private starttime As Date
    Private dauer As TimeSpan
    ''' <summary>
    ''' Outcome of the last send, shared by btnSend_Click, VM2xUpdate and Auswertung; the character
    ''' path does not reset it before a new send, so it starts from the previous run's value.
    ''' </summary>
    Private flag As Boolean = False
    ''' <summary>
    ''' Chooses the line-by-line VM2xUpdate path; the device cases set it False only for M208 and
    ''' VM30 and True for all others.
    ''' </summary>
    Private bVM2X As Boolean = False
    ''' <summary>
    ''' Set only for VS1x and M14 and cleared on every device change; makes VM2xUpdate call
    ''' Empfangsbereitschaft_setzen before sending.
    ''' </summary>
    Private bUpdatebereitschaftHerstellen = False
    ''' <summary>
    ''' Major and minor version joined by a dot, then a space and the language resource, e.g.
    ''' version 2.5 gives "2.5 " followed by that text.
    ''' </summary>
    Public version As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " " & My.Resources.strLanguage
    ''' <summary>
    ''' On success, shows the message and closes the form; on failure, restores the controls hidden
    ''' by btnSend_Click and puts back the lblWarning text the character path may have replaced with
    ''' the waiting message.
    ''' </summary>
    Private Sub Auswertung(ByVal flag As Boolean)
        Me.Focus()
        If flag Then
                MessageBox.Show(My.Resources.strUpdateSuccess & vbCrLf & My.Resources.strCloseProg, progname, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.Close()
        Else
            MessageBox.Show(My.Resources.strError, progname, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.lblWarning.Visible = False
            lblWarning.Text = My.Resources.strWarning
            llAbout.Visible = True
            llFirmwarefile.Visible = True
            niUpdater.Visible = False
            pbStatus.Value = 0
        End If

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = progname
        Me.Icon = My.Resources.flashram
        niUpdater.Icon = My.Resources.flashram
        Try
            ' Setting the index also raises cbDevices_SelectedIndexChanged, which fills the filter
            ' and messages; a stored index outside the list throws ArgumentException, and then
            ' loading a file is blocked.
            cbDevices.SelectedIndex = My.Settings.Geräteindex
        Catch ex As ArgumentException
            MessageBox.Show(My.Resources.strNoDevice, progname, MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnLoad.Enabled = False
        End Try

        ' The saved port index is a position in this list, so if the set of ports on the machine
        ' changes, the same index can select a different port; a failed restore leaves no port
        ' selected.
        For Each Comport As String In My.Computer.Ports.SerialPortNames
            cbComPorts.Items.Add(Comport)
        Next
        Try
            cbComPorts.SelectedIndex = My.Settings.ComPortIndex
        Catch ex As ArgumentException
        End Try

        ' Fixed line format for every device: 9600 baud, 7 data bits, even parity, one stop bit.
        baudrate = 9600
        datenbits = 7
        stopbits = StopBits.One
        parity = Parity.Even
        paritybit = 1
    End Sub
    Private Sub cbDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDevices.SelectedIndexChanged
        ' Default filter built from the item text, e.g. item "M208" gives
        ' "M208-Firmwarefile|M208.hex"; several cases below overwrite it with a fixed file name.
        ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|" & cbDevices.SelectedItem.ToString & ".hex"
        lblInstrument.Text = My.Resources.strInto & cbDevices.SelectedItem.ToString & "."
        ' Send stays disabled until a file is picked for the newly chosen device.
        btnSend.Enabled = False
        bUpdatebereitschaftHerstellen = False
        ' Select Case True runs only the first case whose Contains test holds, so the order
        ' decides when one name appears inside another item's text; if no case matches, the
        ' messages and flags keep the previous device's values.
        Select Case True
            Case cbDevices.SelectedItem.ToString.Contains("M208")
                ofdFirmwarefile.FileName = "M208.hex"
                updatemeldung = My.Resources.strM208
                erfolgsmeldung = "OK"
                bVM2X = False
            Case cbDevices.SelectedItem.ToString.Contains("VM30")
                ofdFirmwarefile.FileName = "VM30.hex"
                updatemeldung = My.Resources.strVM30x
                erfolgsmeldung = "OK"
                bVM2X = False
            ' VM22, VM24 and VM25 all use the same file name VM2x.hex, and the filter shows only
            ' that name.
            Case cbDevices.SelectedItem.ToString.Contains("VM22")
                ofdFirmwarefile.FileName = "VM2x.hex"
                ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|VM2x.hex"
                updatemeldung = My.Resources.strVM2x
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM23")
                ofdFirmwarefile.FileName = "VM23.hex"
                ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|VM23.hex"
                updatemeldung = My.Resources.strVM2x
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM24")
                ofdFirmwarefile.FileName = "VM2x.hex"
                ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|VM2x.hex"
                updatemeldung = My.Resources.strVM2x
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM25")
                ofdFirmwarefile.FileName = "VM2x.hex"
                ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|VM2x.hex"
                updatemeldung = My.Resources.strVM2x
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("M70")
                ofdFirmwarefile.FileName = "M70.hex"
                updatemeldung = My.Resources.strM70
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM40A/B")
                ofdFirmwarefile.FileName = "VM40.hex"
                ofdFirmwarefile.Filter = cbDevices.SelectedItem.ToString & "-Firmwarefile|VM40.hex"
                updatemeldung = My.Resources.strVM40
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM40C")
                ofdFirmwarefile.FileName = "VM40C.hex"
                updatemeldung = My.Resources.strVM40
                erfolgsmeldung = ""
                bVM2X = True
            Case cbDevices.SelectedItem.ToString.Contains("VM31")
                ofdFirmwarefile.FileName = "VM31.hex"
                updatemeldung = My.Resources.strVM31
                erfolgsmeldung = ""
                bVM2X = True
            ' VS1x and M14 also have the device readied by Empfangsbereitschaft_setzen before the
            ' file is sent.
            Case cbDevices.SelectedItem.ToString.Contains("VS1x")
                ofdFirmwarefile.FileName = "VS1x.hex"
                updatemeldung = My.Resources.strVS1x
                erfolgsmeldung = ""
                bVM2X = True
                bUpdatebereitschaftHerstellen = True
            Case cbDevices.SelectedItem.ToString.Contains("M14")
                ofdFirmwarefile.FileName = "M14.hex"
                updatemeldung = My.Resources.strM14
                erfolgsmeldung = ""
                bVM2X = True
                bUpdatebereitschaftHerstellen = True
        End Select
    End Sub
    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        ofdFirmwarefile.ShowDialog()
    End Sub
    Private Sub ofdFirmwarefile_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdFirmwarefile.FileOk
        ' Encoding.ASCII turns any byte above 127 into "?", so the text sent can differ from the
        ' file for non-ASCII content.
        firmwarecontent = My.Computer.FileSystem.ReadAllText(ofdFirmwarefile.FileName, System.Text.Encoding.ASCII)
        btnSend.Enabled = True
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If MessageBox.Show(updatemeldung, progname, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            lblWarning.Visible = True
            llAbout.Visible = False
            llFirmwarefile.Visible = False
            niUpdater.Visible = True
            ' The character path sets the value to i + 1, so the last character reaches this
            ' maximum; VM2xUpdate sets its own maximum.
            pbStatus.Maximum = firmwarecontent.Length
            ' Repainting before the blocking Sleep makes the warning and tray icon show while the
            ' UI thread is paused.
            Me.Refresh()
            System.Threading.Thread.Sleep(2000)
            If bVM2X = True Then
                Call VM2xUpdate()
                Exit Sub
            Else
                Dim i As Integer
                Dim answer As String, erfolgsantwort As String = ""
                Try
                    ' Leaving the Using block, including through Exit Sub and GoTo, closes and
                    ' disposes the port.
                    Using com As SerialPort = My.Computer.Ports.OpenSerialPort(cbComPorts.SelectedItem.ToString, baudrate, parity, datenbits, stopbits)
                        com.Handshake = Handshake.None
                        com.DtrEnable = False
                        com.RtsEnable = False
                        com.ReadTimeout = 1000
                        ' After each character, any received bytes are read after a 20 ms pause;
                        ' only an exact E1 or E2 reply stops the send, e.g. an error after
                        ' character 400 of 1000 leaves progress at 400, clears the file and
                        ' returns without calling Auswertung.
                        For i = 0 To firmwarecontent.Length - 1
                            com.Write(firmwarecontent.Chars(i))
                            pbStatus.Value = i + 1
                            If com.BytesToRead >= 1 Then
                                System.Threading.Thread.Sleep(20)
                                answer = com.ReadExisting
                                If Not Updateerror(answer) = "" Then
                                    MessageBox.Show(Updateerror(answer) & vbCrLf & My.Resources.strRestartUpdate, progname, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                                    pbStatus.Value = 0
                                    lblWarning.Visible = False
                                    firmwarecontent = ""
                                    btnSend.Enabled = False
                                    llAbout.Visible = True
                                    llFirmwarefile.Visible = True
                                    Exit Sub
                                End If
                            End If
                        Next
                        ' An empty erfolgsmeldung counts as success once every character is
                        ' written; GoTo skips the wait and leaves the Using block.
                        If erfolgsmeldung = "" Then
                            flag = True
                            GoTo Meldung
                        End If
                    lblWarning.Text = My.Resources.strWaitforAnswer
                    lblWarning.Refresh()
                    starttime = Now
                    dauer = Now - starttime
                    ' Polls for up to 3 seconds, gathering the reply as it arrives in parts. A reply
                    ' containing erfolgsmeldung ends the wait; one still without it means failure.
                    ' If nothing arrives, flag keeps its current value.
                    While dauer.Seconds < 3
                        If com.BytesToRead >= 1 Then
                            erfolgsantwort &= com.ReadExisting
                            ' Replies are joined across reads, so "O" then "K" first sets flag
                            ' False and then, as "OK", sets it True.
                            If erfolgsantwort.Contains(erfolgsmeldung) Then
                                flag = True
                                Exit While
                            Else
                                flag = False
                                dauer = Now - starttime
                            End If
                        Else
                            dauer = Now - starttime
                        End If
                    End While
                    End Using
                Catch ex As Exception
                    ' Any exception while opening, writing or waiting, including having no port
                    ' selected, ends here without calling Auswertung.
                    MessageBox.Show(My.Resources.strComPortError, progname, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    lblWarning.Visible = False
                    llAbout.Visible = True
                    llFirmwarefile.Visible = True
                    niUpdater.Visible = False
                    Exit Sub
                End Try
            End If
' Reached after the reply wait or directly by the GoTo for devices with no success reply.
Meldung:
            Me.Refresh()
            Me.Focus()
            Call Auswertung(flag)
        End If
    End Sub
    ''' <summary>
    ''' Sends the file line by line, waiting for a reply after each line and turning error replies
    ''' or silence into exceptions; every outcome is mapped to flag, followed by the same cleanup
    ''' and then Auswertung.
    ''' </summary>
    Private Sub VM2xUpdate()
        Try
            ' The readiness command is sent over its own short-lived connection; the 5 s pause
            ' comes before the port is opened again, and DoEvents processes the UI messages queued
            ' meanwhile.
            If bUpdatebereitschaftHerstellen = True Then
                Call Empfangsbereitschaft_setzen()
                Threading.Thread.Sleep(5000)
                Application.DoEvents()
            End If
            Using com As SerialPort = My.Computer.Ports.OpenSerialPort(cbComPorts.SelectedItem.ToString, baudrate, parity, datenbits, stopbits)
                com.Handshake = Handshake.None
                com.DtrEnable = False
                com.RtsEnable = False
                com.ReadTimeout = 1000

                Dim starttime As Date, dauer As TimeSpan
                Dim answer As String, lines As String()
                ' The final element, whatever follows the last CRLF, is never sent: "A\r\nB\r\n"
                ' splits into "A", "B" and "", so two lines go out; a file with LF-only endings is
                ' treated as one line.
                lines = Split(firmwarecontent, vbCrLf)
                pbStatus.Maximum = lines.Length - 1
                Dim i As Integer
                For i = 0 To lines.Length - 2
                    zeilenindex = i
                    com.Write(lines(i) & vbCrLf)
                    starttime = Now
                    ' Spins until at least one byte arrives and throws once the seconds part of
                    ' the elapsed time is above 5.
                    While com.BytesToRead = 0
                        dauer = Now - starttime
                        If dauer.Seconds > 5 Then
                            Throw New TimeoutException
                        End If
                    End While
                    answer = com.ReadExisting
                    ' Any reply containing "/n" or "E2" leads to the E2 message, one containing
                    ' "E1" to the wrong-device message, and any other reply counts as
                    ' acknowledgement.
                    Select Case True
                        Case answer.Contains("/n")
                            Throw New ArgumentOutOfRangeException
                        Case answer.Contains("E1")
                            Throw New ArgumentNullException
                        Case answer.Contains("E2")
                            Throw New ArgumentOutOfRangeException
                    End Select
                    pbStatus.Value = i
                    Me.Refresh()
                Next
            End Using
            ' Reached only after every line got an accepted reply.
            flag = True
        Catch err As TimeoutException
            MessageBox.Show(My.Resources.strTimeout + vbCrLf + My.Resources.strRestartUpdate, progname, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            flag = False
        Catch err As ArgumentOutOfRangeException
            MessageBox.Show(My.Resources.strE2 + vbCrLf + My.Resources.strRestartUpdate, progname, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            flag = False
        Catch err As ArgumentNullException
            MessageBox.Show(My.Resources.strWrongDevice + vbCrLf + My.Resources.strRestartUpdate, progname, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            flag = False
        Catch err As Exception
            MessageBox.Show(My.Resources.strUnknowError + vbCrLf + err.Message + vbCrLf + My.Resources.strRestartUpdate, progname, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            flag = False
        End Try
        ' Runs after success and after every caught error, so the file must be loaded and send
        ' enabled again before another attempt.
        pbStatus.Value = 0
        lblWarning.Visible = False
        firmwarecontent = ""
        btnSend.Enabled = False
        llAbout.Visible = True
        llFirmwarefile.Visible = True
        Me.Refresh()
        Me.Focus()
        Call Auswertung(flag)
    End Sub

    Dim zeilenindex As Integer
    ''' <summary>
    ''' Writes one fixed command ended by LF and waits 1 s before the port closes; errors are
    ''' swallowed, so VM2xUpdate carries on and any port fault appears when it opens the port
    ''' itself.
    ''' </summary>
    Private Sub Empfangsbereitschaft_setzen()
        Try
            Using com As SerialPort = My.Computer.Ports.OpenSerialPort(cbComPorts.SelectedItem.ToString, baudrate, parity, datenbits, stopbits)
                com.Handshake = Handshake.None
                com.DtrEnable = False
                com.RtsEnable = False
                com.ReadTimeout = 1000
                com.Write("#P1410" & vbLf)
                Threading.Thread.Sleep(1000)
            End Using
        Catch err As Exception
        End Try
    End Sub

    Private Sub llFirmwarefile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFirmwarefile.LinkClicked
        OpenAddress(My.Resources.strDownloadlink)
        llFirmwarefile.LinkVisited = True
    End Sub
    Private Sub llAbout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llAbout.LinkClicked
        frmAbout.Show()
        llAbout.LinkVisited = True
    End Sub
    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, and assigning -1 on the next load clears the
    ''' selection without throwing.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.Geräteindex = cbDevices.SelectedIndex
        My.Settings.ComPortIndex = cbComPorts.SelectedIndex
    End Sub
End Class
