Imports System.IO.Ports
Imports System.Reflection
Imports TelveRel
Imports Program = TelveRel.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests frmMain's startup lists, instrument choice, file loading, saved settings and help strings,
''' each through Ui.Run on a newly made form. Every test starts from index 0 for both the instrument
''' and the port. The assembly attribute runs the tests one at a time, because they share
''' My.Settings, the fixed StandIn port path and the application's open forms.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' The order expected in cbDevices. Geräteindex is checked as an index into this array: for
    ''' example, VM40C is 11 and Length is 13.
    ''' </summary>
    Private Shared ReadOnly Instruments As String() = {"M14", "M208", "M70", "VM22", "VM23", "VM23A", "VM24", "VM25", "VM30", "VM31", "VM40A/B", "VM40C", "VS1x"}

    Public Sub New()
        Program.Settings.Geräteindex = 0
        Program.Settings.ComPortIndex = 0
    End Sub

    <Fact>
    Public Sub StartShowsTheInstrumentsAndThisMachinesPorts()
        Using New StandIn("VM22")
            Ui.Run(Sub(ui)
                       Assert.Equal(ui.Form.progname, ui.Form.Text)
                       Assert.NotNull(ui.Form.Icon)
                       Assert.Equal(Instruments, ui.Form.cbDevices.Items.Cast(Of String)())
                       ' The port list must equal the system's port names in sorted order.
                       ' StandIn.Port must be among them, which holds only while the StandIn
                       ' process keeps its link in place.
                       Assert.Equal(SerialPort.GetPortNames().OrderBy(Function(p) p), ui.Form.cbComPorts.Items.Cast(Of String)())
                       Assert.Contains(StandIn.Port, ui.Form.cbComPorts.Items.Cast(Of String)())
                       Assert.Empty(ui.Messages)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAnInstrumentSetsTheFileItAsksFor()
        Ui.Run(Sub(ui)
                   For Each choice In {({"VM22", "VM2x.hex", "VM22-Firmwarefile|VM2x.hex"}),
                                       ({"VM40A/B", "VM40.hex", "VM40A/B-Firmwarefile|VM40.hex"}),
                                       ({"M208", "M208.hex", "M208-Firmwarefile|M208.hex"})}
                       ui.Choose(choice(0))
                       Assert.Equal(Program.Resources.strInto & choice(0) & ".", ui.Form.lblInstrument.Text)
                       Assert.Equal(choice(1), ui.Form.ofdFirmwarefile.FileName)
                       Assert.Equal(choice(2), ui.Form.ofdFirmwarefile.Filter)
                       Assert.False(ui.Form.btnSend.Enabled)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadReadsTheChosenFileAndEnablesSend()
        Ui.Run(Sub(ui)
                   ui.Choose("VM31")
                   ui.Load(":00000001FF")
                   Assert.True(ui.Form.btnSend.Enabled)
                   ' Choosing another instrument asks for its file again.
                   ui.Choose("VM22")
                   Assert.False(ui.Form.btnSend.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingRemembersTheChoicesForTheNextStart()
        Using New StandIn("VM22")
            Ui.Run(Sub(ui) ui.Choose("VM40C", StandIn.Port))
            ' Ui.Run closes the form, and that must store the choice. The second run must restore
            ' both lists from it.
            Assert.Equal(Array.IndexOf(Instruments, "VM40C"), Program.Settings.Geräteindex)
            Ui.Run(Sub(ui)
                       Assert.Equal("VM40C", ui.Form.cbDevices.SelectedItem)
                       Assert.Equal(StandIn.Port, ui.Form.cbComPorts.SelectedItem)
                   End Sub)
        End Using
        ' Indices out of range: 13 is one past the last instrument and 99 is beyond any port list.
        ' The program is expected to show strNoDevice once, keep Load disabled and select no port.
        Program.Settings.Geräteindex = Instruments.Length
        Program.Settings.ComPortIndex = 99
        Ui.Run(Sub(ui)
                   Assert.Equal({Program.Resources.strNoDevice}, ui.Messages)
                   Assert.False(ui.Form.btnLoad.Enabled)
                   Assert.Equal(-1, ui.Form.cbComPorts.SelectedIndex)
               End Sub)
    End Sub

    <Fact>
    Public Sub EachControlShowsItsHelpString()
        Ui.Run(Sub(ui)
                   Dim onHelp = GetType(Control).GetMethod("OnHelpRequested", BindingFlags.NonPublic Or BindingFlags.Instance)
                   ' Only the form and its direct child controls are visited. Each must have a
                   ' help string and must mark the help request handled.
                   For Each control As Control In ui.Form.Controls.Cast(Of Control)().Concat({ui.Form})
                       Assert.False(String.IsNullOrEmpty(ui.Form.hpMain.GetHelpString(control)), control.Name)
                       Dim help As New HelpEventArgs(control.PointToScreen(Drawing.Point.Empty))
                       onHelp.Invoke(control, {help})
                       Assert.True(help.Handled, control.Name)
                   Next
               End Sub)
    End Sub
End Class
