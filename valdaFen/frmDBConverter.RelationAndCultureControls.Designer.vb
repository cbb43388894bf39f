Partial Class frmDBConverter
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnAZsort_TargetAttribute As System.Windows.Forms.Button
    Friend WithEvents btnCheckMappingRelation As System.Windows.Forms.Button
    Friend WithEvents btnReadFromDB As System.Windows.Forms.Button
    Friend WithEvents btnCreateMappingMulti As System.Windows.Forms.Button
    Friend WithEvents btnDeleteUnselectedMappingRelation As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents picPI As System.Windows.Forms.PictureBox
    Friend WithEvents btnDSNcredentials As btEasterEggButton.btEasterEggButton
    Friend WithEvents picAttributeRelations As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Public WithEvents btnCheckRelationshipsON As System.Windows.Forms.Button
    Public WithEvents btnCheckRelationshipsOFF As System.Windows.Forms.Button
    Friend WithEvents lblShowCheckRelationshipsON_OFF As System.Windows.Forms.Label
    Friend WithEvents chkAllowSpaces As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowSpecialChars As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowUpperCaseLetters As System.Windows.Forms.CheckBox
    Friend WithEvents grpDatabaseCursor As System.Windows.Forms.GroupBox
    Private WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents cmbCultureNameTarget As System.Windows.Forms.ComboBox
    Private WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cmbCultureNameSource As System.Windows.Forms.ComboBox
    Private WithEvents Label47 As System.Windows.Forms.Label
    Private WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtCultureDateFormatTarget As System.Windows.Forms.TextBox
    Friend WithEvents txtCultureDateFormatSource As System.Windows.Forms.TextBox
    Public WithEvents btnAbortProcessing As System.Windows.Forms.Button
    Friend WithEvents chkFixDTformatTarget As System.Windows.Forms.CheckBox
    Friend WithEvents chkFixDTformatSource As System.Windows.Forms.CheckBox
    Public WithEvents btnRestoreLastSession As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtNewDsnNameDestination As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCultureDBtypeSource As System.Windows.Forms.ComboBox
    Public WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cmbCultureDBtypeTarget As System.Windows.Forms.ComboBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents chkUseGenericCultureSettings As System.Windows.Forms.CheckBox
    Friend WithEvents chkChangeTimestamp2TextColumnFormat As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowBlankTimestamp As CheckBox
End Class
