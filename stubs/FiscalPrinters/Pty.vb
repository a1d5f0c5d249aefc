' Stand-in for the serial cable of a fiscal printer: a Linux pseudo-terminal. The app opens a serial port by name
' ("COM1" under Mono is the file ./COM1); the stand-in creates a pty in raw mode and a symlink to its slave side
' at the --pty-link path, then reads and writes the master side. It keeps a slave descriptor of its own open, so
' the app can close and reopen the port without the master seeing a hang-up. (Mono also needs the LD_PRELOAD
' ioctl shim made by another helper to open a pty.)
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Public Class Pty

    <DllImport("libc", SetLastError:=True)> Private Shared Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function ptsname_r(fd As Integer, buf As Byte(), len As IntPtr) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function open(path As String, flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function tcgetattr(fd As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function tcsetattr(fd As Integer, azione As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Shared Sub cfmakeraw(termios As Byte())
    End Sub
    <DllImport("libc", SetLastError:=True)> Private Shared Function read(fd As Integer, buf As Byte(), n As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Shared Function write(fd As Integer, buf As Byte(), n As IntPtr) As IntPtr
    End Function

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100

    Private ReadOnly m_master As Integer
    Private ReadOnly m_slave As Integer
    Public ReadOnly Percorso As String

    Public Sub New(collegamento As String)
        m_master = posix_openpt(O_RDWR Or O_NOCTTY)
        If m_master < 0 OrElse grantpt(m_master) <> 0 OrElse unlockpt(m_master) <> 0 Then
            Throw New IOException("posix_openpt failed, errno " & Marshal.GetLastWin32Error())
        End If
        Dim nome(127) As Byte
        If ptsname_r(m_master, nome, New IntPtr(nome.Length)) <> 0 Then Throw New IOException("ptsname_r failed")
        Percorso = Encoding.ASCII.GetString(nome, 0, Array.IndexOf(nome, CByte(0)))
        m_slave = open(Percorso, O_RDWR Or O_NOCTTY)
        If m_slave < 0 Then Throw New IOException("cannot open " & Percorso)
        ' Raw mode: no echo, no line editing, no signal characters (ETX is 0x03), no CR/LF mapping.
        Dim termios(255) As Byte
        tcgetattr(m_slave, termios)
        cfmakeraw(termios)
        tcsetattr(m_slave, 0, termios)
        Dim info As New FileInfo(collegamento)
        If info.Exists OrElse info.LinkTarget IsNot Nothing Then info.Delete()
        File.CreateSymbolicLink(collegamento, Percorso)
    End Sub

    ' Blocks until some bytes arrive; returns an empty array when the read fails.
    Public Function Leggi() As Byte()
        Dim buf(4095) As Byte
        Dim n = read(m_master, buf, New IntPtr(buf.Length)).ToInt32()
        If n <= 0 Then Return Array.Empty(Of Byte)()
        ReDim Preserve buf(n - 1)
        Return buf
    End Function

    Public Sub Scrivi(dati As Byte())
        write(m_master, dati, New IntPtr(dati.Length))
    End Sub

    ' Hands what arrives to ricevi, for ever, on a thread of its own.
    Public Sub Ascolta(ricevi As Action(Of Byte()))
        Dim t As New Thread(
            Sub()
                Do
                    Dim dati = Leggi()
                    If dati.Length = 0 Then
                        Thread.Sleep(50)
                    Else
                        ricevi(dati)
                    End If
                Loop
            End Sub)
        t.Start()
    End Sub

End Class
