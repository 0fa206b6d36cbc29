Imports System.IO
Imports System.Reflection
Imports TelveRel
Imports Program = TelveRel.My

''' <summary>
''' Checks the About box and the program's web links by driving frmMain on the UI thread that Ui.Run
''' provides. Clicks go through the protected LinkLabel and Control handlers by reflection, so the
''' program's own click code runs without a mouse. Which addresses reached the opener is then read
''' back from a temporary log that Addresses polls, because the opener is a separate process that
''' may write after the click has returned.
''' </summary>
Public Class AboutTests
    ''' <summary>
    ''' Each test instance gets its own new, empty temporary file, so the line counts read by
    ''' Addresses start at zero for every test.
    ''' </summary>
    Private ReadOnly opened As String = Path.GetTempFileName()

    Public Sub New()
        ' stubs/xdg-open, on PATH for the tests, records each address here.
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", opened)
    End Sub

    Private Shared Sub Click(ByVal link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ''' <summary>The addresses handed to the opener, once it has recorded the expected count.</summary>
    Private Function Addresses(ByVal expected As Integer) As String()
        Dim waited = Stopwatch.StartNew()
        ' Polls every 50 ms for up to five seconds. If fewer lines arrive, the shorter list is
        ' returned and the caller's Assert.Equal shows the difference.
        While File.ReadAllLines(opened).Length < expected AndAlso waited.ElapsedMilliseconds < 5000
            Threading.Thread.Sleep(50)
        End While
        Return File.ReadAllLines(opened)
    End Function

    ''' <summary>Opens the About box through llAbout.</summary>
    Private Shared Function OpenAbout(ByVal ui As Ui) As frmAbout
        Click(ui.Form.llAbout)
        ' Pumps pending window messages so that the About box opened by the click exists and is
        ' shown before its state is read.
        Application.DoEvents()
        Return Program.MyProject.Forms.frmAbout
    End Function

    <Fact>
    Public Sub AboutShowsTitleCopyrightAndVersion()
        Ui.Run(Sub(ui)
                   Dim about = OpenAbout(ui)
                   Assert.True(about.Visible)
                   Assert.Equal(Program.Resources.strInfoAbout & " " & ui.Form.progname, about.Text)
                   Assert.Equal(Program.Application.Info.Copyright, about.LabelCopyright.Text)
                   Assert.Equal("Version: " & ui.Form.version, about.LabelVersion.Text)
                   Assert.EndsWith(" " & Program.Resources.strLanguage, ui.Form.version)
                   Assert.True(ui.Form.llAbout.LinkVisited)
                   about.btnOK.PerformClick()
                   Assert.False(about.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub MakersPageOpensFromTheLinkAndThePicture()
        Ui.Run(Sub(ui)
                   Dim about = OpenAbout(ui)
                   Click(about.llPELSANOR)
                   Assert.True(about.llPELSANOR.LinkVisited)
                   Assert.Equal({Program.Resources.strWebPage}, Addresses(1))
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(about.pbPELSANOR, {EventArgs.Empty})
               End Sub)
        ' The second address comes from the picture click. It is awaited after Ui.Run has closed
        ' the forms, and both clicks must open the same page.
        Assert.Equal({Program.Resources.strWebPage, Program.Resources.strWebPage}, Addresses(2))
    End Sub

    <Fact>
    Public Sub DownloadLinkOpensTheFirmwarePage()
        Ui.Run(Sub(ui)
                   Click(ui.Form.llFirmwarefile)
                   Assert.True(ui.Form.llFirmwarefile.LinkVisited)
               End Sub)
        Assert.Equal({Program.Resources.strDownloadlink}, Addresses(1))
    End Sub
End Class
