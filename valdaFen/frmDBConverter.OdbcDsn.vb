Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

#Region "ODBC data sources, drivers and the DSN credentials"

    ' The ODBC driver manager (odbc32.dll, which Mono maps to unixODBC's libodbc.so.2). The ANSI
    ' functions: unixODBC's W functions widen the bytes of odbc.ini one by one, so a non-ASCII
    ' DSN name comes back garbled; the ANSI ones hand its UTF-8 to Mono's string marshalling.
    Private Declare Ansi Function SQLAllocHandle Lib "odbc32.dll" (ByVal handleType As Short, ByVal inputHandle As IntPtr, ByRef outputHandle As IntPtr) As Short
    Private Declare Ansi Function SQLSetEnvAttr Lib "odbc32.dll" (ByVal env As IntPtr, ByVal attribute As Integer, ByVal value As IntPtr, ByVal length As Integer) As Short
    Private Declare Ansi Function SQLFreeHandle Lib "odbc32.dll" (ByVal handleType As Short, ByVal handle As IntPtr) As Short
    Private Declare Ansi Function SQLDataSources Lib "odbc32.dll" (ByVal env As IntPtr, ByVal direction As Short, ByVal name As System.Text.StringBuilder, ByVal nameMax As Short, ByRef nameLength As Short, ByVal description As System.Text.StringBuilder, ByVal descriptionMax As Short, ByRef descriptionLength As Short) As Short
    Private Declare Ansi Function SQLDrivers Lib "odbc32.dll" (ByVal env As IntPtr, ByVal direction As Short, ByVal name As System.Text.StringBuilder, ByVal nameMax As Short, ByRef nameLength As Short, ByVal attributes As System.Text.StringBuilder, ByVal attributesMax As Short, ByRef attributesLength As Short) As Short

    ''' <summary>
    ''' The credentials' keys: in a [DSN_name] section of valdaFen.ini the first of each, in the
    ''' DSN's own odbc.ini entry the first that holds a value (the drivers name them differently).
    ''' Index i belongs to the credentials field i + 1 (field 0 is the DSN).
    ''' </summary>
    Private ReadOnly DsnKeys()() As String = {({"Driver"}), ({"Server", "Servername"}), ({"Database"}), ({"User", "Username", "UID"}), ({"Password", "PWD"})}

    ''' <summary>
    ''' The names ODBC lists: DSNs through SQLDataSources from direction 31 (SQL_FETCH_FIRST_USER)
    ''' or 32 (SQL_FETCH_FIRST_SYSTEM), drivers through SQLDrivers from 2 (SQL_FETCH_FIRST).
    ''' </summary>
    Private Function ListOdbc(ByVal drivers As Boolean, ByVal direction As Short) As String()
        Dim names As New List(Of String)
        Dim env As IntPtr
        Dim name As New System.Text.StringBuilder(256), description As New System.Text.StringBuilder(1024)
        Dim nameLength, descriptionLength, result As Short
        SQLAllocHandle(1, IntPtr.Zero, env) ' SQL_HANDLE_ENV
        SQLSetEnvAttr(env, 200, New IntPtr(3), 0) ' SQL_ATTR_ODBC_VERSION: SQL_OV_ODBC3
        Do
            If drivers Then
                result = SQLDrivers(env, direction, name, 256, nameLength, description, 1024, descriptionLength)
            Else
                result = SQLDataSources(env, direction, name, 256, nameLength, description, 1024, descriptionLength)
            End If
            ' SQL_SUCCESS or SQL_SUCCESS_WITH_INFO; SQL_NO_DATA (100) ends the list.
            If result <> 0 And result <> 1 Then Exit Do
            names.Add(name.ToString)
            direction = 1 ' SQL_FETCH_NEXT
        Loop
        SQLFreeHandle(1, env)
        Return names.ToArray
    End Function

    ''' <summary>
    ''' Both sides' driver lists, filled at Load.
    ''' </summary>
    Private Sub FillDriverLists()
        Dim drivers() As String = ListOdbc(True, 2)
        cmbSrcDriver.Items.AddRange(drivers)
        cmbDestDriver.Items.AddRange(drivers)
    End Sub

    Private Sub FillDsnList(ByVal cmbDSN As ComboBox, ByVal systemDsn As Boolean)
        cmbDSN.Items.Clear()
        cmbDSN.Items.AddRange(ListOdbc(False, If(systemDsn, 32S, 31S)))
    End Sub

    ' The designer's check of the user DSN option fills the lists as the form is made.
    Private Sub SrcDSNreload(sender As Object, e As EventArgs) Handles btnSrcDNSreload.Click, optSrcBenutzerDSN.CheckedChanged, optSrcSystemDSN.CheckedChanged
        FillDsnList(cmbSrcDSN, optSrcSystemDSN.Checked)
    End Sub

    Private Sub DestDSNreload(sender As Object, e As EventArgs) Handles btnDestDNSreload.Click, optDestBenutzerDSN.CheckedChanged, optDestSystemDSN.CheckedChanged
        FillDsnList(cmbDestDSN, optDestSystemDSN.Checked)
    End Sub

    Private Sub cmbSrcDriver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSrcDriver.SelectedIndexChanged
        txtDriverSource.Text = cmbSrcDriver.Text
    End Sub

    Private Sub cmbDestDriver_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDestDriver.SelectedIndexChanged
        txtDriverDestination.Text = cmbDestDriver.Text
    End Sub

    ' A reload clears the list and so the choice: the credentials typed in stay.
    Private Sub cmbSrcDSN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSrcDSN.SelectedIndexChanged
        If cmbSrcDSN.SelectedIndex < 0 Then Exit Sub
        ShowDsnCredentials(optSrcSystemDSN.Checked, cmbSrcDSN.Text, txtDsnSource, txtDriverSource, txtServerNameSource, txtDatabaseSource, txtUsernameSource, txtPasswordSource)
    End Sub

    Private Sub cmbDestDSN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDestDSN.SelectedIndexChanged
        If cmbDestDSN.SelectedIndex < 0 Then Exit Sub
        ShowDsnCredentials(optDestSystemDSN.Checked, cmbDestDSN.Text, txtDsnDestination, txtDriverDestination, txtServerNameDestination, txtDatabaseDestination, txtUsernameDestination, txtPasswordDestination)
    End Sub

    ''' <summary>
    ''' Fills the fields DSN, driver, server, database, user and password with what btnSave stored
    ''' for the DSN, else with its odbc.ini entry: unixODBC keeps system DSNs in /etc/odbc.ini,
    ''' user DSNs in $ODBCINI, else ~/.odbc.ini.
    ''' </summary>
    Private Sub ShowDsnCredentials(ByVal systemDsn As Boolean, ByVal dsn As String, ByVal ParamArray fields() As TextBox)
        Dim odbcIni As String = If(systemDsn, "/etc/odbc.ini", Environ("ODBCINI"))
        If odbcIni.Length = 0 Then odbcIni = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "/.odbc.ini"
        Dim saved As Boolean = ReadIniSetting("DSN_" & dsn, "Driver") <> btINIhelper.INIhelper.SectionNotFound
        fields(0).Text = dsn
        For i As Integer = 0 To DsnKeys.Length - 1
            If saved Then
                fields(i + 1).Text = ReadIniSetting("DSN_" & dsn, DsnKeys(i)(0))
            Else
                fields(i + 1).Text = String.Empty
                For Each key As String In DsnKeys(i)
                    SucheKeyInSYSDirect(dsn, key, SuchKeyValue, odbcIni)
                    If fields(i + 1).Text.Length = 0 Then fields(i + 1).Text = SuchKeyValue(1)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores both sides' credentials in valdaFen.ini, a [DSN_name] section per DSN.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        For Each fields() As TextBox In {({txtDsnSource, txtDriverSource, txtServerNameSource, txtDatabaseSource, txtUsernameSource, txtPasswordSource}),
                                         ({txtDsnDestination, txtDriverDestination, txtServerNameDestination, txtDatabaseDestination, txtUsernameDestination, txtPasswordDestination})}
            For i As Integer = 0 To DsnKeys.Length - 1
                PutKeyInSYSDirect("DSN_" & fields(0).Text, DsnKeys(i)(0), fields(i + 1).Text, INIfile)
            Next
        Next
    End Sub

    Private Sub btnConnectStringSrc_Click(sender As Object, e As EventArgs) Handles btnConnectStringSrc.Click
        lblConnectStringSrc.Text = BuildConnectString(cmbSrcDBtype.Text, txtDsnSource.Text, txtUsernameSource.Text, txtPasswordSource.Text, txtSrcDBName.Text)
    End Sub

    Private Sub btnConnectStringDest_Click(sender As Object, e As EventArgs) Handles btnConnectStringDest.Click
        lblConnectStringDest.Text = BuildConnectString(cmbDestDBtype.Text, txtDsnDestination.Text, txtUsernameDestination.Text, txtPasswordDestination.Text, txtDestDBName.Text)
    End Sub

    ''' <summary>
    ''' The eye shows the password in clear while the pointer rests on it (Tag names the side).
    ''' </summary>
    Private Sub btnPasswordShow_MouseHover(sender As Object, e As EventArgs) Handles btnPasswordShowSource.MouseHover, btnPasswordShowDestination.MouseHover
        sender.BackgroundImage = My.Resources.Resources.Eye_Visible
        If sender.Tag = "PasswordShowSource" Then txtPasswordSource.PasswordChar = Nothing Else txtPasswordDestination.PasswordChar = Nothing
    End Sub

    Private Sub btnPasswordShow_MouseLeave(sender As Object, e As EventArgs) Handles btnPasswordShowSource.MouseLeave, btnPasswordShowDestination.MouseLeave
        sender.BackgroundImage = My.Resources.Resources.Eye_Invisible
        If sender.Tag = "PasswordShowSource" Then txtPasswordSource.PasswordChar = "*"c Else txtPasswordDestination.PasswordChar = "*"c
    End Sub

    ' An empty password marks its field and tells in the status bar to check the DSN credentials.
    Private Sub txtPassword_TextChanged(sender As Object, e As EventArgs) Handles txtPasswordSource.TextChanged, txtPasswordDestination.TextChanged
        ShowErrorProvider(sender, StatusBar1, ErrorProvider1)
    End Sub

    ' The ODBC data source administrator of Windows, 32-bit and 64-bit.
    Private Sub btnODBC32bitConfig_Click(sender As Object, e As EventArgs) Handles btnODBC32bitConfig.Click
        RunProcess(2, Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\SysWOW64\odbcad32.exe")
    End Sub

    Private Sub btnODBC64bitConfig_Click(sender As Object, e As EventArgs) Handles btnODBC64bitConfig.Click
        RunProcess(2, Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\System32\odbcad32.exe")
    End Sub

    ''' <summary>
    ''' MS Access through an Office click-to-run installation needs its own provider.
    ''' </summary>
    Private Sub chkClickToRun_CheckedChanged(sender As Object, e As EventArgs) Handles chkSrcClickToRun.CheckedChanged, chkDestClickToRun.CheckedChanged
        DatabaseProvider = ReadIniSetting("General", If(sender.Checked, "DatabaseProviderClickToRun", "DatabaseProvider"))
    End Sub

    Private Sub btnDSNcredentials_Click(sender As Object, e As EventArgs) Handles btnDSNcredentials.Click
        tabDBconnect.SelectedTab = tabDBDSNdata
    End Sub

#End Region

End Class
