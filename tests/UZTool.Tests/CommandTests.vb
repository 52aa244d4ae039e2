Imports UZTool.Sandbox

' Each command runs as Register writes it: verb§"<path>", the path's last separator a backslash as
' Explorer gives it, with the ucc.exe stand-in as the saved UCC.
Public Class CommandTests

    ''' <summary>
    ''' Compress turns this name into DM-A.ut2.uz2 beside it, and decompress strips the ".uz2" to
    ''' give DM-A.ut2 back, so each test can name both files from this one constant.
    ''' </summary>
    Const Map As String = "DM-A.ut2"

    ''' <summary>
    ''' Builds the single argument that the registry verbs pass. For example, Verb("here",
    ''' "/tmp/x/files", "DM-A.ut2.uz2") gives here§"/tmp/x/files\DM-A.ut2.uz2", with a forward-slash
    ''' folder and a backslash before the file name.
    ''' </summary>
    Private Shared Function Verb(ByVal name As String, ByVal folder As String, ByVal file As String) As String
        Return name & "§""" & folder & "\" & file & """"
    End Function

    ''' <summary>Packs a file of the test's own into DM-A.ut2.uz2 and removes the file; gives its bytes.</summary>
    Private Shared Function Packed(ByVal box As Sandbox) As Byte()
        ' The text "0,1,2,…,4999" is 18,890 digits plus 4,999 commas, so 23,889 ASCII bytes. Its
        ' repeated digits compress well, which the half-size bound in CompressPacksTheFileBesideIt
        ' relies on.
        Dim original As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(",", Enumerable.Range(0, 5000)))
        File.WriteAllBytes(Path.Combine(box.Files, Map), original)
        AssertExits(box.Start(Verb("compress", box.Files, Map)))
        ' With the source gone, a later here or folder run can only pass its byte comparison if
        ' extraction really wrote the file anew.
        File.Delete(Path.Combine(box.Files, Map))
        Return original
    End Function

    <Fact>
    Public Sub CompressPacksTheFileBesideIt()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim original As Byte() = Packed(box)
            ' The archive must be non-empty and at most 11,944 bytes, which is half of the
            ' 23,889-byte original, so a plain copy would fail.
            Assert.InRange(New FileInfo(Path.Combine(box.Files, Map & ".uz2")).Length, 1, original.Length \ 2)
        End Using
    End Sub

    <Fact>
    Public Sub CompressAsksBeforeOverwritingOnlyWithConfirmationOn()
        ' Three runs share one map and archive: with confirmation on, No keeps the archive and Yes
        ' replaces it; with confirmation off, no dialog appears, so the run must finish on its
        ' own.
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim archive As String = Path.Combine(box.Files, Map & ".uz2")
            File.WriteAllText(Path.Combine(box.Files, Map), "new map")
            File.WriteAllText(archive, "old")
            Dim program As Process = box.Start(Verb("compress", box.Files, Map))
            ' Answer waits for a window named exactly "No", which is the dialog's button, clicks
            ' it and waits for it to vanish.
            Answer("No")
            AssertExits(program)
            Assert.Equal("old", File.ReadAllText(archive))

            program = box.Start(Verb("compress", box.Files, Map))
            Answer("Yes")
            AssertExits(program)
            Assert.NotEqual("old", File.ReadAllText(archive))

            File.WriteAllText(archive, "old")
            ' SetValues rewrites values.xml whole, so SaveSettings writes UCC again together with
            ' the new "0".
            box.SaveSettings(Ucc, "0")
            AssertExits(box.Start(Verb("compress", box.Files, Map)))
            Assert.NotEqual("old", File.ReadAllText(archive))
        End Using
    End Sub

    <Fact>
    Public Sub CompressAsksForAnotherFolderWhenItCannotWriteBesideTheFile()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            File.WriteAllText(Path.Combine(box.Files, Map), "map")
            ' A folder with the archive's name makes writing the archive beside the map fail,
            ' which is what brings up the folder prompt.
            Directory.CreateDirectory(Path.Combine(box.Files, Map & ".uz2"))
            Dim program As Process = box.Start(Verb("compress", box.Files, Map))
            Window(Named("Can't write file in this folder. Please select another location."))
            ChooseHome()
            AssertExits(program)
            Assert.True(File.Exists(Path.Combine(box.Home, Map & ".uz2")))
            ' Temp is the TMPDIR that Sandbox.Start gives UZTool, so an empty folder means the run
            ' left nothing behind there.
            Assert.Empty(Directory.GetFileSystemEntries(box.Temp))
        End Using
    End Sub

    <Fact>
    Public Sub HereUnpacksBesideTheArchive()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim original As Byte() = Packed(box)
            AssertExits(box.Start(Verb("here", box.Files, Map & ".uz2")))
            Assert.Equal(original, File.ReadAllBytes(Path.Combine(box.Files, Map)))
        End Using
    End Sub

    <Fact>
    Public Sub HereAsksForAnotherFolderWhenItCannotWriteThere()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim original As Byte() = Packed(box)
            ' A folder named like the map blocks extraction beside the archive and forces the
            ' prompt for another folder.
            Directory.CreateDirectory(Path.Combine(box.Files, Map))
            Dim program As Process = box.Start(Verb("here", box.Files, Map & ".uz2"))
            Window(Named("Can't extract file in this folder. Please select another location."))
            ChooseHome()
            AssertExits(program)
            Assert.Equal(original, File.ReadAllBytes(Path.Combine(box.Home, Map)))
        End Using
    End Sub

    <Fact>
    Public Sub FolderUnpacksIntoTheChosenFolder()
        Using box As New Sandbox()
            box.SaveSettings(Ucc)
            Dim original As Byte() = Packed(box)
            Dim program As Process = box.Start(Verb("folder", box.Files, Map & ".uz2"))
            ' The folder verb opens the picker straight away and asks no question first.
            Window(Named("Select the extraction path"))
            ChooseHome()
            AssertExits(program)
            Assert.Equal(original, File.ReadAllBytes(Path.Combine(box.Home, Map)))
            ' Unpacking into a chosen folder must also leave UZTool's temp folder empty.
            Assert.Empty(Directory.GetFileSystemEntries(box.Temp))
        End Using
    End Sub

End Class
