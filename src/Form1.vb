' Swaps one standard map of the game for a player-chosen file, and swaps it back. Install takes
' the trial or full paths from the radio buttons, restores any earlier mod by triggering the
' uninstall button, checks that both files exist, then moves the original into a backup folder and
' copies the mod in its place. Uninstall deletes the current map, moves the backup back and
' removes the folder. The folder's existence is the only record that a mod is installed. Both
' handlers share the path fields and the flag, and reset the paths on every click.
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Kept for the form's lifetime so that install reads the same FileName that browse set; the
    ''' text box only mirrors it.
    ''' </summary>
    Private ofdFile As New System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Set by install just before it triggers uninstall, so that uninstall skips its success
    ''' message; uninstall clears it again on every exit path.
    ''' </summary>
    Private blnInstallClick As Boolean
    Private strBackup As String 'Backup Map Location
    Private strMap As String 'The map file
    Private strMapBackup As String 'The original map file (backup), not the mod map file
    Private strGame As String 'The name of the game (Halo Trial or Halo PC)

#Region " Button Functions "
    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        blnInstallClick = False
        'Create variables (Game path and file names)

        If radTrial.Checked = True Then
            strBackup = "C:\Program Files\Microsoft Games\Halo Trial\maps\backup"
            strMap = "C:\Program Files\Microsoft Games\Halo Trial\maps\bloodgulch.map"
            strMapBackup = "C:\Program Files\Microsoft Games\Halo Trial\maps\backup\bloodgulch.map"
            strGame = "Halo Trial"
        Else
            strBackup = "C:\Program Files\Microsoft Games\Halo\maps\backup"
            strMap = "C:\Program Files\Microsoft Games\Halo\maps\bloodgulch.map"
            strMapBackup = "C:\Program Files\Microsoft Games\Halo\maps\backup\bloodgulch.map"
            strGame = "Halo PC"
        End If


        'Check for a mod being installed, and if found, uninstall it.
        If System.IO.Directory.Exists(strBackup) = True Then
            ' An existing backup folder means a mod is in place; restoring first keeps the MoveTo
            ' below from meeting a backup file that already exists.
            blnInstallClick = True
            ' PerformClick runs the uninstall handler right away with the same radio choice, so it
            ' computes the same paths.
            Me.btnUninstall.PerformClick()
        End If
        ' Check if the user has selected a file
        If txtMod.Text = "" Then
            ' The uninstall above has already run, so stopping here leaves the original map
            ' restored and no mod installed.
            MessageBox.Show("Please choose a mod to install", "Halo Mod Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim ofiModFile As New System.IO.FileInfo(ofdFile.FileName)

        If ofiModFile.Exists = False Then
            MessageBox.Show("File has been moved or deleted.", "Halo Mod Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim ofiDestFile As New System.IO.FileInfo(strMap)

        If ofiDestFile.Exists = False Then
            MessageBox.Show("You do not have " & strGame & " installed on this computer, or you have moved the install directory.", "Halo Mod Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Perform the opperations
        System.IO.Directory.CreateDirectory(strBackup)
        ' Order matters: the original leaves the map path first, because CopyTo without overwrite
        ' throws if the destination exists.
        ofiDestFile.MoveTo(strMapBackup)
        Try
            ofiModFile.CopyTo(strMap)
        Catch
            ' Roll back through uninstall, without its message, so that a failed copy leaves the
            ' original map in place and no backup folder.
            blnInstallClick = True
            Me.btnUninstall.PerformClick()
            Throw
        End Try
        MessageBox.Show("Mod installed successfully! If you wish to remove this mod, and restore the original map file, simply click Uninstall", "Halo Mod Installer", MessageBoxButtons.OK)
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ofdFile.ShowDialog()
        txtMod.Text = ofdFile.FileName
    End Sub


    ''' <summary>
    ''' Reached from the Uninstall button or from install through PerformClick; blnInstallClick
    ''' tells the two apart.
    ''' </summary>
    Private Sub btnUninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUninstall.Click
        If radTrial.Checked = True Then
            strBackup = "C:\Program Files\Microsoft Games\Halo Trial\maps\backup"
            strMap = "C:\Program Files\Microsoft Games\Halo Trial\maps\bloodgulch.map"
            strMapBackup = "C:\Program Files\Microsoft Games\Halo Trial\maps\backup\bloodgulch.map"

        Else
            strBackup = "C:\Program Files\Microsoft Games\Halo\maps\backup"
            strMap = "C:\Program Files\Microsoft Games\Halo\maps\bloodgulch.map"
            strMapBackup = "C:\Program Files\Microsoft Games\Halo\maps\backup\bloodgulch.map"

        End If

        ' A missing backup folder means there is nothing to restore, and the flag is cleared so
        ' that a later direct click still shows its message.
        If System.IO.Directory.Exists(strBackup) = False Then
            blnInstallClick = False
            MessageBox.Show("There is no mod to uninstall, or you have the wrong game selected.", "Halo Mod Installer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim ofiDestFile As New System.IO.FileInfo(strMap)
        ' Without a backup map (its move failed at install) the map in place is the original: keep it.
        If System.IO.File.Exists(strMapBackup) Then
            ' The mod copy must go first because MoveTo will not replace an existing file.
            ofiDestFile.Delete()
            Dim ofiBackupFile As New System.IO.FileInfo(strMapBackup)
            ofiBackupFile.MoveTo(strMap)
        End If
        ' Directory.Delete without recursion needs an empty folder, which holds once the single
        ' backup map has moved out.
        System.IO.Directory.Delete(strBackup)
        If blnInstallClick = False Then
            MessageBox.Show("Mod uninstalled successfully! Your original map file has been restored.", "Halo Mod Installer", MessageBoxButtons.OK)
        End If
        blnInstallClick = False
    End Sub


    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' Builds the About text line by line with vbNewLine breaks and shows it in an information
        ' box.
        Dim msgString As String
        msgString = "This is the first release of the Halo Mod Installer." & vbNewLine
        msgString = msgString & "Since this is the first release, it can only install mods" & vbNewLine
        msgString = msgString & "mods that are modified versions of the bloodgulch.map file." & vbNewLine
        msgString = msgString & "This does not affect Halo Trial users, but Halo PC users will" & vbNewLine
        msgString = msgString & "only be able to install mods that are bloodgulch.map files." & vbNewLine & vbNewLine
        msgString = msgString & "This installer was created by Sam Porter June 21, 2008"
        MessageBox.Show(msgString, "About Halo Mod Installer", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region
End Class
