Imports TelveRel
Imports Text = TelveRel.My.Resources

Public Class TransferTests
    ''' <summary>
    ''' Record holds four data bytes at address 0. Its bytes 04+00+00+00+01+02+03+04 = 0x0E, and
    ''' 0x0E+0xF2 = 0x100, so Check's sum mod 256 is zero. EndOfFile is type 01, whose bytes add up
    ''' to 0x01+0xFF = 0x100.
    ''' </summary>
    Private Const Record As String = ":0400000001020304F2", EndOfFile As String = ":00000001FF"

    ''' <summary>A firmware file: the given lines, then enough records that on a pseudo-terminal, where
    ''' no baud rate slows the program, the instrument's error arrives before the last character.</summary>
    Private Shared Function Firmware(ByVal ParamArray first As String()) As String()
        ' For example, Firmware() gives 101 lines and Firmware("HELLO") gives 102, with the given
        ' lines sent first.
        Return first.Concat(Enumerable.Repeat(Record, 100)).Concat({EndOfFile}).ToArray()
    End Function

    <Fact>
    Public Sub CharacterTransferEndsInSuccessAndClosesTheWindow()
        Using New StandIn("M208")
            Ui.Run(Sub(ui)
                       ui.Choose("M208", StandIn.Port)
                       ' The stand-in's final "OK" arrives in two reads.
                       ui.Send(Firmware())
                       Assert.Equal({Text.strM208, Text.strUpdateSuccess & vbCrLf & Text.strCloseProg}, ui.Messages)
                       ' The warning and the tray icon are shown and the bar is full.
                       Assert.Equal(Tuple.Create(True, True, True), ui.Seen(1))
                       ' Success closes frmMain, so the form is already disposed before Ui.Run's
                       ' cleanup closes what remains.
                       Assert.True(ui.Form.IsDisposed)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CharacterTransferShowsTheInstrumentsErrorAndNeedsTheFileAgain()
        Using New StandIn("VM30")
            Ui.Run(Sub(ui)
                       ui.Choose("VM30", StandIn.Port)
                       ' The checksum F3 is one above the correct F2, so the bytes add up to 0x101
                       ' and Instrument answers E2, which the program must show as strE2.
                       ui.Send(Firmware(":0400000001020304F3"))
                       Assert.Equal({Text.strVM30x, Text.strE2 & vbCrLf & Text.strRestartUpdate}, ui.Messages)
                       Assert.False(ui.Form.btnSend.Enabled)
                       Assert.False(ui.Form.lblWarning.Visible)
                       Assert.Equal(0, ui.Form.pbStatus.Value)
                       ' "HELLO" has no leading colon and is shorter than 11 characters, so
                       ' Instrument answers E1 and the program shows strE1.
                       ui.Send(Firmware("HELLO"))
                       Assert.Equal({Text.strVM30x, Text.strE2 & vbCrLf & Text.strRestartUpdate, Text.strVM30x, Text.strE1 & vbCrLf & Text.strRestartUpdate}, ui.Messages)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CharacterTransferWithoutFinalReplyFails()
        Using New StandIn("M208")
            Ui.Run(Sub(ui)
                       ui.Choose("M208", StandIn.Port)
                       ' A single data record gets no answer from M208, because Instrument stays
                       ' silent on valid records until the end-of-file record. Without that final
                       ' OK, the program reports strError and hides the warning and the tray icon.
                       ui.Send(Record)
                       Assert.Equal({Text.strM208, Text.strError}, ui.Messages)
                       Assert.False(ui.Form.lblWarning.Visible)
                       Assert.False(ui.Form.niUpdater.Visible)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CharacterTransferWithoutPortReportsIt()
        Ui.Run(Sub(ui)
                   ui.Choose("M208")
                   ui.Form.cbComPorts.SelectedIndex = -1
                   ui.Send(Firmware())
                   Assert.Equal({Text.strM208, Text.strComPortError}, ui.Messages)
                   Assert.True(ui.Form.llAbout.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnsweringNoChangesNothing()
        Ui.Run(Sub(ui)
                   ' With the question answered No, only the instrument's message appears, and
                   ' Send stays enabled.
                   ui.Answer = DialogResult.No
                   ui.Choose("VM22")
                   ui.Send(Firmware())
                   Assert.Equal({Text.strVM2x}, ui.Messages)
                   Assert.True(ui.Form.btnSend.Enabled)
                   Assert.False(ui.Form.lblWarning.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub LineTransferEndsInSuccessAndClosesTheWindow()
        Using New StandIn("VM22")
            Ui.Run(Sub(ui)
                       ui.Choose("VM22", StandIn.Port)
                       ui.Send(Firmware())
                       Assert.Equal({Text.strVM2x, Text.strUpdateSuccess & vbCrLf & Text.strCloseProg}, ui.Messages)
                       Assert.True(ui.Form.IsDisposed)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LineTransferMapsTheInstrumentsErrors()
        Using New StandIn("VM40A/B")
            Ui.Run(Sub(ui)
                       ui.Choose("VM40A/B", StandIn.Port)
                       ui.Send(Firmware("HELLO"))
                       ' For VM40A/B, the E1 for "HELLO" is shown as strWrongDevice and then a
                       ' general strError, whereas for VM30 the same answer is shown as strE1.
                       Assert.Equal({Text.strVM40, Text.strWrongDevice & vbCrLf & Text.strRestartUpdate, Text.strError}, ui.Messages)
                       Assert.False(ui.Form.btnSend.Enabled)
                       ui.Messages.Clear()
                       ui.Send(Firmware(":0400000001020304F3"))
                       Assert.Equal({Text.strVM40, Text.strE2 & vbCrLf & Text.strRestartUpdate, Text.strError}, ui.Messages)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LineTransferWithoutPortReportsAnUnknownError()
        Ui.Run(Sub(ui)
                   ui.Choose("VM22")
                   ui.Form.cbComPorts.SelectedIndex = -1
                   ui.Send(Firmware())
                   ' The character transfer reports strComPortError when no port is chosen. The
                   ' line transfer's second message instead begins with strUnknowError followed by
                   ' details, and the third is strError.
                   Assert.StartsWith(Text.strUnknowError & vbCrLf, ui.Messages(1))
                   Assert.Equal(Text.strError, ui.Messages(2))
               End Sub)
    End Sub

    <Fact>
    Public Sub ReadinessCommandLetsVS1xTakeTheFirmware()
        Using New StandIn("VS1x")
            Ui.Run(Sub(ui)
                       ui.Choose("VS1x", StandIn.Port)
                       ' This succeeds only if the program sends "#P1410" before the records,
                       ' because Instrument as VS1x discards every line until then.
                       ui.Send(Firmware())
                       Assert.Equal({Text.strVS1x, Text.strUpdateSuccess & vbCrLf & Text.strCloseProg}, ui.Messages)
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub TransferWithoutReadinessCommandTimesOut()
        ' VM22 sends no readiness command, so an instrument that needs one stays silent.
        Using New StandIn("M14")
            Ui.Run(Sub(ui)
                       ui.Choose("VM22", StandIn.Port)
                       ui.Send(Firmware())
                       Assert.Equal({Text.strVM2x, Text.strTimeout & vbCrLf & Text.strRestartUpdate, Text.strError}, ui.Messages)
                   End Sub)
        End Using
    End Sub
End Class
