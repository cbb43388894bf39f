''' <summary>
''' Starts and drives the program's main window for the tests, as a user would, and sets up the
''' tests' tables through the DSNs of tests/odbc.ini.
''' </summary>
Friend Module TestProgram

    Public Const PostgreSQLDsn As String = "valdaFen_PG"
    Public Const MariaDBDsn As String = "valdaFen_MariaDB"
    Public Const SQLiteDsn As String = "valdaFen_SQLite"
    Public Const TestDatabase As String = "valdafen_test"

    ''' <summary>
    ''' The main window as the program starts it, on a fresh copy of the program's valdaFen.ini in
    ''' HOMEPath (kept as the last run left it with keepSettings, as on a restart) and without a Licence.INI.
    ''' </summary>
    Public Function StartMainForm(Optional ByVal keepSettings As Boolean = False) As frmDBConverter
        ResetModules()
        Dim home As String = GetHOMEPath()
        If Not keepSettings Then File.Copy(Path.Combine(Application.StartupPath, "valdaFen.ini"), Path.Combine(home, "valdaFen.ini"), True)
        File.Delete(Path.Combine(home, "Licence.INI"))
        Dim frm As frmDBConverter = Global.valdaFen.My.MyProject.Forms.frmDBConverter
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Gives the modules of the program and of its licence library what a fresh start of the process
    ''' gives them, as one test's settings (e.g. SimulateConversion from a simulated copy) stay in the
    ''' modules of the test process: each field is emptied, then the module's initializers run again.
    ''' </summary>
    Private Sub ResetModules()
        Dim programModules = {GetType(glbSUBS).Assembly, GetType(btLMClient.LICGEN1).Assembly}.SelectMany(Function(assembly) assembly.GetTypes) _
            .Where(Function(type) type.IsDefined(GetType(CompilerServices.StandardModuleAttribute), False) AndAlso (type.Namespace = "valdaFen" OrElse type.Namespace = "btLMClient"))
        For Each programModule As Type In programModules
            For Each field As Reflection.FieldInfo In programModule.GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
                If Not field.IsLiteral AndAlso Not field.IsInitOnly Then field.SetValue(Nothing, If(field.FieldType.IsValueType, Activator.CreateInstance(field.FieldType), Nothing))
            Next
            If programModule.TypeInitializer IsNot Nothing Then programModule.TypeInitializer.Invoke(Nothing, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Closes the main window as a user does (its Closed handler saves the session and closes the
    ''' connections), so that the next test starts a new one.
    ''' </summary>
    Public Sub CloseMainForm()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            frm.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action and answers the texts of the message boxes it shows, each closed as a user would.
    ''' </summary>
    Public Function MessageBoxesOf(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                    texts.Add(CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                    box.Close()
                Next
                ' A file or folder dialog is cancelled.
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "DialogForm").ToList
                    dialog.Close()
                Next
            End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Types a DSN and its credentials into the DSN-Credentials tab and connects the source side.
    ''' </summary>
    Public Sub ConnectSource(ByVal frm As frmDBConverter, ByVal dbType As String, ByVal dsn As String, Optional ByVal password As String = "valdafen")
        frm.cmbSrcDBtype.Text = dbType
        frm.txtDsnSource.Text = dsn
        frm.txtUsernameSource.Text = "valdafen"
        frm.txtPasswordSource.Text = password
        frm.txtDatabaseSource.Text = If(dsn = SQLiteDsn, "", TestDatabase)
        frm.cmdConnectSrcDB.PerformClick()
    End Sub

    Public Sub ConnectDestination(ByVal frm As frmDBConverter, ByVal dbType As String, ByVal dsn As String, Optional ByVal password As String = "valdafen")
        frm.cmbDestDBtype.Text = dbType
        frm.txtDsnDestination.Text = dsn
        frm.txtUsernameDestination.Text = "valdafen"
        frm.txtPasswordDestination.Text = password
        frm.txtDatabaseDestination.Text = If(dsn = SQLiteDsn, "", TestDatabase)
        frm.cmdConnectDestDB.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs statements on a test DSN, outside the program.
    ''' </summary>
    Public Sub ExecuteOn(ByVal dsn As String, ParamArray statements() As String)
        Using conn As New OdbcConnection("DSN=" & dsn)
            conn.Open()
            For Each sql As String In statements
                Using cmd As New OdbcCommand(sql, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The rows of a query on a test DSN, each as its values joined by "|".
    ''' </summary>
    Public Function RowsOf(ByVal dsn As String, ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using conn As New OdbcConnection("DSN=" & dsn), cmd As New OdbcCommand(sql, conn)
            conn.Open()
            Using reader As OdbcDataReader = cmd.ExecuteReader()
                While reader.Read()
                    rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return rows
    End Function

End Module
