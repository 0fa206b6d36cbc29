Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports TelveRel

''' <summary>
''' Runs a test's steps on a thread of its own, the program's UI thread, where My.Forms makes a new
''' frmMain as the program does. Each message box that the program shows is recorded with the state of
''' the window at that moment and answered (Yes, or Answer for a question); a file dialog is accepted.
''' </summary>
Friend Class Ui
    Friend ReadOnly Messages As New List(Of String)
    ''' <summary>For each message: was lblWarning shown, was the tray icon shown, was pbStatus full.</summary>
    Friend ReadOnly Seen As New List(Of Tuple(Of Boolean, Boolean, Boolean))
    Friend Answer As DialogResult = DialogResult.Yes
    Friend Form As frmMain

    Friend Shared Sub Run(ByVal steps As Action(Of Ui))
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         Call New Ui().Start(steps)
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Start(ByVal steps As Action(Of Ui))
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf AnswerDialogs
        timer.Start()
        Try
            Form = Global.TelveRel.My.MyProject.Forms.frmMain
            Form.Show()
            Application.DoEvents()
            steps(Me)
        Finally
            For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                open.Close()
            Next
            timer.Dispose()
        End Try
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If open.GetType().Name = "MessageBoxForm" AndAlso open.Visible Then
                Messages.Add(CStr(open.GetType().GetField("msgbox_text", Hidden).GetValue(open)))
                Seen.Add(Tuple.Create(Form.lblWarning.Visible, Form.niUpdater.Visible, Form.pbStatus.Value = Form.pbStatus.Maximum))
                Dim buttons = CType(open.GetType().GetField("buttons", Hidden).GetValue(open), Button())
                Dim choice = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text = Answer.ToString())
                If choice Is Nothing Then choice = buttons.First(Function(b) b IsNot Nothing)
                choice.PerformClick()
            End If
        Next
        Dim openButton = CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(Form.ofdFirmwarefile), Button)
        If openButton IsNot Nothing AndAlso openButton.Visible Then openButton.PerformClick()
    End Sub

    ''' <summary>Chooses the instrument and, when given, the port, as a person would in the lists.</summary>
    Friend Sub Choose(ByVal instrument As String, Optional ByVal port As String = Nothing)
        Form.cbDevices.SelectedItem = instrument
        If port IsNot Nothing Then Form.cbComPorts.SelectedItem = port
    End Sub

    ''' <summary>Loads a firmware file through Load and the file dialog, written where the dialog looks.</summary>
    Friend Sub Load(ByVal ParamArray lines As String())
        Dim target = Form.ofdFirmwarefile.FileName
        If Not Path.IsPathRooted(target) Then
            Form.ofdFirmwarefile.InitialDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
            target = Path.Combine(Form.ofdFirmwarefile.InitialDirectory, target)
        End If
        File.WriteAllText(target, String.Join(vbCrLf, lines) & vbCrLf)
        Form.btnLoad.PerformClick()
    End Sub

    ''' <summary>Loads the firmware file, then sends it with Send.</summary>
    Friend Sub Send(ByVal ParamArray lines As String())
        Load(lines)
        Form.btnSend.PerformClick()
    End Sub
End Class
