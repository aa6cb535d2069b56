' Keeps application settings in module fields and saves them to settings.txt as key=value lines
' under a header line. GetAppPath must run first, because both reading and saving build the file
' path from AppPath. Lines that GetSettings does not recognise are kept in OtherSettings and
' written back after the known keys, so they survive a save.
Imports System.IO

Module Settings
    Public ControllerPort As String = "COM1"
    Public GPSPort As String = "None"
    Public GPSBaud As String = "4800"
    Public DataPort As String = "None"
    Public DefaultLimit As Integer = 200
    Public GPSSearchRadius As Integer = 25
    Public CompanyName As String = "E.H. Evnezo"
    Public Version As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    Public Locked As Boolean = False

    Public AppPath As String
    ''' <summary>
    ''' Leaves AppPath as the running assembly's folder with a trailing backslash, so file names can
    ''' be appended to it directly.
    ''' </summary>
    Public Sub GetAppPath()
        Dim a() As String = Split(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase, "\")
        AppPath = ""
        For i As Integer = 0 To UBound(a) - 1
            AppPath &= a(i) & "\"
        Next
        AppPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\"
    End Sub
    Public Function GetVersion() As String
        Return System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    End Function
    Public LockValves As Boolean
    Public OtherSettings As String
    ''' <summary>
    ''' Overwrites the file with the header, each known key, Booleans as True or False text, and
    ''' then the preserved unknown lines.
    ''' </summary>
    Public Sub SaveSettings()
        Dim s As String
        Dim fso As New StreamWriter(AppPath & "settings.txt")
        fso.WriteLine("[Settings]")
        fso.WriteLine("ControllerPort=" & ControllerPort)
        fso.WriteLine("GPSPort=" & GPSPort)
        fso.WriteLine("GPSBaud=" & GPSBaud)
        fso.WriteLine("DataPort=" & DataPort)
        fso.WriteLine("DefaultLimit=" & DefaultLimit)
        fso.WriteLine("GPSSearchRadius=" & GPSSearchRadius)
        fso.WriteLine("CompanyName=" & CompanyName)
        fso.WriteLine("Version=" & Version)
        If Locked = True Then s = "True" Else s = "False"
        fso.WriteLine("Locked=" & s)
        If LockValves = True Then s = "True" Else s = "False"
        fso.WriteLine("LockValves=" & s)
        fso.WriteLine(OtherSettings)
        fso.Close()
    End Sub
    ''' <summary>
    ''' Skips the header line, then reads until a line has no "=". At end of file ReadLine gives
    ''' Nothing and InStr gives 0, which also ends the loop. Keys that are absent keep their
    ''' defaults, and any error, such as a missing file, is swallowed after the reader is closed.
    ''' </summary>
    Public Sub GetSettings()
        Dim s As String
        Dim i As Integer
        Dim key As String
        Dim value As String
        Dim fso As StreamReader
        OtherSettings = ""
        Try
            fso = New StreamReader(AppPath & "settings.txt")
            s = fso.ReadLine
            Do
                s = fso.ReadLine
                i = InStr(s, "=")
                If i < 1 Then Exit Do
                key = Trim(Mid(s, 1, i - 1))
                value = Trim(Mid(s, i + 1))
                Select Case key
                    Case "ControllerPort" : ControllerPort = value
                    Case "GPSPort" : GPSPort = value
                    Case "GPSBaud" : GPSBaud = value
                    Case "DataPort" : DataPort = value
                    ' Val turns non-numeric text into 0 instead of throwing.
                    Case "DefaultLimit" : DefaultLimit = Val(value)
                    ' Non-numeric text throws on this implicit conversion, which stops reading at
                    ' this line through the Catch.
                    Case "GPSSearchRadius" : GPSSearchRadius = value
                    Case "CompanyName" : CompanyName = value
                    ' The version written is always the running one.
                    Case "Version"
                    ' Only text that StrComp finds equal to True sets the flag; anything else
                    ' clears it.
                    Case "Locked" : s = value : If StrComp(s, "True") = 0 Then Locked = True Else Locked = False
                    Case "LockValves" : s = value : If StrComp(s, "True") = 0 Then LockValves = True Else LockValves = False
                    Case Else
                        ' Unknown lines are joined with line breaks, with none before the first.
                        If Len(OtherSettings) Then OtherSettings &= vbNewLine
                        OtherSettings &= s
                End Select
            Loop
            fso.Close()
        Catch
            If Not fso Is Nothing Then fso.Close()
        End Try
    End Sub
End Module
