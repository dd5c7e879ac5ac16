' Each test builds its fixtures with LayGame, which runs a script to lay out the game folders, and
' with WriteMod, then presses Form1's buttons and menu items through Click. Click starts the
' answerer timer before the press and stops it afterwards, so Answer can close each message box or
' fill in the file dialog that blocks the press, recording the boxes in order. Browse sets
' chosenFile before the dialog opens, and Install chains WriteMod, Browse and the install button.
' The tests then compare the recorded "caption|text" entries and the file contents on disk.
Imports System.IO

' Drives the real Form1 through its own controls in a working folder, where Form1's Windows paths
' are plain file names. The folder is shared and emptied after each test, because Mono's file
' dialog reopens in the last folder it saw and will not open a file once that folder is gone.
' Modal boxes and the file dialog are answered by a timer that runs inside their message loop.
Public Class Form1Tests
    Implements IDisposable

    Private Const Caption As String = "Halo Mod Installer"
    Private Const TrialMap As String = "C:\Program Files\Microsoft Games\Halo Trial\maps\bloodgulch.map"
    Private Const TrialBackup As String = "C:\Program Files\Microsoft Games\Halo Trial\maps\backup"
    Private Const Installed As String = "Mod installed successfully! If you wish to remove this mod, and restore the original map file, simply click Uninstall"

    ''' <summary>
    ''' Shared, so every test instance works in the same random temp folder that Dispose empties.
    ''' </summary>
    Private Shared ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly form As New Form1
    Private ReadOnly boxes As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI message loop, so every 50 ms it still runs while a
    ''' modal box or dialog holds up PerformClick.
    ''' </summary>
    Private WithEvents answerer As New Timer With {.Interval = 50}
    Private chosenFile As String

    Public Sub New()
        ' Form1's relative game paths resolve here, so the test must enter the folder before
        ' showing the form.
        Directory.SetCurrentDirectory(folder)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Dispose()
        form.Dispose()
        Directory.Delete(folder, True)
        ' The shared folder path is computed only once, so it is recreated straight away for the
        ' next test.
        Directory.CreateDirectory(folder)
    End Sub

    Private Sub LayGame()
        ' The script path is quoted in case the output directory has spaces, and "." makes the
        ' script lay the game out in the working folder.
        Dim stand As Process = Process.Start("sh", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "game-install.sh") & """ .")
        ' Waiting is needed because tests read the laid-out map right after this returns.
        stand.WaitForExit()
    End Sub

    Private Function WriteMod(name As String) As String
        Dim modFile As String = Path.Combine(folder, name)
        File.WriteAllText(modFile, "mod " & name)
        Return modFile
    End Function

    Private Function Find(Of T As Control)(name As String) As T
        ' A nested search, so controls inside containers are found too; a missing name throws when
        ' indexing the empty result.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ' Clicks, answering every box shown on the way; returns each as "caption|text".
    Private Function Click(item As Object) As List(Of String)
        boxes.Clear()
        answerer.Start()
        ' The call is late-bound, so a Button and a MenuItem both work, and it returns only once
        ' every box it raised is closed.
        item.PerformClick()
        answerer.Stop()
        ' A copy, so the next Click's Clear does not empty a list that a caller still holds.
        Return New List(Of String)(boxes)
    End Function

    Private Sub Browse(modFile As String)
        chosenFile = modFile
        ' Choosing a file should raise no message box.
        Assert.Empty(Click(Find(Of Button)("btnBrowse")))
    End Sub

    Private Function Install(name As String) As List(Of String)
        Browse(WriteMod(name))
        Return Click(Find(Of Button)("btnInstall"))
    End Function

    Private Sub Answer(sender As Object, e As EventArgs) Handles answerer.Tick
        For Each open As Form In Application.OpenForms
            If open Is form Then Continue For
            ' Message boxes carry this private field; the file dialog does not, so it falls to the
            ' Else branch.
            Dim text = open.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If text IsNot Nothing Then
                boxes.Add(open.Text & "|" & CStr(text.GetValue(open)))
                open.AcceptButton.PerformClick()
            Else
                ' The editable combo box is the dialog's file name field.
                open.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = chosenFile
                open.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
            End If
            ' Only one window is handled per tick; a box opened next is caught by a later tick.
            Exit For
        Next
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFileInTheModField()
        Dim modFile = WriteMod("one.map")
        Browse(modFile)
        Assert.Equal(modFile, Find(Of TextBox)("txtMod").Text)
    End Sub

    <Theory>
    <InlineData("radTrial", "Halo Trial")>
    <InlineData("radPC", "Halo")>
    Public Sub InstallMovesTheOriginalToBackupAndCopiesTheModIn(radio As String, game As String)
        LayGame()
        Dim map = "C:\Program Files\Microsoft Games\" & game & "\maps\bloodgulch.map"
        ' Read before installing, so the backup can be checked against the untouched map.
        Dim original = File.ReadAllText(map)
        Find(Of RadioButton)(radio).Checked = True
        Assert.Equal({Caption & "|" & Installed}, Install("one.map"))
        Assert.Equal(original, File.ReadAllText("C:\Program Files\Microsoft Games\" & game & "\maps\backup\bloodgulch.map"))
        Assert.Equal("mod one.map", File.ReadAllText(map))
    End Sub

    <Fact>
    Public Sub InstallOverAModRestoresTheOriginalFirstWithoutUninstallMessage()
        LayGame()
        Dim original = File.ReadAllText(TrialMap)
        Install("one.map")
        ' The second install shows just the success box, and the backup still holds the game's
        ' map, not one.map.
        Assert.Equal({Caption & "|" & Installed}, Install("two.map"))
        Assert.Equal(original, File.ReadAllText(TrialBackup & "\bloodgulch.map"))
        Assert.Equal("mod two.map", File.ReadAllText(TrialMap))
    End Sub

    <Fact>
    Public Sub UninstallRestoresTheOriginalAndRemovesTheBackup()
        LayGame()
        Dim original = File.ReadAllText(TrialMap)
        Install("one.map")
        Assert.Equal({Caption & "|Mod uninstalled successfully! Your original map file has been restored."}, Click(Find(Of Button)("btnUninstall")))
        Assert.Equal(original, File.ReadAllText(TrialMap))
        Assert.False(Directory.Exists(TrialBackup))
        ' A backup folder without a backup map (its move failed at install) keeps the original.
        Directory.CreateDirectory(TrialBackup)
        Click(Find(Of Button)("btnUninstall"))
        Assert.Equal(original, File.ReadAllText(TrialMap))
        Assert.False(Directory.Exists(TrialBackup))
    End Sub

    <Fact>
    Public Sub MenusShowAboutAndExit()
        ' Menu index 1 holds About and index 0 holds Exit, as the assertions here show.
        Dim about = Click(form.Menu.MenuItems(1).MenuItems(0))
        Assert.StartsWith("About Halo Mod Installer|This is the first release", Assert.Single(about))
        Click(form.Menu.MenuItems(0).MenuItems(0))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ErrorsAreShownAndNothingChanges()
        Assert.Equal({Caption & "|There is no mod to uninstall, or you have the wrong game selected."}, Click(Find(Of Button)("btnUninstall")))
        Assert.Equal({Caption & "|Please choose a mod to install"}, Click(Find(Of Button)("btnInstall")))
        Browse(WriteMod("gone.map"))
        Assert.Equal({Caption & "|You do not have Halo Trial installed on this computer, or you have moved the install directory."}, Click(Find(Of Button)("btnInstall")))
        File.Delete(Path.Combine(folder, "gone.map"))
        Assert.Equal({Caption & "|File has been moved or deleted."}, Click(Find(Of Button)("btnInstall")))
        ' An empty folder shows that no game folders or backups were created and the deleted mod
        ' left nothing behind.
        Assert.Empty(Directory.GetFileSystemEntries("."))
    End Sub
End Class
