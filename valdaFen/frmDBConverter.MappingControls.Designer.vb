Partial Class frmDBConverter
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbbDBMappings As TabPage
    Friend WithEvents btnEditMapping As Button
    Private WithEvents lblMappingNameList As Label
    Private WithEvents lblMappingName As Label
    Friend WithEvents cmbMappingName As ComboBox
    Friend WithEvents lstMappingLines As ListBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Label41 As Label
    Friend WithEvents txtNewTableDestination As TextBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Label42 As Label
    Friend WithEvents txtExistingDBnameSource As TextBox
    Friend WithEvents btnEditMappingGraphical As Button
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents chkReleaseDialogFields As CheckBox
    Friend WithEvents btnClearChecks_TargetAttribute As Button
    Friend WithEvents btnSetChecks_TargetAttribute As Button
    Public WithEvents btnSaveMappingFile As Button
    Friend WithEvents btnUpdAttribute_SourceAttribute As Button
    Friend WithEvents btnClearChecks_SourceAttribute As Button
    Friend WithEvents btnSetChecks_SourceAttribute As Button
    Friend WithEvents btnDeleteLine_TargetAttribute As Button
    Friend WithEvents btnAddAttribute_TargetAttribute As Button
    Public WithEvents txtTargetAttribute As TextBox
    Friend WithEvents btnDeleteLine_SourceAttribute As Button
    Friend WithEvents btnAddAttribute_SourceAttribute As Button
    Public WithEvents txtSourceAttribute As TextBox
    Private WithEvents lblTargetTableName As Label
    Friend WithEvents cmbTargetTableName As ComboBox
    Private WithEvents lblSourceTableName As Label
    Friend WithEvents cmbSourceTableName As ComboBox
    Friend WithEvents lstTargetAttribute As ListBox
    Friend WithEvents lstSourceAttribute As ListBox
    Private WithEvents lblMappingNameSemi As Label
    Friend WithEvents cmbMappingNameGraphically As ComboBox
    Friend WithEvents btnCreateMapping As Button
    Public WithEvents btnExitMappingFile As Button
    Friend WithEvents btnUpdAttribute_TargetAttribute As Button
    Friend WithEvents lstStagging As ListBox
    Friend WithEvents Label32 As Label
    Private WithEvents Label44 As Label
    Private WithEvents Label45 As Label
    Friend WithEvents btnAZsort_SourceAttribute As Button
End Class
