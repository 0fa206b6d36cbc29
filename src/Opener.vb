''' <summary>
''' Hands a web address to the desktop's opener. Mono's Process.Start doesn't pass an address on to
''' xdg-open, so on Unix the opener is started by name.
''' </summary>
Friend Module Opener
    Friend Sub OpenAddress(ByVal address As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", address)
        Else
            Process.Start(address)
        End If
    End Sub
End Module
