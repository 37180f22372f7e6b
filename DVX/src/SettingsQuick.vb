' Settings page that copies general, AviSynth and proxy settings from OOP.s into a
' GridTypeDescriptor shown in a property grid, then writes the edited values back on OK. Each
' property is looked up again by its Name, so the names set in the constructor must match the keys
' read in QuickControl_OK exactly. This includes the Res translations, while Domain and Port use
' fixed names.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports VBLib

<ToolboxItem(False)> Partial Public Class SettingsQuick
    Inherits SettingsBase

    Private TheGridTypeDescriptor As New GridTypeDescriptor

    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

        With TheGridTypeDescriptor
            ' Warning about wrong programs
            Dim WarningWrongPrograms As New GridProperty
            ' The Yes/No choices map to True/False; SetGridOption selects the one matching the
            ' current setting, and OK reads its Value back as a Boolean.
            Dim oWarningWrongPrograms() As Object = {New GridOption(Res("Yes"), True), New GridOption(Res("No"), False)}

            With WarningWrongPrograms
                .Category = Res("General")
                .DefaultValues = oWarningWrongPrograms
                .Name = Res("Warning about wrong programs")
                .SetGridOption(OOP.s.WarningWrongPrograms)
            End With
            .Add(WarningWrongPrograms)

            Dim RestrainShutdown As New GridProperty
            With RestrainShutdown
                .Category = Res("General")
                .Value = OOP.s.RestrainShutdown
                .Name = Res("Restrain Shutdown")
                .Description = Res("Restrains the standby or shutdown if the given program is running.")
            End With
            .Add(RestrainShutdown)

            Dim FilterCategories As New GridProperty
            With FilterCategories
                .Name = Res("Filter Categories")
                ' A clone is edited, so the stored categories change only when OK assigns the
                ' grid's array back.
                .Value = ObjectHelp.GetClone(OOP.s.AviSynthFilterCategories)
                .Category = "AviSynth"
            End With
            .Add(FilterCategories)

            ' Domain
            Dim ProxyDomain As New GridProperty
            With ProxyDomain
                .Name = "Domain"
                .Category = Res("Proxy Connection")
                .Value = OOP.s.ProxyDomain
            End With
            .Add(ProxyDomain)

            ' Port
            Dim ProxyPort As New GridProperty
            With ProxyPort
                .Name = "Port"
                .Category = Res("Proxy Connection")
                .Value = OOP.s.ProxyPort
            End With
            .Add(ProxyPort)

            ' ProxyUsername
            Dim ProxyUsername As New GridProperty
            With ProxyUsername
                .Name = Res("Username")
                .Category = Res("Proxy Connection")
                .Value = OOP.s.ProxyUsername
            End With
            .Add(ProxyUsername)

            ' ProxyPassword
            Dim ProxyPassword As New GridProperty
            With ProxyPassword
                .Name = Res("Password")
                .Category = Res("Proxy Connection")
                .Value = OOP.s.ProxyPassword
            End With
            .Add(ProxyPassword)
        End With

        ' Assigned after every property is added, so the grid lists the complete set.
        pg_Grid.SelectedObject = TheGridTypeDescriptor

    End Sub

    Private Sub QuickControl_OK() Handles MyBase.OK
        OOP.s.WarningWrongPrograms = CType(TheGridTypeDescriptor.GetGridOption(Res("Warning about wrong programs")).Value, Boolean)
        OOP.s.RestrainShutdown = TheGridTypeDescriptor.GetString(Res("Restrain Shutdown"))

        ' DirectCast needs the edited value to still be a String array, the same type the clone
        ' supplied.
        OOP.s.AviSynthFilterCategories = DirectCast(TheGridTypeDescriptor.GetValue(Res("Filter Categories")), String())

        ' These keys must match the untranslated names Domain and Port given in the constructor,
        ' unlike the Res-translated keys around them.
        OOP.s.ProxyDomain = TheGridTypeDescriptor.GetString("Domain")
        OOP.s.ProxyPort = TheGridTypeDescriptor.GetString("Port")
        OOP.s.ProxyUsername = TheGridTypeDescriptor.GetString(Res("Username"))
        OOP.s.ProxyPassword = TheGridTypeDescriptor.GetString(Res("Password"))
    End Sub

End Class
