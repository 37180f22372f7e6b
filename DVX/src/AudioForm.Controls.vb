' Declares the form's text boxes, check boxes, group boxes, labels, buttons, a link label, a radio
' button and a combo box as public WithEvents fields, so any method in this partial class that
' names one of them in a Handles clause is wired to that control's events whenever the field is
' assigned, and other code can reach each control directly through the form.
Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form

#Region "Form Designer"
    Public WithEvents tbVD As System.Windows.Forms.TextBox
    Public WithEvents tbBS As System.Windows.Forms.TextBox
    Public WithEvents cbLameError As System.Windows.Forms.CheckBox
    Public WithEvents cbLameScale As System.Windows.Forms.CheckBox
    Public WithEvents cbLogfile As System.Windows.Forms.CheckBox
    Public WithEvents gbGeneral As System.Windows.Forms.GroupBox
    Public WithEvents gbProfiles As System.Windows.Forms.GroupBox
    Public WithEvents lBoostFactor As System.Windows.Forms.Label
    Public WithEvents lBoostLF As System.Windows.Forms.Label
    Public WithEvents lBoostMode As System.Windows.Forms.Label
    Public WithEvents lLanguage As System.Windows.Forms.Label
    Public WithEvents lOggQuality As System.Windows.Forms.Label
    Public WithEvents lSubtitle As System.Windows.Forms.Label
    Public WithEvents lSkew As System.Windows.Forms.Label
    Public WithEvents lSubstream As System.Windows.Forms.Label
    Public WithEvents tbSkew As System.Windows.Forms.TextBox
    Public WithEvents bOpenSubtitle As System.Windows.Forms.Button
    Public WithEvents bMacroVD As System.Windows.Forms.Button
    Public WithEvents bMacroBS As System.Windows.Forms.Button
    Public WithEvents l_LFE As System.Windows.Forms.Label
    Public WithEvents gbVDM As System.Windows.Forms.GroupBox
    Public WithEvents ll_BeSweet As System.Windows.Forms.LinkLabel
    Public WithEvents rbBeSweetOTOPostGain As System.Windows.Forms.RadioButton
    Public WithEvents cbAudiostream As ComboBox
#End Region
End Class
