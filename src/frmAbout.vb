Imports System.Reflection
Imports System.IO
Imports System.Diagnostics


Public Class frmAbout

    ' Private Declarations
    Private strTest As String

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strApplicationTitle As String

        ' Test Title first
        If My.Application.Info.Title <> "" Then
            strApplicationTitle = My.Application.Info.Title
        Else    ' if not present, use file name
            strApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Me.Text = My.Resources.strInfoAbout & " " & frmMain.progname     ' Title
		Me.LabelCopyright.Text = My.Application.Info.Copyright				' Copyright Infos
        Me.LabelVersion.Text = "Version: " & frmMain.version             ' Version infos

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Close the About Box
        Me.Close()
    End Sub

	Private Sub llPELSANOR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPELSANOR.LinkClicked
        ' OpenAddress hands the resource string to the desktop's opener, so the default browser opens
        ' the page.
        OpenAddress(My.Resources.strWebPage)
		llPELSANOR.LinkVisited = True
    End Sub

    ''' <summary>
    ''' Opens the same page as the link, but does not mark the link visited.
    ''' </summary>
    Private Sub pbPELSANOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPELSANOR.Click
        OpenAddress(My.Resources.strWebPage)
    End Sub

End Class
