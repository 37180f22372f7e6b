' Declares the controls of a Windows Forms form, a public AudioSettings reference in mp, a set of
' GroupBoxContainer pages, a track number, and the form's disposal. The fields marked WithEvents
' can be wired to event handlers through Handles clauses. The Public fields can also be reached by
' any code holding an instance of the form. Dispose frees the component container before handing
' off to the base Form.
Partial Public Class AudioForm
    Inherits System.Windows.Forms.Form

#Region "Member declarations"

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbBsnAacProfile As System.Windows.Forms.ComboBox
    Friend WithEvents cbBsnUsePNS As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbBsnMuxIntoVideo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbBsnCodecQuality As System.Windows.Forms.ComboBox
    Friend WithEvents cbBsnVbr As System.Windows.Forms.ComboBox
    Friend WithEvents cbBsnBackup As System.Windows.Forms.CheckBox
    Friend WithEvents bUp As System.Windows.Forms.Button
    Friend WithEvents cbBsnExportAAC As System.Windows.Forms.ComboBox
    Friend WithEvents TheControlTranslationProvider As DVX.ControlTranslationProvider
    Friend WithEvents cbBsnHintForStreaming As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents bDown As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbBsnBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents bBatchMacro As System.Windows.Forms.Button
    Friend WithEvents pNET11Bug As System.Windows.Forms.Panel
    Friend WithEvents tbBatch As System.Windows.Forms.TextBox
    ''' <summary>
    ''' From here on, several controls are Public rather than Friend, so code outside the assembly
    ''' can read or set them through a form instance; the Friend ones stay visible only inside the
    ''' assembly.
    ''' </summary>
    Public WithEvents cbLanguage As System.Windows.Forms.ComboBox
    Public WithEvents bDelete As System.Windows.Forms.Button
    Public WithEvents tbProfile As TextBox
    Public WithEvents cbx2ch As CheckBox
    Public WithEvents tbAzidLFE As TextBox
    Public WithEvents labAzidGain As System.Windows.Forms.Label
    Public WithEvents labAzidDC As System.Windows.Forms.Label
    Public WithEvents cbAzidDynamic As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Public WithEvents cbxAzidReduction As CheckBox
    Public WithEvents tbBoostLimit As TextBox
    Public WithEvents tbBoost As TextBox
    Public WithEvents cbBoost As ComboBox
    Public WithEvents labAlt As Label
    Public WithEvents cbLame As ComboBox
    Friend WithEvents cbBsnConfig As CheckBox
    Friend WithEvents Label1 As Label
    Public WithEvents cbOGG As ComboBox
    Public WithEvents bRun As System.Windows.Forms.Button
    Public WithEvents bOK As System.Windows.Forms.Button
    Public WithEvents bCancel As System.Windows.Forms.Button
    Public WithEvents tbBitrate As TextBox
    Public WithEvents bLoad As Button
    Public WithEvents labBitrate As Label
    Public WithEvents bSave As Button
    Public WithEvents tbAzidGain As System.Windows.Forms.TextBox
    Public WithEvents rbPre As System.Windows.Forms.RadioButton
    Public WithEvents rbHybrid As System.Windows.Forms.RadioButton
    Friend WithEvents cbBsnChannel As System.Windows.Forms.ComboBox
    Public WithEvents cbAzidAutoGain As System.Windows.Forms.CheckBox
    Public WithEvents cbLameCBR As System.Windows.Forms.CheckBox
    Public WithEvents rbOTANoGain As System.Windows.Forms.RadioButton
    Friend WithEvents cbStereo As System.Windows.Forms.ComboBox
    Friend WithEvents lbStereo As System.Windows.Forms.Label
    Friend WithEvents gbGain As System.Windows.Forms.GroupBox
    Friend WithEvents gbDelay As System.Windows.Forms.GroupBox
    Friend WithEvents rbDelayDisabled As System.Windows.Forms.RadioButton
    Friend WithEvents rbDelayAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rbDelayFix As System.Windows.Forms.RadioButton
    Friend WithEvents lBsnChannel As System.Windows.Forms.Label
    Friend WithEvents lbProfiles As System.Windows.Forms.ListBox
    Friend WithEvents cbShibatchRate As System.Windows.Forms.ComboBox
    Friend WithEvents cbBsnDownmix As System.Windows.Forms.ComboBox
    Friend WithEvents cbSubtitle As System.Windows.Forms.ComboBox
    Friend WithEvents cbOGG51 As System.Windows.Forms.CheckBox
    Friend WithEvents lShibatchRate As System.Windows.Forms.Label
    ''' <summary>
    ''' gbcBeSweet is a GroupBoxContainer, the same type whose nested Page type is used by the page
    ''' fields below.
    ''' </summary>
    Friend WithEvents gbcBeSweet As GroupBoxContainer
    Friend WithEvents lbBeSweet As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Container that Dispose releases; if it is never assigned it stays Nothing, and Dispose then
    ''' skips it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ' reference to audio settings
    Public mp As AudioSettings

#Region "Group box pages"
    ''' <summary>
    ''' None of these Page fields is assigned in this declaration, so each one is Nothing until some
    ''' code sets it, and reading one earlier gives Nothing.
    ''' </summary>
    Friend pShibatch As GroupBoxContainer.Page
    Friend pOgg As GroupBoxContainer.Page
    Friend pCore As GroupBoxContainer.Page
    Friend pBoost As GroupBoxContainer.Page
    Friend pOta As GroupBoxContainer.Page
    Friend pAzid As GroupBoxContainer.Page
    Friend pBsn As GroupBoxContainer.Page
    Friend pLame As GroupBoxContainer.Page
#End Region

    ''' <summary>
    ''' Plain Integer field, 0 until assigned.
    ''' </summary>
    Public mTrack As Integer

#End Region

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Follows the standard disposal pattern: disposing is True when called through Dispose() and
    ''' False when called from the finalizer. Managed components are released only in the True case,
    ''' because during finalization they may already have been collected.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is not touched when disposing is False or when it
        ' is Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every call, whatever disposing is, so the base Form always releases its window
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
