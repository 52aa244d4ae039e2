Imports System.Drawing
Imports System.Threading
Imports UZTool.Sandbox

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SettingsWindowTests

    ''' <summary>
    ''' The key that SaveSettings writes and the settings window saves to.
    ''' </summary>
    Const Settings As String = "HKCU\Software\LantaNor\UZTool"

    <Fact>
    Public Sub StartShowsTheSavedSettingsOnTheImage()
        Using box As New Sandbox()
            ' The path is stored as given, mixed separators included, with confirmation off.
            box.SaveSettings("/opt/ut/System\ucc.exe", "0")
            Dim program As Process = box.Start()
            ' The path label shows a space before the path, so this wait also proves the saved UCC
            ' was loaded.
            Window(Named(" /opt/ut/System\ucc.exe"))
            ' Gives the window time to paint before its pixels are sampled.
            Thread.Sleep(500)
            Dim corner As Point = Position("^UZTool$")
            ' The placeholder is one dark colour; its top-left pixel, the key colour, is made transparent.
            Assert.Equal(Color.FromArgb(20, 30, 60).ToArgb(), ScreenColor(corner + New Size(300, 20)).ToArgb())
            Assert.NotEqual(Color.Fuchsia.ToArgb(), ScreenColor(corner).ToArgb())
            ' Save with nothing changed must write back the same two values and close the window.
            Click("^&SAVE$")
            AssertExits(program)
            Assert.Equal("/opt/ut/System\ucc.exe", box.GetValue(Settings, "UCC"))
            Assert.Equal("0", box.GetValue(Settings, "AskConfirmation"))
        End Using
    End Sub

    <Fact>
    Public Sub StartTakesUccBesideTheGameAndCancelWritesNothing()
        Using box As New Sandbox()
            box.SetValues("HKCR\ut2004\Shell\open\command", "", "/opt/ut/System\UT2004.exe")
            ' Gives Home a ucc.exe, so picking Home in Browse is accepted.
            File.Copy(Ucc, Path.Combine(box.Home, "ucc.exe"))
            Dim program As Process = box.Start()
            Window(Named(" /opt/ut/System\ucc.exe"))
            Click("^&Browse...$")
            ChooseHome()
            Window(Named(" " & box.Home & "\ucc.exe"))
            Click("^&CANCEL$")
            AssertExits(program)
            ' After Cancel the key exists but holds neither value.
            Assert.True(box.KeyExists(Settings))
            Assert.Null(box.GetValue(Settings, "UCC"))
            Assert.Null(box.GetValue(Settings, "AskConfirmation"))

            ' A quoted game path gives the same ucc.exe, without the quote.
            box.SetValues("HKCR\ut2004\Shell\open\command", "", """/opt/ut/System\UT2004.exe"" ""%1""")
            program = box.Start()
            Window(Named(" /opt/ut/System\ucc.exe"))
            Click("^&CANCEL$")
            AssertExits(program)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutUccAsksForItAndStaysOpen()
        Using box As New Sandbox()
            ' With no saved settings and no game command, the first thing shown is an OK prompt,
            ' and the window's SAVE button is not yet visible.
            Dim program As Process = box.Start()
            Window("^OK$")
            Assert.False(Shows("^&SAVE$"))
            Answer("OK")
            ' Once the prompt is closed, the window stays open with an empty path label.
            Window(Named(" "))
            Assert.False(program.HasExited)
        End Using
    End Sub

    <Fact>
    Public Sub BrowseTakesOnlyAFolderWithUccAndSaveWritesIt()
        Using box As New Sandbox()
            Dim program As Process = box.Start()
            ' Dismisses the first prompt, the one about the missing UCC.
            Answer("OK")
            Click("^&Browse...$")
            ChooseHome()
            Answer("OK") ' Can't find ucc.exe in this folder
            ' The rejected folder leaves the path label empty.
            Assert.True(Shows(Named(" ")))
            File.Copy(Ucc, Path.Combine(box.Home, "ucc.exe"))
            Click("^&Browse...$")
            ChooseHome()
            Window(Named(" " & box.Home & "\ucc.exe"))
            Click("^&SAVE$")
            AssertExits(program)
            Assert.Equal(box.Home & "\ucc.exe", box.GetValue(Settings, "UCC"))
            ' Confirmation was never set, so Save writes the default "1".
            Assert.Equal("1", box.GetValue(Settings, "AskConfirmation"))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingTheLabelTogglesTheCheckbox()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim program As Process = box.Start()
            ' Clicking the label, not the box, turns the saved "1" into "0".
            Click("^Confirm on overwrite$")
            Click("^&SAVE$")
            AssertExits(program)
            Assert.Equal("0", box.GetValue(Settings, "AskConfirmation"))
        End Using
    End Sub

    <Fact>
    Public Sub RegisterThenUnregister()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            ' Command values use the path in double quotes, while DefaultIcon uses it bare with
            ' ",0".
            Dim exe As String = """" & Path.Combine(BinFolder, "UZTool.exe") & """"
            Dim program As Process = box.Start()
            Click("^&Register$")
            Answer("OK")
            Click("^&CANCEL$")
            AssertExits(program)
            Dim written As New Dictionary(Of String, String) From {
                {"HKCR\.uz2", "uz2file"},
                {"HKCR\uz2file", "UZ2 Archive"},
                {"HKCR\uz2file\DefaultIcon", exe.Trim(""""c) & ",0"},
                {"HKCR\uz2file\shell\open", "Extract here"},
                {"HKCR\uz2file\shell\open\command", exe & " here§""%1"""},
                {"HKCR\uz2file\shell\extact2", "Extract to..."},
                {"HKCR\uz2file\shell\extact2\command", exe & " folder§""%1"""},
                {"HKCR\uz2file\shell\UZTconfigure", "Configure UZTool"},
                {"HKCR\uz2file\shell\UZTconfigure\command", exe},
                {"HKCR\*\shell\UZ2compress", "UZ2 Compress"},
                {"HKCR\*\shell\UZ2compress\command", exe & " compress§""%1"""}}
            For Each key As KeyValuePair(Of String, String) In written
                ' Each key's default value, the name "", must hold exactly the text listed.
                Assert.Equal(key.Value, box.GetValue(key.Key, ""))
            Next

            program = box.Start()
            Click("^&Unregister$")
            Answer("OK")
            Click("^&CANCEL$")
            AssertExits(program)
            ' Unregister keeps the .uz2 key but empties its default value, so GetValue gives ""
            ' rather than Nothing.
            Assert.Equal("", box.GetValue("HKCR\.uz2", ""))
            Assert.False(box.KeyExists("HKCR\uz2file"))
            Assert.False(box.KeyExists("HKCR\*\shell\UZ2compress"))
        End Using
    End Sub

    <Fact>
    Public Sub ManualIsBesideTheProgram()
        ' readme.txt has to be copied into the build output beside UZTool.exe.
        Assert.True(File.Exists(Path.Combine(BinFolder, "readme.txt")))
    End Sub

    <Fact>
    Public Sub DraggingTheWindowItsGroupOrALabelMovesIt()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            box.Start()
            ' The window itself, a group box and a label must each act as a drag handle for the
            ' whole window.
            For Each part As String In {"^UZTool$", "^File &association:$", "^UCC.exe &path:$"}
                Dim before As Point = Position("^UZTool$")
                ' Presses at (3, 3), drags 20 px right and 10 px down with pauses, and then
                ' releases.
                Xdotool("mousemove --window " & Window(part) & " 3 3 mousedown 1 sleep 0.3 mousemove_relative 20 10 sleep 0.3 mouseup 1")
                Thread.Sleep(500)
                ' The window must move by exactly the drag offset.
                Assert.Equal(before + New Size(20, 10), Position("^UZTool$"))
            Next
        End Using
    End Sub

End Class
