' Stand-in for a measuring instrument on a serial line. It opens a pseudo-terminal, links it under the
' serial port name given on its command line (e.g. /dev/ttyUSB0, so that Mono lists it), and answers
' what it receives as the named instrument would:
' - lines end at line feeds; carriage returns, blanks and empty lines are ignored, and a line cut short
'   by the program closing the port is dropped;
' - a line that is not an Intel HEX record is answered "E1", a record whose checksum does not fit "E2";
' - M208 and VM30 take the firmware character by character: they answer only errors, and "OK" a short
'   pause after the end-of-file record, its "O" and "K" a moment apart as a slow line may deliver
'   them; the other instruments answer every record "OK" or an error;
' - VS1x and M14 answer nothing until "#P1410" has arrived.
' Usage: mono Instrument.exe INSTRUMENT PORT
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module Instrument
    Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100
    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function symlink(ByVal target As String, ByVal link As String) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function write(ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    End Function

    Sub Main(ByVal args As String())
        Dim device As String = args(0), portName As String = args(1)
        Dim master As Integer = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then Throw New IOException("No pseudo-terminal: error " & Marshal.GetLastWin32Error())
        Dim terminal As String = Marshal.PtrToStringAnsi(ptsname(master))
        File.Delete(portName)
        If symlink(terminal, portName) <> 0 Then Throw New IOException("Cannot link " & portName & ": error " & Marshal.GetLastWin32Error())
        AddHandler Console.CancelKeyPress, Sub() File.Delete(portName)
        Console.WriteLine(device & " answers on " & portName & " (" & terminal & ")")

        Dim byCharacter As Boolean = device = "M208" OrElse device = "VM30"
        Dim ready As Boolean = device <> "VS1x" AndAlso device <> "M14"
        Dim line As New StringBuilder, buffer(4095) As Byte
        Do
            Dim count As Integer = read(master, buffer, New IntPtr(buffer.Length)).ToInt32()
            If count <= 0 Then
                ' No program holds the port open (EIO): what it left unfinished is dropped.
                line.Clear()
                Thread.Sleep(20)
                Continue Do
            End If
            For i As Integer = 0 To count - 1
                Dim c As Char = ChrW(buffer(i))
                If c <> vbLf Then
                    If c <> vbCr AndAlso c <> " "c Then line.Append(c)
                    Continue For
                End If
                Dim received As String = line.ToString()
                line.Clear()
                If received = "" Then Continue For
                If Not ready Then
                    ready = received = "#P1410"
                    Continue For
                End If
                Dim answer As String = Check(received)
                If answer = "OK" AndAlso byCharacter Then
                    If received.Substring(7, 2) <> "01" Then Continue For
                    Thread.Sleep(300)
                    write(master, Encoding.ASCII.GetBytes("O"), New IntPtr(1))
                    Thread.Sleep(100)
                    answer = "K"
                End If
                Dim bytes As Byte() = Encoding.ASCII.GetBytes(answer)
                write(master, bytes, New IntPtr(bytes.Length))
            Next
        Loop
    End Sub

    ''' <summary>
    ''' "OK" for an Intel HEX record, "E1" for a line that is none, "E2" for a record whose bytes do not
    ''' add up to zero.
    ''' </summary>
    Function Check(ByVal record As String) As String
        If record.Length < 11 OrElse record.Length Mod 2 = 0 OrElse record(0) <> ":"c Then Return "E1"
        Dim sum As Integer = 0, value As Integer
        For i As Integer = 1 To record.Length - 2 Step 2
            If Not Integer.TryParse(record.Substring(i, 2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, value) Then Return "E1"
            sum += value
        Next
        If Convert.ToInt32(record.Substring(1, 2), 16) * 2 + 11 <> record.Length Then Return "E1"
        Return If(sum Mod 256 = 0, "OK", "E2")
    End Function
End Module
