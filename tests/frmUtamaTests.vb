Imports Microsoft.Win32
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own forms as a user would. Dialogs are answered through the running UI by a
''' timer that finds them open: it presses the button given for their caption, or closes them.
''' </summary>
Public Class frmUtamaTests
    Implements IDisposable

    Private Const MenuExt As String = "Software\Microsoft\Internet Explorer\MenuExt"
    ''' <summary>
    ''' Maps a dialog caption to the button text, without ampersands, that the timer should press; a
    ''' dialog whose caption is absent is closed instead.
    ''' </summary>
    Private ReadOnly Answers As New Dictionary(Of String, String)
    ''' <summary>
    ''' Captions of the visible forms other than the main one, in the order the timer met them;
    ''' tests compare it to the exact dialogs they expect.
    ''' </summary>
    Private ReadOnly Seen As New List(Of String)
    ''' <summary>
    ''' Names that Dispose deletes afterwards, including keys the program under test creates, such
    ''' as "Restored".
    ''' </summary>
    Private ReadOnly Made As New List(Of String)
    ''' <summary>
    ''' Tick fires through the UI message loop, including the loop of a modal dialog, so it can
    ''' answer a dialog that keeps PerformClick from returning.
    ''' </summary>
    Private WithEvents Answerer As Timer
    Private frm As frmUtama

    ' A MenuExt entry as Internet Explorer keeps one: the script's path, a Contexts DWORD, and a subkey.
    Private Sub AddEntry(name As String)
        ' Recorded before the key is created, so Dispose removes it even if creation fails
        ' partway.
        Made.Add(name)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(MenuExt & "\" & name)
            k.SetValue("", "C:\menu\" & name & ".htm")
            ' The backup test expects this DWORD exported as dword:0000003f, in lowercase hex with
            ' eight digits.
            k.SetValue("Contexts", &H3F, RegistryValueKind.DWord)
            ' Makes each entry a tree, so removal and backup must handle nested keys; the backup
            ' test looks for "\Backed Up\Sub]".
            k.CreateSubKey("Sub").Close()
        End Using
    End Sub

    Private Shared Function Exists(name As String) As Boolean
        ' OpenSubKey gives Nothing for a missing key, and Using accepts Nothing.
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(MenuExt & "\" & name)
            Return k IsNot Nothing
        End Using
    End Function

    ' Opens the main form as the program does; its Load fills the list.
    Private Sub Open()
        ' Started before the form is made, so a dialog shown during Load is answered too.
        Answerer = New Timer With {.Interval = 50, .Enabled = True}
        frm = New frmUtama
        frm.Show()
    End Sub

    Private Function Listed() As String()
        ' Tests match these case-insensitively: "E&xport to Test" is expected to appear as "export
        ' to test" in some case.
        Return frm.lstMenus.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        ' Iterates over a snapshot, because closing a form changes OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f Is frm OrElse Not f.Visible Then Continue For
            Seen.Add(f.Text)
            ' The & is stripped, so a button labelled "&No" matches the answer "No".
            Dim answer As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) Answers.ContainsKey(f.Text) AndAlso b.Text.Replace("&", "") = Answers(f.Text))
            If answer Is Nothing Then f.Close() Else answer.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing Then frm.Close()
        If Answerer IsNot Nothing Then Answerer.Dispose()
        For Each name As String In Made
            ' Passing False means a name that was never created, such as "Restored" after a failed
            ' restore, does not throw.
            Registry.CurrentUser.DeleteSubKeyTree(MenuExt & "\" & name, False)
        Next
    End Sub

    <Fact>
    Public Sub ListsEveryEntryWithoutAmpersand()
        AddEntry("E&xport to Test")
        AddEntry("Send to &Test")
        Open()
        Assert.Contains("export to test", Listed(), StringComparer.OrdinalIgnoreCase)
        Assert.Contains("send to test", Listed(), StringComparer.OrdinalIgnoreCase)
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub MissingMenuExtShowsErrorAndEmptyList()
        ' Removes all of MenuExt so that loading fails; Dispose does not recreate it.
        Registry.CurrentUser.DeleteSubKeyTree(MenuExt, False)
        Open()
        Assert.Equal({"Can't get menu items."}, Seen)
        Assert.Empty(Listed())
    End Sub

    <Fact>
    Public Sub RefreshShowsEntryAddedSince()
        Open()
        AddEntry("Added Later")
        ' The list shows a registry change only after a refresh.
        frm.mnuRefreshList.PerformClick()
        Assert.Contains("added later", Listed(), StringComparer.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub RemoveButtonAsksAboutBackupAndDeletesOnNo()
        AddEntry("Remove Me")
        Open()
        Answers("Registry backup.") = "No"
        frm.lstMenus.SelectedIndex = Array.FindIndex(Listed(), Function(s) s.Equals("remove me", StringComparison.OrdinalIgnoreCase))
        frm.cmdRemove.PerformClick()
        Assert.Equal({"Registry backup."}, Seen)
        Assert.False(Exists("Remove Me"))
        Assert.DoesNotContain("remove me", Listed(), StringComparer.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub MenuRemoveWithAlertsOffAsksNothing()
        AddEntry("Remove Quietly")
        Open()
        ' Alerts start checked, and one click turns them off.
        frm.mnuAlert.PerformClick()
        Assert.False(frm.mnuAlert.Checked)
        frm.lstMenus.SelectedIndex = Array.FindIndex(Listed(), Function(s) s.Equals("remove quietly", StringComparison.OrdinalIgnoreCase))
        frm.mnuRemoveItem.PerformClick()
        Assert.Empty(Seen)
        Assert.False(Exists("Remove Quietly"))
    End Sub

    <Fact>
    Public Sub RemoveWithNothingSelectedAsksForSelection()
        AddEntry("Kept")
        Open()
        frm.cmdRemove.PerformClick()
        Assert.Equal({"Item not selected."}, Seen)
        Assert.True(Exists("Kept"))
    End Sub

    <Fact>
    Public Sub AboutOpensWithLogoAndCloses()
        Open()
        Answers("About") = "OK"
        frm.mnuAbout.PerformClick()
        Assert.Equal({"About"}, Seen)
        Assert.NotNull(IEMenuMan.My.Forms.frmAbout.picLogo.Image)
    End Sub

    <Fact>
    Public Sub BackupWritesEntriesToFileAndStopsTheQuestion()
        AddEntry("Backed Up")
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Registry backups")
        IO.Directory.CreateDirectory(folder)
        Dim file As String = IO.Path.Combine(folder, "IEMenuMan test.reg")
        ' Cleared first, so ReadAllText proves that this run wrote the file.
        IO.File.Delete(file)
        Open()
        frm.sfd.FileName = file
        Answers("Save registry backup.") = "Save"
        Answers("Success!") = "OK"
        frm.mnuBackupRegistry.PerformClick()
        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains("[HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\MenuExt\Backed Up]", text, StringComparison.OrdinalIgnoreCase)
        ' The default value is written as @, backslashes are doubled, and CRLF separates the
        ' values.
        Assert.Contains("@=""C:\\menu\\Backed Up.htm""" & vbCrLf & """Contexts""=dword:0000003f", text)
        Assert.Contains("\Backed Up\Sub]", text, StringComparison.OrdinalIgnoreCase)

        frm.lstMenus.SelectedIndex = Array.FindIndex(Listed(), Function(s) s.Equals("backed up", StringComparison.OrdinalIgnoreCase))
        frm.cmdRemove.PerformClick()
        ' After a successful backup, Remove asks no "Registry backup." question, so Seen holds
        ' only the two backup dialogs.
        Assert.Equal({"Save registry backup.", "Success!"}, Seen)
        Assert.False(Exists("Backed Up"))
    End Sub

    <Fact>
    Public Sub FailedBackupReportsErrorAndKeepsTheQuestion()
        ' With MenuExt gone, the backup fails with "Error!", and Load has already shown "Can't get
        ' menu items.".
        Registry.CurrentUser.DeleteSubKeyTree(MenuExt, False)
        Open()
        frm.sfd.FileName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "IEMenuMan failed.reg")
        Answers("Save registry backup.") = "Save"
        Answers("Error!") = "OK"
        frm.mnuBackupRegistry.PerformClick()
        AddEntry("Still Asked")
        frm.mnuRefreshList.PerformClick()
        frm.lstMenus.SelectedIndex = 0
        Answers("Registry backup.") = "No"
        frm.cmdRemove.PerformClick()
        ' After a failed backup, the question is still asked.
        Assert.Equal({"Can't get menu items.", "Save registry backup.", "Error!", "Registry backup."}, Seen)
    End Sub

    <Fact>
    Public Sub RestoreWritesFileBackAndListsIt()
        AddEntry("Kept")
        Made.Add("Restored")
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "IEMenuMan restore.reg")
        ' The escaped text "C:\\menu\\say \"hi\".htm" must be read back as C:\menu\say "hi".htm,
        ' which checks that \\ and \" are undone.
        IO.File.WriteAllText(file, "Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf &
            "[HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\MenuExt\Restored]" & vbCrLf &
            "@=""C:\\menu\\say \""hi\"".htm""" & vbCrLf & """Contexts""=dword:00000022" & vbCrLf)
        Open()
        frm.ofd.FileName = file
        Answers("Restore registry.") = "Open"
        Answers("Success!") = "OK"
        frm.mnuRestoreRegistry.PerformClick()
        Assert.Equal({"Restore registry.", "Success!"}, Seen)
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(MenuExt & "\Restored")
            Assert.Equal("C:\menu\say ""hi"".htm", k.GetValue(""))
            ' The DWORD 00000022 comes back as the Integer 34.
            Assert.Equal(&H22, k.GetValue("Contexts"))
        End Using
        Assert.Contains("restored", Listed(), StringComparer.OrdinalIgnoreCase)
        ' The existing entry survives, so the restore adds to MenuExt and does not replace it.
        Assert.True(Exists("Kept"))
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowEndsTheProgram()
        ' frm stays Nothing here, so the timer closes the main window itself, and that must end
        ' Run.
        Answerer = New Timer With {.Interval = 500, .Enabled = True}
        IEMenuMan.My.Application.Run(New String() {})
        Assert.Equal({"IE Context Menu Manager (IEMenuMan)"}, Seen)
    End Sub
End Class
