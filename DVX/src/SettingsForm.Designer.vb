Partial Public Class SettingsForm
    Inherits OptionsBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'bCancel
        '
        bCancel.Location = New System.Drawing.Point(520, 488)
        bCancel.Name = "bCancel"
        '
        'bOK
        '
        bOK.Location = New System.Drawing.Point(432, 488)
        bOK.Name = "bOK"
        '
        'bHelp
        '
        bHelp.Location = New System.Drawing.Point(608, 488)
        bHelp.Name = "bHelp"
        '
        'gbControls
        '
        gbControls.Location = New System.Drawing.Point(160, 8)
        gbControls.Name = "gbControls"
        gbControls.Size = New System.Drawing.Size(528, 472)
        '
        'tvSettings
        '
        tvSettings.Name = "tvSettings"
        tvSettings.Size = New System.Drawing.Size(144, 464)
        '
        'SettingsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(698, 520)
        Me.Name = "SettingsForm"

    End Sub

End Class
