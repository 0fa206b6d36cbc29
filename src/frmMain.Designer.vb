<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnLoad = New System.Windows.Forms.Button
        Me.cbDevices = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSend = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbComPorts = New System.Windows.Forms.ComboBox
        Me.lblInstrument = New System.Windows.Forms.Label
        Me.hpMain = New System.Windows.Forms.HelpProvider
        Me.pbStatus = New System.Windows.Forms.ProgressBar
        Me.llFirmwarefile = New System.Windows.Forms.LinkLabel
        Me.lblWarning = New System.Windows.Forms.Label
        Me.llAbout = New System.Windows.Forms.LinkLabel
        Me.ofdFirmwarefile = New System.Windows.Forms.OpenFileDialog
        Me.niUpdater = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SuspendLayout()
        '
        'btnLoad
        '
        resources.ApplyResources(Me.btnLoad, "btnLoad")
        Me.hpMain.SetHelpKeyword(Me.btnLoad, resources.GetString("btnLoad.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.btnLoad, CType(resources.GetObject("btnLoad.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.btnLoad, resources.GetString("btnLoad.HelpString"))
        Me.btnLoad.Name = "btnLoad"
        Me.hpMain.SetShowHelp(Me.btnLoad, CType(resources.GetObject("btnLoad.ShowHelp"), Boolean))
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'cbDevices
        '
        resources.ApplyResources(Me.cbDevices, "cbDevices")
        Me.cbDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDevices.FormattingEnabled = True
        Me.hpMain.SetHelpKeyword(Me.cbDevices, resources.GetString("cbDevices.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.cbDevices, CType(resources.GetObject("cbDevices.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.cbDevices, resources.GetString("cbDevices.HelpString"))
        Me.cbDevices.Items.AddRange(New Object() {resources.GetString("cbDevices.Items"), resources.GetString("cbDevices.Items1"), resources.GetString("cbDevices.Items2"), resources.GetString("cbDevices.Items3"), resources.GetString("cbDevices.Items4"), resources.GetString("cbDevices.Items5"), resources.GetString("cbDevices.Items6"), resources.GetString("cbDevices.Items7"), resources.GetString("cbDevices.Items8"), resources.GetString("cbDevices.Items9"), resources.GetString("cbDevices.Items10"), resources.GetString("cbDevices.Items11"), resources.GetString("cbDevices.Items12")})
        Me.cbDevices.Name = "cbDevices"
        Me.hpMain.SetShowHelp(Me.cbDevices, CType(resources.GetObject("cbDevices.ShowHelp"), Boolean))
        Me.cbDevices.Sorted = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.hpMain.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.hpMain.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.hpMain.SetHelpKeyword(Me.btnSend, resources.GetString("btnSend.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.btnSend, CType(resources.GetObject("btnSend.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.btnSend, resources.GetString("btnSend.HelpString"))
        Me.btnSend.Name = "btnSend"
        Me.hpMain.SetShowHelp(Me.btnSend, CType(resources.GetObject("btnSend.ShowHelp"), Boolean))
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.hpMain.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.hpMain.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cbComPorts
        '
        resources.ApplyResources(Me.cbComPorts, "cbComPorts")
        Me.cbComPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComPorts.FormattingEnabled = True
        Me.hpMain.SetHelpKeyword(Me.cbComPorts, resources.GetString("cbComPorts.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.cbComPorts, CType(resources.GetObject("cbComPorts.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.cbComPorts, resources.GetString("cbComPorts.HelpString"))
        Me.cbComPorts.Name = "cbComPorts"
        Me.hpMain.SetShowHelp(Me.cbComPorts, CType(resources.GetObject("cbComPorts.ShowHelp"), Boolean))
        Me.cbComPorts.Sorted = True
        '
        'lblInstrument
        '
        resources.ApplyResources(Me.lblInstrument, "lblInstrument")
        Me.hpMain.SetHelpKeyword(Me.lblInstrument, resources.GetString("lblInstrument.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.lblInstrument, CType(resources.GetObject("lblInstrument.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.lblInstrument, resources.GetString("lblInstrument.HelpString"))
        Me.lblInstrument.Name = "lblInstrument"
        Me.hpMain.SetShowHelp(Me.lblInstrument, CType(resources.GetObject("lblInstrument.ShowHelp"), Boolean))
        '
        'hpMain
        '
        resources.ApplyResources(Me.hpMain, "hpMain")
        '
        'pbStatus
        '
        resources.ApplyResources(Me.pbStatus, "pbStatus")
        Me.hpMain.SetHelpKeyword(Me.pbStatus, resources.GetString("pbStatus.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.pbStatus, CType(resources.GetObject("pbStatus.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.pbStatus, resources.GetString("pbStatus.HelpString"))
        Me.pbStatus.Name = "pbStatus"
        Me.hpMain.SetShowHelp(Me.pbStatus, CType(resources.GetObject("pbStatus.ShowHelp"), Boolean))
        Me.pbStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'llFirmwarefile
        '
        resources.ApplyResources(Me.llFirmwarefile, "llFirmwarefile")
        Me.hpMain.SetHelpKeyword(Me.llFirmwarefile, resources.GetString("llFirmwarefile.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.llFirmwarefile, CType(resources.GetObject("llFirmwarefile.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.llFirmwarefile, resources.GetString("llFirmwarefile.HelpString"))
        Me.llFirmwarefile.Name = "llFirmwarefile"
        Me.hpMain.SetShowHelp(Me.llFirmwarefile, CType(resources.GetObject("llFirmwarefile.ShowHelp"), Boolean))
        Me.llFirmwarefile.TabStop = True
        '
        'lblWarning
        '
        resources.ApplyResources(Me.lblWarning, "lblWarning")
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.hpMain.SetHelpKeyword(Me.lblWarning, resources.GetString("lblWarning.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.lblWarning, CType(resources.GetObject("lblWarning.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.lblWarning, resources.GetString("lblWarning.HelpString"))
        Me.lblWarning.Name = "lblWarning"
        Me.hpMain.SetShowHelp(Me.lblWarning, CType(resources.GetObject("lblWarning.ShowHelp"), Boolean))
        '
        'llAbout
        '
        resources.ApplyResources(Me.llAbout, "llAbout")
        Me.hpMain.SetHelpKeyword(Me.llAbout, resources.GetString("llAbout.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me.llAbout, CType(resources.GetObject("llAbout.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me.llAbout, resources.GetString("llAbout.HelpString"))
        Me.llAbout.Name = "llAbout"
        Me.hpMain.SetShowHelp(Me.llAbout, CType(resources.GetObject("llAbout.ShowHelp"), Boolean))
        Me.llAbout.TabStop = True
        '
        'ofdFirmwarefile
        '
        resources.ApplyResources(Me.ofdFirmwarefile, "ofdFirmwarefile")
        Me.ofdFirmwarefile.ValidateNames = False
        '
        'niUpdater
        '
        resources.ApplyResources(Me.niUpdater, "niUpdater")
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.llFirmwarefile)
        Me.Controls.Add(Me.llAbout)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.lblInstrument)
        Me.Controls.Add(Me.cbComPorts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDevices)
        Me.Controls.Add(Me.btnLoad)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.hpMain.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpMain.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpMain.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.hpMain.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents cbDevices As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbComPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblInstrument As System.Windows.Forms.Label
    Friend WithEvents hpMain As System.Windows.Forms.HelpProvider
    Friend WithEvents ofdFirmwarefile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents llAbout As System.Windows.Forms.LinkLabel
    Friend WithEvents llFirmwarefile As System.Windows.Forms.LinkLabel
    Friend WithEvents niUpdater As System.Windows.Forms.NotifyIcon

End Class
