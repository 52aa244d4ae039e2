' Runs the built UZTool.exe as a user does: its own Mono process, its HKCU and HKCR in a fresh
' temp folder, driven by clicks through xdotool on the display that the test run is given.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Threading

Public Class Sandbox
    Implements IDisposable

    ''' <summary>
    ''' BaseDirectory is the test build output, where UZTool.exe, ucc.exe and readme.txt are
    ''' expected.
    ''' </summary>
    Public Shared ReadOnly BinFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly Ucc As String = Path.Combine(BinFolder, "ucc.exe")
    ''' <summary>
    ''' Each instance gets its own folder; the "N" format gives 32 hex digits with no dashes, so
    ''' parallel or leftover boxes never share a root.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "uztool-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Home As String = Path.Combine(Root, "home")
    Public ReadOnly Temp As String = Path.Combine(Root, "tmp")
    Public ReadOnly Files As String = Path.Combine(Root, "files")
    ''' <summary>
    ''' Every process from Start is kept here, so Dispose can kill any that a failed test left
    ''' running.
    ''' </summary>
    Private ReadOnly Started As New List(Of Process)

    Public Sub New()
        For Each folder As String In {Home, Temp, Files}
            Directory.CreateDirectory(folder)
        Next
    End Sub

    ' Mono keeps a registry key as a folder of lower-case names with a values.xml.
    Private Function ValuesFile(ByVal key As String) As String
        Dim parts As String() = key.ToLowerInvariant().Split("\"c)
        Dim hive As String = If(parts(0) = "hkcu", Path.Combine(Home, ".mono/registry/CurrentUser"), Path.Combine(Root, "hkcr/ClassesRoot"))
        ' A key with only a hive joins to an empty string, so its values.xml sits directly in the
        ' hive folder.
        Return Path.Combine(hive, String.Join("/", parts.Skip(1)), "values.xml")
    End Function

    ''' <summary>
    ''' nameValues is read in pairs of name and value. The empty name "" is what the tests use for a
    ''' key's default value.
    ''' </summary>
    Public Sub SetValues(ByVal key As String, ByVal ParamArray nameValues As String())
        Dim file As String = ValuesFile(key)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Dim values As New XElement("values")
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            ' Every value is written as a string, the only type the tests read back.
            values.Add(<value name=<%= nameValues(i) %> type="string"><%= nameValues(i + 1) %></value>)
        Next
        ' Saving replaces the whole file, so any value of this key that is not passed again is
        ' dropped.
        values.Save(file)
    End Sub

    ''' <summary>The string value, or Nothing for a missing value or key.</summary>
    Public Function GetValue(ByVal key As String, ByVal name As String) As String
        ' A missing key gives Nothing here, and a missing name gives Nothing through
        ' FirstOrDefault.
        If Not File.Exists(ValuesFile(key)) Then Return Nothing
        Return XElement.Load(ValuesFile(key)).<value>.Where(Function(v) v.@name = name).Select(Function(v) v.Value).FirstOrDefault()
    End Function

    Public Function KeyExists(ByVal key As String) As Boolean
        ' A key counts as present when its folder exists, even with no values.xml in it.
        ' SettingsWindowTests relies on this after a Cancel.
        Return Directory.Exists(Path.GetDirectoryName(ValuesFile(key)))
    End Function

    Public Sub SaveSettings(ByVal ucc As String, Optional ByVal askConfirmation As String = "1")
        SetValues("HKCU\Software\LantaNor\UZTool", "UCC", ucc, "AskConfirmation", askConfirmation)
    End Sub

    ''' <summary>Starts UZTool.exe with one argument, as the registry's verbs do, or with none.</summary>
    Public Function Start(Optional ByVal commandLine As String = Nothing) As Process
        ' The command line is wrapped by Quote so it reaches UZTool as one argument, § and double
        ' quotes included. Passing Nothing starts the settings window with no argument.
        Dim info As New ProcessStartInfo("mono", Quote(Path.Combine(BinFolder, "UZTool.exe")) & If(commandLine Is Nothing, "", " " & Quote(commandLine)))
        info.UseShellExecute = False
        ' HOME moves Mono's CurrentUser registry to Home/.mono/registry, which is where ValuesFile
        ' reads and writes HKCU.
        info.EnvironmentVariables("HOME") = Home
        ' ClassesRoot goes under Root/hkcr, matching the HKCR branch of ValuesFile.
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Root, "hkcr")
        ' MONO_IOMAP=all lets the backslash paths written by Verb and the settings resolve on a
        ' Unix file system.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The tests check that this folder ends up empty.
        info.EnvironmentVariables("TMPDIR") = Temp
        Dim program As Process = Process.Start(info)
        Started.Add(program)
        Return program
    End Function

    Public Shared Sub AssertExits(ByVal program As Process)
        ' The process gets 30,000 ms to exit before the assertion fails.
        Assert.True(program.WaitForExit(30000), "UZTool did not exit")
    End Sub

    Private Shared Function Quote(ByVal text As String) As String
        ' POSIX single-quote escaping: it's becomes 'it'\''s'.
        Return "'" & text.Replace("'", "'\''") & "'"
    End Function

    Public Shared Function Xdotool(ByVal args As String) As String
        Dim info As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using tool As Process = Process.Start(info)
            ' Standard output is read to the end before waiting, so a full pipe cannot stall
            ' xdotool.
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>A pattern that matches a window named exactly text.</summary>
    Public Shared Function Named(ByVal text As String) As String
        ' Escapes regex metacharacters and anchors both ends. For example, "&Browse..." becomes
        ' "^&Browse\.\.\.$", and Named(" ") matches only a name of one space.
        Return "^" & Regex.Replace(text, "[\\.^$|()\[\]{}*+?]", "\$0") & "$"
    End Function

    ''' <summary>The ids of the visible windows whose names match pattern.</summary>
    Private Shared Function Search(ByVal pattern As String) As String()
        ' xdotool prints one window id per line; no match gives empty output and so an empty
        ' array.
        Return Xdotool("search --onlyvisible --name " & Quote(pattern)).Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Shared Function Shows(ByVal pattern As String) As Boolean
        Return Search(pattern).Length > 0
    End Function

    ''' <summary>The first visible window whose name matches pattern, waited for.</summary>
    Public Shared Function Window(ByVal pattern As String) As String
        ' Polls 120 times at 250 ms, about 30 s, before throwing.
        For tries As Integer = 1 To 120
            Dim ids As String() = Search(pattern)
            If ids.Length > 0 Then Return ids(0)
            Thread.Sleep(250)
        Next
        Throw New TimeoutException("No window named " & pattern)
    End Function

    Public Shared Sub Click(ByVal pattern As String, Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5)
        ' Clicks at (x, y) relative to the window, by default just inside its top-left corner. The
        ' pause after it gives the UI time to react.
        Xdotool("mousemove --window " & Window(pattern) & " " & x & " " & y & " click 1")
        Thread.Sleep(300)
    End Sub

    ''' <summary>Presses a dialog's button and waits until the dialog is gone.</summary>
    Public Shared Sub Answer(ByVal button As String)
        Dim id As String = Window(Named(button))
        ' The id is kept so the loop below waits for this window, not for any other button with
        ' the same name.
        Xdotool("mousemove --window " & id & " 5 5 click 1")
        ' Waits up to 40 × 100 ms, or 4 s, and then returns without failing even if the button is
        ' still shown.
        For tries As Integer = 1 To 40
            If Not Search(Named(button)).Contains(id) Then Return
            Thread.Sleep(100)
        Next
    End Sub

    Public Shared Function Position(ByVal pattern As String) As Point
        Dim shell As String() = Xdotool("getwindowgeometry --shell " & Window(pattern)).Split(ControlChars.Lf)
        Return New Point(CInt(shell(1).Substring(2)), CInt(shell(2).Substring(2)))
    End Function

    Public Shared Function ScreenColor(ByVal where As Point) As Color
        ' Copies one screen pixel at where into a 1×1 bitmap and reads it back.
        Using shot As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(where, Point.Empty, New Size(1, 1))
            End Using
            Return shot.GetPixel(0, 0)
        End Using
    End Function

    ''' <summary>Picks Personal, that is $HOME, in Mono's folder dialog and presses OK.</summary>
    Public Shared Sub ChooseHome()
        ' Point (100, 87) inside the dialog is where the Personal entry is clicked.
        Click("^Browse For Folder$", 100, 87)
        Answer("OK")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Running programs are killed and waited for before the folder tree is deleted, so none
        ' still writes into Root.
        For Each program As Process In Started
            If Not program.HasExited Then
                program.Kill()
                program.WaitForExit()
            End If
        Next
        Directory.Delete(Root, True)
    End Sub

End Class
