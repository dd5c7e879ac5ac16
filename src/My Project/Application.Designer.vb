Namespace My
    ' Makes Form1 the main form that the application framework's Sub Main opens.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Halo_Mod_Installer.Form1
        End Sub
    End Class
End Namespace
