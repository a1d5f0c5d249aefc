' Stand-in for the WScript.Shell COM object of Windows Script Host, as mdlMain.callRemoteAssistenza uses it:
' SpecialFolders("Desktop") and CreateShortcut(...).Save(). Under Mono, CreateObject("WScript.Shell") finds this
' class by its ProgId in the dlls next to the calling assembly (Microsoft.VisualBasic's OnMono.TypeOfProgId).
' Save writes a Shell Link (.lnk) file in the MS-SHLLINK format: header, name, target, working folder, arguments.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

<ProgId("WScript.Shell")>
Public Class WshShell

    ''' <summary>The folder of a special name; an unknown name gives "", as in WSH. Only Desktop is used.</summary>
    Public ReadOnly Property SpecialFolders(nome As String) As String
        Get
            If String.Equals(nome, "Desktop", StringComparison.OrdinalIgnoreCase) Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            End If
            Return ""
        End Get
    End Property

    ''' <summary>A shortcut to be filled and saved; WSH refuses a name not ending in .lnk.</summary>
    Public Function CreateShortcut(percorso As String) As WshShortcut
        If Not percorso.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("The shortcut pathname must end with .lnk or .url.")
        End If
        Return New WshShortcut(percorso)
    End Function
End Class

Public Class WshShortcut
    Public ReadOnly Property FullName As String
    Public Property Arguments As String = ""
    Public Property Description As String = ""
    Public Property TargetPath As String = ""
    Public Property WindowStyle As Integer = 1
    Public Property WorkingDirectory As String = ""

    Friend Sub New(percorso As String)
        FullName = percorso
    End Sub

    Public Sub Save()
        If TargetPath = "" Then Throw New InvalidOperationException("A shortcut needs a TargetPath.")
        Const HasName = &H4, HasRelativePath = &H8, HasWorkingDir = &H10, HasArguments = &H20, IsUnicode = &H80
        Dim flag = HasRelativePath Or IsUnicode
        If Description <> "" Then flag = flag Or HasName
        If WorkingDirectory <> "" Then flag = flag Or HasWorkingDir
        If Arguments <> "" Then flag = flag Or HasArguments
        Using ms As New MemoryStream, w As New BinaryWriter(ms)
            w.Write(&H4C)                                                             ' HeaderSize
            w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())   ' LinkCLSID
            w.Write(flag)
            w.Write(0)                                                                ' FileAttributes
            w.Write(New Byte(23) {})                                                  ' creation, access, write time
            w.Write(If(File.Exists(TargetPath), CInt(Math.Min(New FileInfo(TargetPath).Length, Integer.MaxValue)), 0))
            w.Write(0)                                                                ' IconIndex
            w.Write(If(WindowStyle = 3 OrElse WindowStyle = 7, WindowStyle, 1))       ' ShowCommand: other values are normal
            w.Write(New Byte(11) {})                                                  ' HotKey, reserved
            For Each s In {Description, TargetPath, WorkingDirectory, Arguments}
                If s = "" Then Continue For
                w.Write(CUShort(s.Length))
                w.Write(Encoding.Unicode.GetBytes(s))
            Next
            w.Write(0)                                                                ' TerminalBlock
            File.WriteAllBytes(FullName, ms.ToArray())
        End Using
    End Sub
End Class
