Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captions and messages follow the language chosen in cmbLanguage; LoadLanguageData reads it
    ''' back at the next start.
    ''' </summary>
    Private Sub btnApplyLanguage_Click(sender As Object, e As EventArgs) Handles btnApplyLanguage.Click
        ' DirectCast expects a cls_CultureInfoDisplayItem in cmbLanguage; with nothing selected,
        ' chosen is Nothing and reading its CultureInfo throws NullReferenceException.
        Dim chosen = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        cls_FormLanguageSwitchSingleton.Instance.ApplyLanguage(Me, chosen.CultureInfo)
        ' The language is stored by its display name under General/Language, not as a culture
        ' code.
        PutKeyInSYSDirect("General", "Language", chosen.DisplayName, INIfile)
        ' Index 0 is the no-mapping entry that FillMappingNames puts first; replacing it in place
        ' retranslates it without reloading the mapping files.
        cmbMappingName.Items(0) = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Expression7", chosen.CultureInfo)
    End Sub

    ''' <summary>
    ''' The choices SaveLastSessionData stored: the DSN kind first, as its handlers refill the lists.
    ''' </summary>
    Private Sub btnRestoreLastSession_Click(sender As Object, e As EventArgs) Handles btnRestoreLastSession.Click
        RestoreLastSessionData()
        ' CBool needs a Boolean text such as "True" or "False"; an empty or other value from the
        ' ini file makes it throw InvalidCastException.
        optSrcBenutzerDSN.Checked = CBool(ReadIniSetting("RestoreLastSession", "SrcBenutzerDSN"))
        optSrcSystemDSN.Checked = CBool(ReadIniSetting("RestoreLastSession", "SrcSystemDSN"))
        cmbSrcDBtype.Text = ReadIniSetting("RestoreLastSession", "SrcDBtype")
        cmbSrcDriver.Text = ReadIniSetting("RestoreLastSession", "SrcDriver")
        cmbSrcDSN.Text = ReadIniSetting("RestoreLastSession", "SrcDSN")
        ' The destination block repeats the source order, reading the Dest keys.
        optDestBenutzerDSN.Checked = CBool(ReadIniSetting("RestoreLastSession", "DestBenutzerDSN"))
        optDestSystemDSN.Checked = CBool(ReadIniSetting("RestoreLastSession", "DestSystemDSN"))
        cmbDestDBtype.Text = ReadIniSetting("RestoreLastSession", "DestDBtype")
        cmbDestDriver.Text = ReadIniSetting("RestoreLastSession", "DestDriver")
        cmbDestDSN.Text = ReadIniSetting("RestoreLastSession", "DestDSN")
    End Sub

    Private Sub mnuHelpSelection_6_Click(sender As Object, e As EventArgs) Handles mnuHelpSelection_6.Click
        btAboutBox.Visible = True
    End Sub

    Private Sub mnuHelpSelection_0_Click(sender As Object, e As EventArgs) Handles mnuHelpSelection_0.Click
        ' The help page is looked up under HOMEPath/doc, so it moves with HOMEPath.
        RunProcess(2, Path.Combine(HOMEPath, "doc", "valdaFen.html"))
    End Sub

    Private Sub mnuLicenceFileEdit_Click(sender As Object, e As EventArgs) Handles mnuLicenceFileEdit.Click
        ' Chr(34) puts the licence path in quotes, so a path with spaces reaches the editor as a
        ' single argument.
        RunProcess(2, "notepad.exe", Chr(34) & LicFileName & Chr(34))
    End Sub

    Private Sub mnuShop_Click(sender As Object, e As EventArgs) Handles mnuShop.Click
        RunProcess(2, SWwww)
    End Sub

    Private Sub mnuCheck4Updates_Click(sender As Object, e As EventArgs) Handles mnuCheck4Updates.Click
        ' Each click makes a new checker; Load calls AutoUpdateCheck on its own instance, passing
        ' the menu's checked state.
        Call New cls_Check4Update().Check4Update(True)
    End Sub

    ''' <summary>
    ''' Switches the update check at start (Load) on or off.
    ''' </summary>
    Private Sub mnuSetAutoUpdateCheck_Click(sender As Object, e As EventArgs) Handles mnuSetAutoUpdateCheck.Click
        mnuSetAutoUpdateCheck.Checked = Not mnuSetAutoUpdateCheck.Checked
        ' Boolean.ToString gives "True" or "False", and Load compares the key with "True", so the
        ' saved value sets the check for the next start.
        PutKeyInSYSDirect("General", "AutoUpdateCheck", mnuSetAutoUpdateCheck.Checked.ToString, INIfile)
    End Sub

    ''' <summary>
    ''' Packs the program's files from HOMEPath into a zip in the temporary folder.
    ''' </summary>
    Private Sub mnuCreateNoInstallPackage_Click(sender As Object, e As EventArgs) Handles mnuCreateNoInstallPackage.Click
        Dim culture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        ' An empty result means no package was made; otherwise the message joins the temp folder,
        ' which Path.GetTempPath returns with a trailing separator, and the zip name into a full
        ' path.
        Dim zipName As String = CreateNoInstallerPackage(Path.GetTempPath, "valdaFen_NoInstall")
        If zipName.Length > 0 Then
            MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message62", culture.CultureInfo) & Path.GetTempPath & zipName, MsgBoxStyle.Information)
        Else
            MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message63", culture.CultureInfo), MsgBoxStyle.Exclamation)
        End If
    End Sub

End Class
