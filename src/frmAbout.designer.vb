<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
		Me.tlpAbout = New System.Windows.Forms.TableLayoutPanel()
		Me.pbPELSANOR = New System.Windows.Forms.PictureBox()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.tlpInfos = New System.Windows.Forms.TableLayoutPanel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.LabelCopyright = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.LabelVersion = New System.Windows.Forms.Label()
		Me.llPELSANOR = New System.Windows.Forms.LinkLabel()
		Me.tlpAbout.SuspendLayout()
		CType(Me.pbPELSANOR, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tlpInfos.SuspendLayout()
		Me.SuspendLayout()
		'
		'tlpAbout
		'
		resources.ApplyResources(Me.tlpAbout, "tlpAbout")
		Me.tlpAbout.Controls.Add(Me.pbPELSANOR, 0, 0)
		Me.tlpAbout.Controls.Add(Me.btnOK, 1, 1)
		Me.tlpAbout.Controls.Add(Me.tlpInfos, 1, 0)
		Me.tlpAbout.Controls.Add(Me.llPELSANOR, 0, 1)
		Me.tlpAbout.Name = "tlpAbout"
		'
		'pbPELSANOR
		'
		Me.pbPELSANOR.Cursor = System.Windows.Forms.Cursors.Hand
		resources.ApplyResources(Me.pbPELSANOR, "pbPELSANOR")
		Me.pbPELSANOR.Name = "pbPELSANOR"
		Me.pbPELSANOR.TabStop = False
		'
		'btnOK
		'
		resources.ApplyResources(Me.btnOK, "btnOK")
		Me.btnOK.Name = "btnOK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'tlpInfos
		'
		resources.ApplyResources(Me.tlpInfos, "tlpInfos")
		Me.tlpInfos.Controls.Add(Me.Label1, 0, 0)
		Me.tlpInfos.Controls.Add(Me.Label2, 0, 1)
		Me.tlpInfos.Controls.Add(Me.LabelCopyright, 0, 2)
		Me.tlpInfos.Controls.Add(Me.Label3, 0, 4)
		Me.tlpInfos.Controls.Add(Me.LabelVersion, 0, 3)
		Me.tlpInfos.Name = "tlpInfos"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'LabelCopyright
		'
		resources.ApplyResources(Me.LabelCopyright, "LabelCopyright")
		Me.LabelCopyright.Name = "LabelCopyright"
		'
		'Label3
		'
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label3.Name = "Label3"
		'
		'LabelVersion
		'
		resources.ApplyResources(Me.LabelVersion, "LabelVersion")
		Me.LabelVersion.Name = "LabelVersion"
		'
		'llPELSANOR
		'
		resources.ApplyResources(Me.llPELSANOR, "llPELSANOR")
		Me.llPELSANOR.Name = "llPELSANOR"
		Me.llPELSANOR.TabStop = True
		'
		'frmAbout
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.tlpAbout)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmAbout"
		Me.tlpAbout.ResumeLayout(False)
		Me.tlpAbout.PerformLayout()
		CType(Me.pbPELSANOR, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tlpInfos.ResumeLayout(False)
		Me.tlpInfos.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tlpAbout As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents pbPELSANOR As System.Windows.Forms.PictureBox
	Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tlpInfos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
	Friend WithEvents llPELSANOR As System.Windows.Forms.LinkLabel
End Class
