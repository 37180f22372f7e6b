Imports VBLib
Imports System.IO

Public Class PathsForm
    Inherits System.Windows.Forms.Form

    Private Const IconSize As Integer = 16

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The warning mark of the list; the form's resources carry no image list.
        If ilStatus.Images.Count = 0 Then ilStatus.Images.Add(SystemIcons.Warning)

        'Set active window
        Package.ActiveForm = Me

		'Translate the GUI according to the selected language
        TheControlTranslationProvider.Translate()
        TheMenuItemTranslationProvider.Translate()
        tpFiles.Text = Res("Files")
        tpDirectories.Text = Res("Directories")

        'Add packages to the listbox
        Dim p As Package
        For Each p In Paths.GetPackages
            lbPaths.Items.Add(p)
        Next
        ' The list must hold at least one package, since index 0 on an empty ListBox throws. The
        ' form is not visible yet, so the selection handler returns early and Activated fills the
        ' status panel later.
        lbPaths.SelectedIndex = 0

        'Initialize the ListView adding the name and path columns
        chDirectoryName.Text = Res("Name")
        chDirectoryPath.Text = Res("Path")

        'Add the directories, dont use every field of Paths
        'because some of other directories are subdirectories.
        'The non-directory fields will be set to the subidrectories
        'if they dont exist etc so there is no need to list them
        'here
        AddDirectory(Paths.SettingsDir)
        AddDirectory(Paths.AviSynthPluginsDir)

        Me.ActiveControl = Me.lbPaths
    End Sub

    Private SmallIcons As New Hashtable
    Private LargeIcons As New Hashtable
    Private Directories As New Hashtable

    Private Sub SetIcons()
        Dim i As Package
        Dim sPath As String
        For Each i In Paths.GetPackages
            sPath = i.GetPath(False)
            ' Icons are cached per package and loaded only once the file exists. Each activation
            ' retries packages that still have none, but an icon already loaded is never replaced.
            If Not SmallIcons.Contains(i) AndAlso File.Exists(sPath) Then
                SmallIcons.Item(i) = Win32Help.GetSmallIcon(sPath)
                LargeIcons.Item(i) = Win32Help.GetLargeIcon(sPath)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The Hashtable is keyed by the ListViewItem instance, so a selected row leads back to its
    ''' EditableDirectory.
    ''' </summary>
    Private Sub AddDirectory(ByVal o As EditableDirectory)
        Dim lvi As ListViewItem

        'Create the listview item
        lvi = New ListViewItem(New String() {o.DisplayName, o.Path})

        'Add to hashtable beside the listview so we can select
        'the editabledir from the selected directory item
        Directories.Add(lvi, o)

        'Add to the listview
        lvDirectories.Items.Add(lvi)
    End Sub

    Private Sub bClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bClose.Click
        Me.Close()
    End Sub

    Private Sub lbPaths_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbPaths.DrawItem
        Dim p As Package

        e.DrawBackground()

        'Get the package for the listbox item
        p = CType(lbPaths.Items(e.Index), Package)
        'Status icon
        If p.IsRequired Then
            'Status
            If p.GetPathDirect = "" OrElse p.GetStatus <> "" Then
                ' The warning icon sits in the rightmost 16 px of the row. It shows only for
                ' required packages that have no path or that report a status message.
                e.Graphics.DrawImage(ilStatus.Images.Item(0), e.Bounds.Width - 16, e.Bounds.Top)
            End If
        End If
        'Icon
        If SmallIcons.Contains(p) Then
            e.Graphics.DrawIcon(CType(SmallIcons.Item(p), Drawing.Icon), e.Bounds.Left, e.Bounds.Top)
        End If
        'Text
        Using textBrush As New System.Drawing.SolidBrush(lbPaths.ForeColor)
            e.Graphics.DrawString(p.Name, lbPaths.Font, textBrush, e.Bounds.Left + 16, _
            e.Bounds.Top + (16 - lbPaths.Font.Height) \ 2)
        End Using
    End Sub

    Private Sub lbPaths_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lbPaths.MeasureItem
        ' Rows are 16 px high to fit the 16x16 icons. The text is centered in that height, e.g. a
        ' font 13 px high is drawn (16 - 13) \ 2 = 1 px below the row top.
        e.ItemHeight = 16
    End Sub

    Private Sub lbPaths_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPaths.SelectedIndexChanged
        'Do nothing if this form is not visible. This is done
        'to prevent an error when the form closes and the selectedindex
        'is changed in the designer because of this which occurs
        'when the xml file isnt yet loaded
        If Not Me.Visible Then
            Exit Sub
        End If

        Dim sPath As String
        Dim sStatus As String

        Me.StatusControl.Items.Clear()

        Dim oPackage As Package = CType(lbPaths.SelectedItem, Package)

        If Not oPackage Is Nothing Then
            'Name
            If LargeIcons.Contains(oPackage) Then
                Me.StatusControl.AddIconTitleItem(oPackage.Name, CType(LargeIcons.Item(oPackage), Drawing.Icon))
            Else
                Me.StatusControl.AddIconTitleItem(oPackage.Name, Nothing)
            End If

            'Download button
            bDownload.Enabled = Not (oPackage.DownloadURL = "")

            'Ok/Error message
            sStatus = oPackage.GetStatus
            If sStatus = "" Then
                Me.StatusControl.AddItem(Res("Status"), Res("Everything OK"))
            Else
                Me.StatusControl.AddItem(Res("Status"), sStatus)
            End If

            'Required?
            If oPackage.IsRequired Then
                Me.StatusControl.AddItem(Res("Required by the current project"), Res("Yes"))
            Else
                Me.StatusControl.AddItem(Res("Required by the current project"), Res("No"))
            End If

            'Path
            sPath = oPackage.GetPath(False)
            If sPath = "" Then
                Me.StatusControl.AddItem(Res("Path"), Res("The file couldn't be located."))
            Else
                Me.StatusControl.AddItem(Res("Path"), sPath)
            End If

            'Required version
            If Not oPackage.Version = "" Then
                Me.StatusControl.AddItem(Res("Required Version"), oPackage.Version)

                'Current version
                sPath = oPackage.GetVersion
                If sPath = "" Then
                    Me.StatusControl.AddItem(Res("Used Version"), Res("Unknown"))
                Else
                    Me.StatusControl.AddItem(Res("Used Version"), sPath)
                End If
            End If

            'Website address
            If Not oPackage.Web = "" Then
                Me.StatusControl.AddItem(Res("Web"), oPackage.Web)
            End If

            'Description
            Me.StatusControl.AddItem(Res("Description"), oPackage.Description)
        End If

        Me.StatusControl.Refresh()
    End Sub

    Private Sub lvDirectories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDirectories.SelectedIndexChanged
        bChange.Enabled = lvDirectories.SelectedItems.Count > 0
        bOpen.Enabled = lvDirectories.SelectedItems.Count > 0
        If lvDirectories.SelectedItems.Count > 0 Then
            Dim o As EditableDirectory = CType(Directories.Item(lvDirectories.SelectedItems.Item(0)), EditableDirectory)
            gbDirDesc.Text = o.DisplayName
            lDirDescription.Text = o.Description
        Else
            gbDirDesc.Text = ""
            lDirDescription.Text = ""
        End If
    End Sub

    Private Sub bChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bChange.Click
        'Change the selected directory, if any
        Dim sPath As String = OOP.g.Browse
        If sPath <> "" Then
            'Ask the user whether he wants to move the data to the new directory
            Dim o As EditableDirectory = CType(Directories.Item(lvDirectories.SelectedItems.Item(0)), EditableDirectory)
            ' Both paths get a trailing separator and are lowercased, so "C:\Data" and "c:\data\"
            ' count as the same directory and no copy is offered.
            If DirPath.AppendSeparator(o.Path).ToLower() <> DirPath.AppendSeparator(sPath).ToLower() Then
                If MessageBox.Show(Res("Would you like to copy the content of the old directory to the new directory?"), "DVX", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    'Copy the things to the new directory
                    If o.Name = "SettingsDir" Then
                        OOP.g.Main.StartupSettingsDir = sPath
                    End If
                    DirectoryHelp.Copy(o.Path, sPath)
                End If
            End If

            'Change the directory to the selected path
            o.Path = sPath
            lvDirectories.SelectedItems.Item(0).SubItems(1).Text = sPath
        End If
    End Sub

    Private Sub UpdateEverything()
        SetIcons()
        lbPaths.Refresh()

        'Refresh the status display
        lbPaths_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub bOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOpen.Click
        'Open the directory
        ProcessHelp.Start(CType(Directories.Item(lvDirectories.SelectedItems.Item(0)), EditableDirectory).Path)
    End Sub

    ''' <summary>
    ''' Refreshing on activation shows files found or installed through the modal search and
    ''' download dialogs once this form has focus again.
    ''' </summary>
    Private Sub PathsForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        UpdateEverything()
    End Sub

    Private Sub bFastSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFastSearch.Click
        Dim f As New PackageSearchForm(CType(lbPaths.SelectedItem, Package))
        f.ShowDialog()
    End Sub

    Private Sub bWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bWeb.Click
        ProcessHelp.Start(CType(lbPaths.SelectedItem, Package).Web)
    End Sub

    Private Sub PathsTabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PathsTabControl.SelectedIndexChanged
        ' Returning to the Files tab refreshes icons and status the same way activation does.
        If PathsTabControl.SelectedTab Is tpFiles Then
            UpdateEverything()
        End If
    End Sub

    Private Sub bDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDownload.Click
        Dim o As Package = CType(Me.lbPaths.SelectedItem, Package)
        'Prevent downloading Avisynth that has allready been downloaded and renamed into a location that cant be overwritten
        If o.FixedDir = Paths.PluginsDir Then
            If File.Exists(o.FixedDir & o.Filename) Then
                MessageBoxHelp.Show("Can't continue until previous versions are removed from the plugin directory. Active and inactive plugins get loaded into memory and therefore are write protected.", "DVX Warning", MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        Dim f As New DownloadForm
        f.ThePackage = o
        f.ShowDialog()
    End Sub

    Private Sub PathsForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Package.ActiveForm = OOP.g.Main
    End Sub
End Class
