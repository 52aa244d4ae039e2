' Compresses and decompresses .uz2 archives by running the UCC command-line tool, and provides a
' borderless settings window. On load the form reads its settings from the current user's registry
' key, then checks the command line. A verb before a § separator selects a here-decompress,
' folder-decompress or compress run; each runs with the form hidden and ends the process with End.
' With no verb the form stays open as the settings window, which saves the UCC path and the
' confirmation flag on OK and can add or remove the shell verbs that produce those command lines.
' The sourcefile, archivename, destinationfile and folderhere fields are filled once from the
' command line and shared by all three runs.
Imports System.IO
Imports Microsoft.Win32
Public Class Form1

#Region " Variables "

    'Main vars
    Dim CheminUCC As String = "C:\Jeux\UT2004\System\UCC.exe" 'Ucc path
    Dim CleUZTool As String = "Software\LantaNor\UZTool" 'Registry key used
    Dim CommandeUCC As String
    ''' <summary>
    ''' Holds "1" or "0" as read on load, with "1" as the default. Only "1" makes the runs below
    ''' prompt before overwriting.
    ''' </summary>
    Dim AskConfirmation As String
    Dim sourcefile As String 'Compressed file
    Dim archivename As String 'Compressed file name
    Dim destinationfile As String 'Decompressed file name
    Dim folderhere As String 'Folder where the uz2 file is
    ''' <summary>
    ''' Path.GetTempPath ends with a directory separator, so file names are appended directly
    ''' without another backslash.
    ''' </summary>
    Dim TempFolder As String = Path.GetTempPath()
    ''' <summary>
    ''' Set only by the here branch when its output did not appear, which sends control into the
    ''' folder branch.
    ''' </summary>
    Dim GoToAnotherFolder As Boolean = False 'ucc decompress copy in windows temp folder (Bug in ucc)

    ''' <summary>
    ''' Form location minus cursor screen position at mouse-down. Adding it back to the cursor keeps
    ''' the grab point under the pointer.
    ''' </summary>
    Dim mouseOffset As Point
    ''' <summary>
    ''' True from a left-button press until its release. Mouse moves reposition the form only while
    ''' it is set.
    ''' </summary>
    Dim isMouseDown As Boolean = False

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i_Key As RegistryKey
        Dim objException As Security.SecurityException
        Dim ReplaceColour As Bitmap

        'Window transparent
        ReplaceColour = Picture1.Image
        ' The top-left pixel's colour is treated as background: it is made transparent in the
        ' image and also used as the form's TransparencyKey, so that area of the window is
        ' see-through.
        ReplaceColour.MakeTransparent(ReplaceColour.GetPixel(0, 0))
        Me.BackgroundImage = ReplaceColour
        Me.TransparencyKey = ReplaceColour.GetPixel(0, 0)

        'Use the last UCC path or try to set in on load
        Try
            ' CreateSubKey opens the key or creates it, so on first run it exists for btn_ok_Click
            ' to open for writing later. A missing value yields the "1" default.
            i_Key = Registry.CurrentUser.CreateSubKey(CleUZTool)
            AskConfirmation = i_Key.GetValue("AskConfirmation", "1")
            If AskConfirmation = "0" Then chk_askconfirmation.Checked = False

            i_Key = Registry.CurrentUser.CreateSubKey(CleUZTool)
            ' GetValue returns Nothing when no path was saved. VB compares Nothing as equal to "",
            ' so the next test falls back to the file-class lookup.
            CheminUCC = i_Key.GetValue("UCC")
            If CheminUCC = "" Then
                i_Key = Registry.ClassesRoot.OpenSubKey("ut2004\Shell\open\command", False)
                ' If the file-class key is absent, OpenSubKey returns Nothing and this call
                ' throws. The bare Catch below then leaves the path empty.
                CheminUCC = i_Key.GetValue("")
                If Not CheminUCC = "" Then
                    ' Keeps the command text up to and including its last backslash, without the
                    ' quotes around a quoted game path, and appends ucc.exe.
                    CheminUCC = Replace(Mid(CheminUCC, 1, InStrRev(CheminUCC, "\")), Chr(34), "") & "ucc.exe"
                End If
            End If

        Catch objException
            ' Only SecurityException shows a message. Any other exception is swallowed by the bare
            ' Catch, and the path keeps its last assigned value.
            MessageBox.Show("Can't read the registry. Check your user rights")
        Catch
        End Try
        ' The leading space is display padding only. CheminUCC itself goes unpadded into the Shell
        ' commands.
        txt_ucc.Text = " " & CheminUCC '(Way to) Set UCC path in main window

        'File Action
        If CheminUCC = "" Then
            MessageBox.Show("Please select UCC.exe before use the software. Click on the 'Browse...' button and select your 'UT2004/system' folder.")
            ' Without a UCC path none of the runs below can work, so the form stays open as the
            ' settings window.
            Exit Sub
        End If

        'Commandline
        If GetCommandLineArgs.Length > 1 Then 'To adapt according to your folder structure
            ' The registered verbs quote %1, so the second field arrives quoted and Mid drops its
            ' first and last characters. Example: "C:\Data\map.pak.uz2" gives sourcefile
            ' C:\Data\map.pak.uz2, archivename map.pak.uz2, destinationfile map.pak and folderhere
            ' C:\Data\ with its trailing backslash.
            sourcefile = Mid(GetCommandLineArgs(1), 2, GetCommandLineArgs(1).Length - 2)
            archivename = Mid(sourcefile, InStrRev(sourcefile, "\") + 1)
            ' Cutting at the last dot removes exactly one extension, giving the output name that
            ' the existence checks below expect.
            destinationfile = Mid(archivename, 1, InStrRev(archivename, ".") - 1)
            folderhere = Mid(sourcefile, 1, InStrRev(sourcefile, "\"))
        End If

        '
        'COMMAND DECOMPRESS "HERE"
        '
        If GetCommandLineArgs(0) = "here" Then
            ' Hidden so no settings window appears during a context-menu run.
            Me.Hide()
            'Test if the decompressed file exist in the folder
            Dim Overwrite As DialogResult
            ' Dir returns "" when the file is missing. Overwrite stays DialogResult.None unless
            ' the prompt is shown, so the next test then depends only on its other two conditions.
            If Not Dir(folderhere & destinationfile) = "" And AskConfirmation = "1" Then
                Overwrite = MessageBox.Show("The file " & destinationfile & " exist in this folder. Do you want to overwrite it?", "Overwrite file?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            End If
            If Overwrite = Windows.Forms.DialogResult.Yes Or Dir(folderhere & destinationfile) = "" Or AskConfirmation = "0" Then
                ' Shell with Wait set to True blocks until UCC exits, so the existence check that
                ' follows sees the finished output.
                Shell(Chr(34) & CheminUCC & Chr(34) & " decompress " & Chr(34) & sourcefile & Chr(34), AppWinStyle.Hide, True)
            End If

            ' End stops the whole process at once, so a successful here run never shows the form.
            ' A missing output instead falls through to the folder branch below.
            If Dir(folderhere & destinationfile) = "" Then 'Decompression failed because the user haven't the right to write in the destination folder
                GoToAnotherFolder = True
            Else
                End
            End If
        End If

        '
        'COMMAND DECOMPRESS "FOLDER" or failed "HERE"
        '
        If GetCommandLineArgs(0) = "folder" Or GoToAnotherFolder = True Then
            Me.Hide()
            ' The dialog text tells the user whether this is a chosen extraction or a retry after
            ' the here run produced nothing.
            If Not GoToAnotherFolder Then
                FolderBrowserDialog1.Description = "Select the extraction path"
            Else
                FolderBrowserDialog1.Description = "Can't extract file in this folder. Please select another location."
            End If

            Dim VoirFolder As DialogResult = FolderBrowserDialog1.ShowDialog()
            ' Cancelling the dialog skips extraction, and the End below ends the process whether
            ' or not anything was written.
            If VoirFolder = Windows.Forms.DialogResult.OK Then

                'Test if the decompressed file exist in the folder
                Dim Overwrite As DialogResult
                If Not Dir(FolderBrowserDialog1.SelectedPath & "\" & destinationfile) = "" And AskConfirmation = "1" Then
                    Overwrite = MessageBox.Show("The file " & destinationfile & " exist in this folder. Do you want to overwrite it?", "Overwrite file?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                End If
                If Overwrite = Windows.Forms.DialogResult.Yes Or Dir(FolderBrowserDialog1.SelectedPath & "\" & destinationfile) = "" Or AskConfirmation = "0" Then 'Copy the file in Windows Temp folder (Ucc bug)
                    FileCopy(sourcefile, TempFolder & archivename)
                    Shell(Chr(34) & CheminUCC & Chr(34) & " decompress " & Chr(34) & TempFolder & archivename & Chr(34), AppWinStyle.Hide, True) 'Decompress the file in the Windows Temp folder
                    FileCopy(TempFolder & destinationfile, FolderBrowserDialog1.SelectedPath & "\" & destinationfile) 'Move decompressed file from Windows Temp folder to the user folder  selected
                    ' Both deletions must follow the copy, since they remove the decompressed
                    ' output and the archive copy from the temp folder.
                    Kill(TempFolder & destinationfile)
                    Kill(TempFolder & archivename)
                End If
            End If
            End
        End If

        '
        'COMMAND COMPRESS "FILE"
        '
        If GetCommandLineArgs(0) = "compress" Then
            Me.Hide()

            'Test if the compressed file exist in the folder
            Dim Overwrite As DialogResult
            ' The compressed output is the full source path plus .uz2. Example: C:\Data\map.pak
            ' gives C:\Data\map.pak.uz2, so here archivename is the source file name without any
            ' new extension.
            If Not Dir(sourcefile & ".uz2") = "" And AskConfirmation = "1" Then
                Overwrite = MessageBox.Show("The file " & archivename & ".uz2 exist in this folder. Do you want to overwrite it?", "Overwrite file?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            End If
            If Overwrite = Windows.Forms.DialogResult.Yes Or Dir(sourcefile & ".uz2") = "" Or AskConfirmation = "0" Then
                Shell(Chr(34) & CheminUCC & Chr(34) & " compress " & Chr(34) & sourcefile & Chr(34), AppWinStyle.Hide, True) 'Compress the file
            End If

            ' folderhere & archivename equals sourcefile, so this is the same path tested above.
            ' If it is still absent after UCC exits, a new folder is requested and the compression
            ' is redone in the temp folder.
            If Dir(folderhere & archivename & ".uz2") = "" Then 'Test if the user have the right to write in the destination folder
                FolderBrowserDialog1.Description = "Can't write file in this folder. Please select another location."
                FolderBrowserDialog1.ShowNewFolderButton = True

                Dim VoirFolder As DialogResult = FolderBrowserDialog1.ShowDialog()
                If VoirFolder = Windows.Forms.DialogResult.OK Then

                    'Test if the compressed file exist in the folder
                    Dim OverwriteSelected As DialogResult
                    If Not Dir(FolderBrowserDialog1.SelectedPath & "\" & archivename & ".uz2") = "" And AskConfirmation = "1" Then
                        OverwriteSelected = MessageBox.Show("The file " & archivename & ".uz2 exist in this folder. Do you want to overwrite it?", "Overwrite file?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    End If
                    If OverwriteSelected = Windows.Forms.DialogResult.Yes Or Dir(FolderBrowserDialog1.SelectedPath & "\" & archivename & ".uz2") = "" Or AskConfirmation = "0" Then 'Copy the file in Windows Temp folder (Ucc bug)
                        FileCopy(sourcefile, TempFolder & archivename)
                        Shell(Chr(34) & CheminUCC & Chr(34) & " compress " & Chr(34) & TempFolder & archivename & Chr(34), AppWinStyle.Hide, True) 'Compress the file in the Windows Temp folder
                        FileCopy(TempFolder & archivename & ".uz2", FolderBrowserDialog1.SelectedPath & "\" & archivename & ".uz2") 'Move compressed file from Windows Temp folder to the user folder  selected
                        ' Both temp files are removed only after the .uz2 has been copied out.
                        Kill(TempFolder & archivename & ".uz2")
                        Kill(TempFolder & archivename)
                    End If
                End If
            End If
            End
        End If
    End Sub

    ''' <summary>
    ''' Splits the raw argument text on §, the separator the registered verbs put between the verb
    ''' and the quoted path. With no arguments the result is one empty element, so Length is 1, no
    ''' run branch matches and the settings window stays open.
    ''' </summary>
    Public Function GetCommandLineArgs() As String()

        Return Command().Split("§"c)

    End Function

    '
    'Button to modify the UCC path or change the main window
    '
    Private Sub btn_ucc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ucc.Click
        ' Only a folder is picked. The path is accepted when ucc.exe exists in it, and it stays in
        ' memory until OK saves it.
        FolderBrowserDialog1.Description = "Select UCC.exe path (E.g.: C:\UT2004\System\)"
        FolderBrowserDialog1.ShowNewFolderButton = False
        Dim VoirFolder As DialogResult = FolderBrowserDialog1.ShowDialog()
        If VoirFolder = Windows.Forms.DialogResult.OK Then

            'Test if ucc.exe exist in the folder
            If Not Dir(FolderBrowserDialog1.SelectedPath & "\ucc.exe") = "" Then
                CheminUCC = FolderBrowserDialog1.SelectedPath & "\ucc.exe"
                txt_ucc.Text = " " & CheminUCC
            Else
                MessageBox.Show("Can't find ucc.exe in this folder")
            End If
        End If

    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Dim i_Key As RegistryKey

        Try 'Write in registry ucc path you have entered
            ' Opens the key that Form1_Load created, with write access. If the key is absent,
            ' OpenSubKey returns Nothing and SetValue throws, which the general handler reports.
            i_Key = Registry.CurrentUser.OpenSubKey(CleUZTool, True)
            i_Key.SetValue("UCC", CheminUCC)

            i_Key = Registry.CurrentUser.OpenSubKey(CleUZTool, True)
            ' Stored as "1" or "0", the values Form1_Load compares against on the next launch.
            If chk_askconfirmation.Checked = True Then
                i_Key.SetValue("AskConfirmation", "1")
            Else
                i_Key.SetValue("AskConfirmation", "0")
            End If

        Catch objException As Security.SecurityException
            MessageBox.Show("Can't write to registry. Check your user rights")
        Catch objException As Exception
            MessageBox.Show("Can't write to registry. " & objException.Message)
        End Try
        ' The form closes whether or not saving succeeded.
        Me.Close()
    End Sub

    '
    'UZ2 file association
    '
    Private Sub btn_association_register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_association_register.Click
        Dim i_Key As RegistryKey
        Try
            ' Maps the .uz2 extension to the uz2file class, which carries the display name, the
            ' icon taken from this executable's first icon and three verbs.
            i_Key = Registry.ClassesRoot.CreateSubKey(".uz2")
            i_Key.SetValue("", "uz2file")

            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file")
            i_Key.SetValue("", "UZ2 Archive")

            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\DefaultIcon")
            i_Key.SetValue("", Application.ExecutablePath & ",0")

            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\open")
            i_Key.SetValue("", "Extract here")
            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\open\command")
            ' Each command joins the verb and the quoted %1 with § into one argument, matching the
            ' split in GetCommandLineArgs. As the open verb, this makes a double-click extract in
            ' place.
            i_Key.SetValue("", Chr(34) & Application.ExecutablePath & Chr(34) & " here§" & Chr(34) & "%1" & Chr(34))

            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\extact2")
            i_Key.SetValue("", "Extract to...")
            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\extact2\command")
            i_Key.SetValue("", Chr(34) & Application.ExecutablePath & Chr(34) & " folder§" & Chr(34) & "%1" & Chr(34))

            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\UZTconfigure")
            i_Key.SetValue("", "Configure UZTool")
            i_Key = Registry.ClassesRoot.CreateSubKey("uz2file\shell\UZTconfigure\command")
            ' Passes no arguments, so this verb opens the settings window.
            i_Key.SetValue("", Chr(34) & Application.ExecutablePath & Chr(34))

            ' Registered under *, so the compress verb appears for every file type.
            i_Key = Registry.ClassesRoot.CreateSubKey("*\shell\UZ2compress")
            i_Key.SetValue("", "UZ2 Compress")
            i_Key = Registry.ClassesRoot.CreateSubKey("*\shell\UZ2compress\command")
            i_Key.SetValue("", Chr(34) & Application.ExecutablePath & Chr(34) & " compress§" & Chr(34) & "%1" & Chr(34))

            MessageBox.Show("Files successfully registered")

        Catch objException As Exception When TypeOf objException Is Security.SecurityException Or TypeOf objException Is UnauthorizedAccessException
            MessageBox.Show("Can't write to registry. Check your user rights")
        Catch
        End Try
    End Sub

    Private Sub btn_association_unregister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_association_unregister.Click
        Dim i_Key As RegistryKey

        Try

            ' The .uz2 key remains, but an empty default value unlinks it from uz2file. If the key
            ' is absent, SetValue throws and the bare Catch ends the method before anything else
            ' is removed.
            i_Key = Registry.ClassesRoot.OpenSubKey(".uz2", True)
            i_Key.SetValue("", "")

            ' CreateSubKey guarantees the key exists, because DeleteSubKeyTree throws for a
            ' missing key. The same pairing is used for the compress verb.
            Registry.ClassesRoot.CreateSubKey("uz2file")
            Registry.ClassesRoot.DeleteSubKeyTree("uz2file")

            Registry.ClassesRoot.CreateSubKey("*\shell\UZ2compress")
            Registry.ClassesRoot.DeleteSubKeyTree("*\shell\UZ2compress")

            MessageBox.Show("Files successfully unregistered")

        Catch objException As Exception When TypeOf objException Is Security.SecurityException Or TypeOf objException Is UnauthorizedAccessException
            MessageBox.Show("Can't write to registry. Check your user rights")
        Catch
        End Try
    End Sub

    Private Sub lbl_about3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_about3.LinkClicked
        ' Opens readme.txt from the executable's folder with its associated program.
        Process.Start(Application.StartupPath & "\readme.txt")
    End Sub

    Private Sub Dep_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Example: with the form at Left 100 and the cursor at X 150, offsetX is -50. Moving
            ' the cursor to X 170 then places the form at Left 120.
            Dim offsetX As Integer = -MousePosition.X + Left
            Dim offsetY As Integer = -MousePosition.Y + Top
            mouseOffset = New Point(offsetX, offsetY)
            isMouseDown = True
        End If
    End Sub

    Private Sub Dep_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If isMouseDown Then
            Dim mousePos As Point = MousePosition
            ' MousePosition is in screen coordinates, as is Location for a top-level form, so
            ' adding the stored offset gives the new form position.
            mousePos.Offset(mouseOffset.X, mouseOffset.Y)
            Me.Location = mousePos
        End If
    End Sub

    Private Sub Dep_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Ending the drag here stops further mouse moves from repositioning the form.
            isMouseDown = False
        End If
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Dep_MouseUp(sender, e)
    End Sub

    Private Sub lbl_UZTool_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub lbl_UZTool_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub lbl_UZTool_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dep_MouseUp(sender, e)
    End Sub

    ''' <summary>
    ''' Child controls forward their mouse events to the shared drag handlers, so the window can be
    ''' dragged from them as well.
    ''' </summary>
    Private Sub grp_register_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grp_register.MouseDown
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub grp_register_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grp_register.MouseMove
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub grp_register_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grp_register.MouseUp
        Dep_MouseUp(sender, e)
    End Sub

    Private Sub lbl_ucc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_ucc.MouseDown
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub lbl_ucc_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_ucc.MouseMove
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub lbl_ucc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_ucc.MouseUp
        Dep_MouseUp(sender, e)
    End Sub

    Private Sub lbl_about1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_about1.MouseDown
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub lbl_about1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_about1.MouseMove
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub lbl_about1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_about1.MouseUp
        Dep_MouseUp(sender, e)
    End Sub

    Private Sub txt_ucc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_ucc.MouseDown
        Dep_MouseDown(sender, e)
    End Sub

    Private Sub txt_ucc_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_ucc.MouseMove
        Dep_MouseMove(sender, e)
    End Sub

    Private Sub txt_ucc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt_ucc.MouseUp
        Dep_MouseUp(sender, e)
    End Sub

    Private Sub lbl_askconfirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_askconfirmation.Click
        ' Clicking the label toggles the checkbox. The change is saved only by btn_ok_Click and
        ' takes effect on the next launch, because AskConfirmation is read only in Form1_Load.
        If chk_askconfirmation.Checked = True Then
            chk_askconfirmation.Checked = False
        Else
            chk_askconfirmation.Checked = True
        End If
    End Sub

End Class
