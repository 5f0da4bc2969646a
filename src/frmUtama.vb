' Lists the per-user Internet Explorer context menu extensions, one registry subkey per entry, and
' lets the user delete one entry or back up and restore the whole MenuExt key through reg.exe.
' RefreshList rebuilds the list box from the registry. It runs on load, on request, after a
' restore and after each deletion, so the list follows the registry rather than being edited in
' place. The _isRegBackup flag is shared by backup, the alert toggle and removal, and it decides
' whether a removal first offers a backup.
Imports Microsoft.Win32

Public Class frmUtama

    ''' <summary>
    ''' Set to True by a backup or by turning alerts off, and back to False by turning them on.
    ''' While it is False, every removal asks about a backup first.
    ''' </summary>
    Dim _isRegBackup As Boolean = False

    ''' <summary>
    ''' The list is cleared first, so any failure leaves it empty; a missing MenuExt key makes
    ''' OpenSubKey return Nothing, and the exception that follows ends in the error message.
    ''' </summary>
    Private Sub RefreshList()
        Try
            lstMenus.Items.Clear()

            Using _rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\MenuExt")
                Dim keys() As String = _rk.GetSubKeyNames
                For Each s As String In keys
                    Dim listItem As New ListBoxMenuItem
                    listItem.RegistryName = s
                    lstMenus.Items.Add(listItem)
                Next
            End Using

        Catch ex As Exception
            MsgBox("Application encouter an error when trying to get context menu items.", MsgBoxStyle.Exclamation, "Can't get menu items.")
        End Try
    End Sub

    Private Sub mnuBackupRegistry_Click(sender As System.Object, e As System.EventArgs) Handles mnuBackupRegistry.Click
        Try
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' With file C:\b.reg the arguments become EXPORT "HKCU\Software\Microsoft\Internet
                ' Explorer\MenuExt" "C:\b.reg" /y; the quotes keep paths with spaces together, and
                ' /y overwrites an existing file without asking.
                Dim args As String = String.Format("EXPORT {0}{1}{0} {0}{2}{0} /y", ControlChars.Quote, "HKCU\Software\Microsoft\Internet Explorer\MenuExt", sfd.FileName)
                Using _rp As New Process

                    With _rp.StartInfo
                        .Arguments = args
                        .CreateNoWindow = True
                        .FileName = "reg.exe"
                        .WindowStyle = ProcessWindowStyle.Hidden
                    End With

                    _rp.Start()
                    ' A reg.exe that fails, or has not finished after 3 s, is reported as an error.
                    If Not _rp.WaitForExit(3000) OrElse _rp.ExitCode <> 0 Then Throw New Exception("reg.exe could not complete the export.")
                End Using

                MsgBox("Registry backup successfull!", MsgBoxStyle.Information, "Success!")
                ' Reached only after reg.exe exited with code 0, so later removals stop asking
                ' about a backup.
                _isRegBackup = True
            End If
        Catch ex As Exception
            MsgBox("Registry backup error. " & ex.Message, MsgBoxStyle.Exclamation, "Error!")
        End Try
    End Sub

    Private Sub mnuRestoreRegistry_Click(sender As System.Object, e As System.EventArgs) Handles mnuRestoreRegistry.Click
        Try
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Unlike the export, no /y is passed, and the file path is quoted so that spaces
                ' survive.
                Dim args As String = String.Format("IMPORT {0}{1}{0}", ControlChars.Quote, ofd.FileName)
                Using _rp As New Process

                    With _rp.StartInfo
                        .Arguments = args
                        .CreateNoWindow = True
                        .FileName = "reg.exe"
                        .WindowStyle = ProcessWindowStyle.Hidden
                    End With

                    _rp.Start()
                    ' A reg.exe that fails, or has not finished after 3 s, is reported as an error.
                    If Not _rp.WaitForExit(3000) OrElse _rp.ExitCode <> 0 Then Throw New Exception("reg.exe could not complete the import.")
                End Using

                MsgBox("Registry restore successfull!", MsgBoxStyle.Information, "Success!")

                ' Reloads because the import may have added subkeys back.
                RefreshList()
            End If
        Catch ex As Exception
            MsgBox("Registry restore error. " & ex.Message, MsgBoxStyle.Exclamation, "Error!")
        End Try
    End Sub

    Private Sub frmUtama_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        RefreshList()
    End Sub

    Private Sub mnuRefreshList_Click(sender As System.Object, e As System.EventArgs) Handles mnuRefreshList.Click
        RefreshList()
    End Sub

    Private Sub mnuRemoveItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuRemoveItem.Click
        ' The menu and the button share one path, including the backup prompt.
        cmdRemove.PerformClick()
    End Sub

    Private Sub cmdRemove_Click(sender As System.Object, e As System.EventArgs) Handles cmdRemove.Click
        If Not lstMenus.SelectedItem Is Nothing Then

            ' Answering No, or a backup that fails, still goes on to the deletion below.
            If Not _isRegBackup Then
                Dim bak As MsgBoxResult = MsgBox("Registry backup is very important thing. Do you want to take a backup?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Registry backup.")
                If bak = MsgBoxResult.Yes Then
                    mnuBackupRegistry_Click(Me, System.EventArgs.Empty)
                End If
            End If

            Try
                Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\MenuExt", True)
                    ' The raw RegistryName is used, not the ampersand-stripped text shown in the
                    ' list.
                    Dim itm As ListBoxMenuItem = CType(lstMenus.SelectedItem, ListBoxMenuItem)
                    ' Removes the extension's subkey together with everything beneath it.
                    rk.DeleteSubKeyTree(itm.RegistryName)
                    RefreshList()
                End Using
            Catch ex As Exception
                ' Every failure here, whatever its cause, gets the same advice.
                MsgBox("Unable to delete registry sub-key. Try running this app as Administrator.", MsgBoxStyle.Exclamation, "Error!")
            End Try
        Else
            MsgBox("Please select an item first.", MsgBoxStyle.Exclamation, "Item not selected.")
        End If
    End Sub

    Private Sub mnuAlert_Click(sender As System.Object, e As System.EventArgs) Handles mnuAlert.Click
        ' The check mark is toggled by hand here, and the flag follows it.
        mnuAlert.Checked = Not mnuAlert.Checked
        ' Checking the item again brings the backup question back.
        If Not mnuAlert.Checked Then
            _isRegBackup = True
        Else
            _isRegBackup = False
        End If
    End Sub

    Private Sub mnuAbout_Click(sender As System.Object, e As System.EventArgs) Handles mnuAbout.Click
        ' Shown modally, so the main form waits until it closes.
        frmAbout.ShowDialog()
    End Sub
End Class
