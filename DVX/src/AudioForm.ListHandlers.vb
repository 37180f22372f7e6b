' Event handlers that keep the audio form's controls in step with each other and with the mp
' object. The profile list drives the up, down, load and delete buttons and fills the profile name
' box. Edits to that name box in turn enable the save button. The remaining handlers open a web
' page, show a macro dialog, or activate a settings page chosen from a list.
Imports System.Threading, System.IO, System.Text, System.Text.RegularExpressions
Imports Microsoft.Win32

Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form

#Region "Designer"
#End Region

    Private Sub lnkBeSweet_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_BeSweet.LinkClicked
        ProcessHelp.Start("http://dspguru.doom9.net")
    End Sub

    Private Sub tbProfile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbProfile.TextChanged
        EnableSaveButton()
    End Sub


    Private Sub cbSub_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSubtitle.TextChanged
        mp.Subtitle = cbSubtitle.Text
    End Sub

    Private Sub bnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUp.Click
        ListBoxHelp.MoveSelectedItemUp(lbProfiles)
    End Sub

    Private Sub bnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDown.Click
        ListBoxHelp.MoveSelectedItemDown(lbProfiles)
    End Sub

    Private Sub lbProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbProfiles.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, so all four buttons switch off together
        ' when the selection is cleared or the list empties.
        bUp.Enabled = lbProfiles.SelectedIndex > -1
        bDown.Enabled = lbProfiles.SelectedIndex > -1
        bLoad.Enabled = lbProfiles.SelectedIndex > -1
        bDelete.Enabled = lbProfiles.SelectedIndex > -1

        ' Every profile entry must be an AudioSettings instance, otherwise DirectCast throws;
        ' setting the name here also raises tbProfile.TextChanged.
        If lbProfiles.SelectedItem IsNot Nothing Then tbProfile.Text = DirectCast(lbProfiles.SelectedItem, AudioSettings).Name
    End Sub

    Private Sub lbBeSweet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbBeSweet.SelectedIndexChanged
        ' Entries are expected to be GroupBoxContainer.Page objects, and Activate is called on
        ' whichever one is picked.
        If lbBeSweet.SelectedItem IsNot Nothing Then DirectCast(lbBeSweet.SelectedItem, GroupBoxContainer.Page).Activate()
    End Sub

    Private Sub bBatchMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bBatchMacro.Click
        ' The dialog is handed tbBatch, and ShowDialog blocks until it closes.
        Dim mac As New MacrosForm(tbBatch)

        mac.StartPosition = FormStartPosition.WindowsDefaultLocation
        mac.ShowDialog()
    End Sub
End Class
