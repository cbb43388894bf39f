' Shared helpers for a database conversion program. They turn source values into text and move
' dates between cultures, open and close ADODB connections and recordsets, copy recordsets into
' DataTables and build quoted SELECT statements. They also run the licence check that sets the
' window title at startup, and read mapping INI files into list boxes and column lists.
' Module-level state such as cnn, cnn2, msg, LicCheck, LicFileName and the lookup buffer
' SuchKeyValue is shared with the rest of the program, so CheckVersion must run before AddTitle
' reflects the licence state. Most failures are caught and written through StoreDebugInfo instead
' of being rethrown, so callers see them as empty results, False or an unchanged value.
Imports System.IO
Imports System.Globalization
Imports System.IO.Compression
Imports System.Threading
Imports btAbout
Imports btLanguage
Imports ADODB
Imports btLMClient
Imports btINIhelper

Module mdlMainSubs
	''' <summary>
	''' CheckLicence and CreateLicenceTemplate hand these same three values to the licence object,
	''' so a change here affects both the check and the template it writes.
	''' </summary>
	Private Const LicGenericVolSerialNo As String = "4969773161"
	Private Const LicFactor1 As Decimal = 9.594@
	Private Const LicFactor2 As Decimal = 3.6658@

	''' <summary>
	''' Returns text for any value. DBNull and empty values give "", a DateTime gives the fixed
	''' pattern day.month.year hour:minute:second, and everything else gives CStr. g is ByRef but
	''' never assigned.
	''' </summary>
	Public Function NonNull(ByRef g As Object) As String
		NonNull = String.Empty
		Try
			' Because of Or, both sides are evaluated. If g is Nothing, g.ToString throws, the
			' error is logged, and the result stays empty. g is compared as its text, so "" is not
			' converted to the number, Boolean or date type of g, which throws.
			If IsDBNull(g) = True Or (CStr(g) = vbNullString And g.ToString.Length = 0) Then
				NonNull = ""
			Else
				If TypeOf g Is DateTime Then
					NonNull = Format(CDate(g), "dd.MM.yyyy HH:mm:ss")
				Else
					NonNull = CStr(g)
				End If
			End If
		Catch ex As Exception
			StoreDebugInfo("Function:  NonNull - Message   : ", ex.Message)
		End Try

		' This second pass clears any result whose first character is Chr(0). For example, Chr(0)
		' & "abc" becomes "", even though characters follow the null.
		Try
			If Len(NonNull) > 0 Then
				If Asc(NonNull) = 0 Then NonNull = "" ' Ignore NULL
			End If
		Catch ex As Exception
			StoreDebugInfo("Function:  NonNull - Message   : ", ex.Message)
		End Try
	End Function

	''' <summary>
	''' Returns True only for text that parses as a date after culture conversion. Anything that
	''' converts to Decimal is rejected first, so "42" or "3.5" returns False before any date
	''' parsing.
	''' </summary>
	Public Function IsValidDateExact(ByVal value As String) As Boolean
		Dim dt As DateTime
		Dim bReturn As Boolean = False
		Try
			Dim decimalValue As Decimal
			Try
				' CDec uses the current culture. When it fails, the inner Catch swallows the error
				' and the date checks below still run.
				decimalValue = CDec(value)

				If Decimal.TryParse(CStr(decimalValue),
								NumberStyles.Number,
								CultureInfo.InvariantCulture,
								decimalValue) Then
					Console.WriteLine("Valid decimal value: " & decimalValue)
					' Exit Function skips the assignment at the end, but bReturn is already False
					' and so is the default return value.
					bReturn = False
					Exit Function
				Else
					Console.WriteLine("Invalid decimal value.")
				End If
			Catch exc As Exception
			End Try

			' SourceCultureName and TargetCultureName here are module-level values, not
			' parameters. Text that is not a date throws inside ConvertDateTimeToCulture, and the
			' outer Catch turns that into False. The converted text is then parsed with the fixed
			' de-DE culture.
			value = ConvertDateTimeToCulture(value, SourceCultureName, TargetCultureName)
			If DateTime.TryParse(value, New CultureInfo("de-DE"),
								DateTimeStyles.None, dt) Then
				bReturn = True
			End If
		Catch exc As Exception
			bReturn = False
		End Try
		IsValidDateExact = bReturn
	End Function

	''' <summary>
	''' Converts a value from the source culture to the target culture and format, but only for the
	''' TypeAccess codes 122, 124 and 135. For any other code the value comes back as CStr(k),
	''' unchanged. On a FormatException the result also stays CStr(k), taken before k may be
	''' replaced below.
	''' </summary>
	Public Function ConvDateFromSource2Targetformat(ByRef k As Object, ByRef TypeAccess As Double, ByRef SourceCultureName As String, ByRef sourceDTfmt As String,
													ByRef TargetCultureName As String, ByRef targetDTfmt As String) As String
		' 09/04/2023 #22 src & target date time format cultures can be selected
		ConvDateFromSource2Targetformat = CStr(k)

		Try
			If ((TypeAccess = 122 Or TypeAccess = 124 Or TypeAccess = 135)) Then
				If glbSUBS.AllowBlankTimestamp = False Then
					' Because k is ByRef, filling a blank value with the current time also changes
					' the caller's variable. When AllowBlankTimestamp is True, a blank value goes
					' to Parse as it is.
					If (IsNothing(k) OrElse k = String.Empty) Then k = Format(Now, sourceDTfmt)
				End If
				Dim SourceCulture As New CultureInfo(SourceCultureName)
				' Parsing uses only the source culture's own patterns, not sourceDTfmt. A culture
				' name that does not exist throws CultureNotFoundException, which this Catch does
				' not handle, so it reaches the caller.
				Dim dt = DateTime.Parse(CStr(k), SourceCulture)
				Dim TargetCulture As New CultureInfo(TargetCultureName)
				ConvDateFromSource2Targetformat = dt.ToString(targetDTfmt, TargetCulture)
			End If
		Catch ex As System.FormatException
			StoreDebugInfo("Function: ConvDateFromSource2Targetformat - Message   : ", ex.Message)
			StoreDebugInfo("Function: ConvDateFromSource2Targetformat - Source    : ", ex.Source)
			StoreDebugInfo("Function: ConvDateFromSource2Targetformat - StackTrace: ", ex.StackTrace)
		End Try
	End Function

	''' <summary>
	''' Re-renders a date string from one culture's notation in another's. NoCurrentDateDefault
	''' gives a time-only string the minimum date instead of today's date.
	''' </summary>
	Friend Function ConvertDateTimeToCulture(sDateTime As String, NameInputCulture As String, NameOutputCulture As String) As String
		Dim oInCulture = New CultureInfo(NameInputCulture),
		oOutCulture = CultureInfo.CreateSpecificCulture(NameOutputCulture),
		oOldCulture = CultureInfo.CurrentCulture

		Dim oDate As Date
		Thread.CurrentThread.CurrentCulture = oInCulture
		Try
			oDate = Date.Parse(sDateTime, oInCulture, DateTimeStyles.NoCurrentDateDefault)
		Finally
			' A value that is not a date throws to the caller, but the thread gets its culture back.
			Thread.CurrentThread.CurrentCulture = oOldCulture
		End Try
		' Date.ToString without arguments formats with the thread's current culture, using the
		' short date and long time patterns. That is why the output culture is set just around the
		' call. CreateSpecificCulture turns a neutral name such as "de" into a specific culture
		' first.
		Thread.CurrentThread.CurrentCulture = oOutCulture
		Dim str = oDate.ToString
		Thread.CurrentThread.CurrentCulture = oOldCulture
		Return str
	End Function

	''' <summary>
	''' Replaces the contents of CultureList with one "name | display name" entry per specific
	''' culture. The array grows by one element per culture, so it ends exactly as long as the
	''' culture list, and older extra entries are dropped. Display names follow the UI language.
	''' </summary>
	Public Sub ListCulture(ByRef CultureList() As String)

		Dim allCultures() As CultureInfo = CultureInfo.GetCultures(CultureTypes.SpecificCultures)
		Dim CultureIndex As Integer = -1

		'Iterate through each of the cultures
		For Each myCulture As CultureInfo In allCultures
			CultureIndex = CultureIndex + 1 ' increment an index for writing into the Array variable
			ReDim Preserve CultureList(CultureIndex)
			CultureList(CultureIndex) = myCulture.Name & " | " & myCulture.DisplayName
			Debug.Print(myCulture.Name & " " & myCulture.DisplayName)
		Next

	End Sub

	''' <summary>
	''' Both closers accept a Nothing or closed connection, so calling this more than once does no
	''' harm.
	''' </summary>
	Public Sub EndProgram()
		CloseAccesConnection()
		CloseMySQLConnection()
	End Sub

	''' <summary>
	''' Close is called only on an open connection, because ADO raises an error when asked to close
	''' one that is not open.
	''' </summary>
	Public Sub CloseAccesConnection()
		If Not cnn Is Nothing Then
			' The variable is cleared so later checks see no connection.
			If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then cnn.Close()
			cnn = Nothing
		End If
	End Sub

	Public Sub CloseMySQLConnection()
		If Not cnn2 Is Nothing Then
			If cnn2.State = ADODB.ObjectStateEnum.adStateOpen Then cnn2.Close()
			cnn2 = Nothing
		End If
	End Sub

	''' <summary>
	''' Opens rst on conn with a dynamic cursor. The lock mode follows LockType: 1 is read-only, 2
	''' is pessimistic and 3 is optimistic. Any other LockType opens nothing and still returns True.
	''' Options -1 leaves ADO to work out the command type. On failure the function returns False,
	''' and for the listed error codes it passes the code back through ErrNumber instead of showing
	''' a message.
	''' </summary>
	Public Function RecordsetOpen(ByVal conn As ADODB.Connection, ByRef rst As ADODB.Recordset, ByVal SQLString As String, ByVal LockType As Int16, Optional ByRef ErrNumber As Integer = 0) As Boolean
		Try
			' Only the exact text "Client" selects a client-side cursor. Any other value,
			' including empty, selects a server-side cursor.
			If rstCursorLocation = "Client" Then
				rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				StoreDebugInfo("Sub: RecordsetOpen", "rst.Open using 'adUseClient' mode.")
			Else
				rst.CursorLocation = ADODB.CursorLocationEnum.adUseServer
				StoreDebugInfo("Sub: RecordsetOpen", "rst.Open using 'adUseServer' mode.")
			End If

			If LockType = 1 Then
				rst.Open(Source:=SQLString, ActiveConnection:=conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly, Options:=-1)
			ElseIf LockType = 2 Then
				rst.Open(Source:=SQLString, ActiveConnection:=conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockPessimistic, Options:=-1)
			ElseIf LockType = 3 Then
				rst.Open(Source:=SQLString, ActiveConnection:=conn, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockOptimistic, Options:=-1)
			End If
			RecordsetOpen = True

		Catch ex As Exception
			' Err.Number is filled from the caught exception. Every negative code, which covers
			' all COM HRESULTs, lands in one of the first two branches. For example, -2147217900
			' goes to the second branch: ErrNumber is set and no message box appears. For the
			' other codes ErrNumber keeps the caller's value, 0 by default, and the user sees a
			' critical message.
			If Err.Number = 3061 Or Err.Number = -2147217904 Then ' -2147217904 = Application uses a value of the wrong type for the current operation.
				ErrNumber = Err.Number
			ElseIf Err.Number = 3070 Or Err.Number < 0 Then ' -2147217900 = No value given for one or more required parameters
				ErrNumber = Err.Number
			ElseIf Err.Number = 3078 Or Err.Number = 52 Or Err.Number < 0 Then
				ErrNumber = Err.Number
			Else
				msg = ErrorToString(Err.Number) & " - " & Err.Description
				MsgBox2ScrnBox(msg, MsgBoxStyle.Critical)
			End If

			' The failing SQL is logged together with the error, so a bad statement can be traced
			' from the debug log alone.
			StoreDebugInfo("END - Sub: RecordsetOpen", "ErrNumber=" & ErrNumber & "~/~" & Err.Description)
			StoreDebugInfo("END - Sub: RecordsetOpen", "SQLString=" & SQLString)
			If Not IsNothing(ex.InnerException) And Not IsNothing(ex.GetBaseException) Then
				StoreDebugInfo("END - Sub: RecordsetOpen", "Source: " & ex.Source, "InnerException: " & ex.InnerException.ToString,
							   "GetBaseException: " & ex.GetBaseException.ToString, "StackTrace: " & ex.StackTrace)
			ElseIf Not IsNothing(ex.InnerException) Then
				StoreDebugInfo("END - Sub: RecordsetOpen", "Source: " & ex.Source, "InnerException: " & ex.InnerException.ToString, "StackTrace: " & ex.StackTrace)
			ElseIf Not IsNothing(ex.GetBaseException) Then
				StoreDebugInfo("END - Sub: RecordsetOpen", "Source: " & ex.Source, "GetBaseException: " & ex.GetBaseException.ToString, "StackTrace: " & ex.StackTrace)
			End If
			RecordsetOpen = False
		End Try

	End Function

	''' <summary>
	''' Binding a new table with no columns empties the grid of both rows and columns.
	''' </summary>
	Public Sub ClearDataGrid(ByVal dg As DataGrid)
		Dim dt As DataTable = New DataTable
		dt.Columns.Clear()
		dg.DataSource = dt
	End Sub

	''' <summary>
	''' Copies every record of rst, from the first one on, into new rows of dt. Despite its name, it
	''' appends the data rather than counting it. The recordset must allow MoveFirst, and the loop
	''' ends once the cursor passes either end.
	''' </summary>
	Public Sub CountRow(ByVal rst As ADODB.Recordset, ByRef dt As DataTable)
		Dim dr As DataRow, i As Int16

		rst.MoveFirst()

		Do Until rst.EOF Or rst.BOF
			Try
				dr = dt.NewRow()
				For i = 0 To rst.Fields.Count - 1
					Try
						' Fields are copied by position, so dt must have its columns in the
						' recordset's field order. When a field cannot be stored, the remaining
						' fields of that row are skipped, but the row is still added. A date is
						' stored as NonNull writes it, the form CopyRow_X converts from.
						dr.Item(dt.Columns.Item(i)) = If(TypeOf rst.Fields.Item(i).Value Is Date, NonNull(rst.Fields.Item(i).Value), rst.Fields.Item(i).Value)

					Catch e As Exception
						Exit For
					End Try
				Next
				' The cursor moves on before the row is added, so an error in MoveNext or Rows.Add
				' is logged and that record's row is not appended.
				rst.MoveNext()

				dt.Rows.Add(dr)

			Catch ex As Exception
				StoreDebugInfo("SUB:  CountRow - Message   : ", ex.Message)
			End Try
		Loop
	End Sub

	''' <summary>
	''' Opens cnn in read/write mode with read-committed isolation. The cursor location comes from
	''' cnnCursorLocation, and only "Client" selects the client side. Mode is set before Open
	''' because ADO accepts it only on a closed connection. A failure is logged and shown in a
	''' message box but not rethrown, so callers must check cnn.State.
	''' </summary>
	Public Sub ConnectDatabase(ByRef cnn As ADODB.Connection, ByVal cString As String)
		Try
			If cnnCursorLocation = "Client" Then
				cnn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				StoreDebugInfo("Sub: ConnectDatabase", "cnn.Open using 'adUseClient' mode.")
			Else
				cnn.CursorLocation = ADODB.CursorLocationEnum.adUseServer
				StoreDebugInfo("Sub: ConnectDatabase", "cnn.Open using 'adUseServer' mode.")
			End If
			cnn.Mode = ADODB.ConnectModeEnum.adModeReadWrite
			cnn.IsolationLevel = ADODB.IsolationLevelEnum.adXactReadCommitted
			cnn.Open(cString)
			Call FA_DoEvents()
		Catch ex As Exception
			StoreDebugInfo("Sub: ConnectDatabase", ex.Source, ex.Message, cString)
			MsgBox2ScrnBox(ex.Source & " / " & ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	''' <summary>
	''' Wraps a table name in the quote characters of the given database type. Matching is exact and
	''' case-sensitive; for example, a "MySQL" table Orders becomes `Orders`. Unknown types,
	''' including "", fall back to square brackets. The name itself is not escaped.
	''' </summary>
	Public Function AddTableBrackets(DBtype As String, Tablename As String) As String
		Select Case DBtype
			Case "MS Access"
				Return "[" & Tablename & "]"

			Case "MS SQL Server"
				Return """" & Tablename & """"

			Case "MariaDB"
				Return "`" & Tablename & "`"

			Case "MySQL"
				Return "`" & Tablename & "`"

			Case "Oracle"
				Return """" & Tablename & """"

			Case "PostgreSQL"
				Return """" & Tablename & """"

			Case "SQLite"
				Return "'" & Tablename & "'"

			Case Else
				Return "[" & Tablename & "]"

		End Select
	End Function

	''' <summary>
	''' Builds "Select &lt;columns&gt; from &lt;table&gt;;" with the table quoted for SrcDBtype. For
	''' example, columns "Id,Name", schema "dbo", type "MS SQL Server" and table Orders give Select
	''' Id,Name from dbo."Orders";.
	''' </summary>
	Public Function retrieveDataFromSourceTable(SourceColumnNames As String, SchemaNameSource As String, SrcDBtype As String, AccessTables As String) As String
		Dim SQLString As String = "Select " & SourceColumnNames & " from " & AddTableBrackets(SrcDBtype, AccessTables) & ";"

		' The schema prefix is added unquoted, and only for the seven listed types. An unknown
		' type never gets a schema, even when one is given. "none" must match exactly to suppress
		' the prefix.
		If SrcDBtype = "MS Access" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "MS SQL Server" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "MariaDB" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "MySQL" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "Oracle" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "PostgreSQL" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		ElseIf SrcDBtype = "SQLite" And SchemaNameSource <> "none" Then
			SQLString = "Select " & SourceColumnNames & " from " & SchemaNameSource & "." & AddTableBrackets(SrcDBtype, AccessTables) & ";"
		End If

		Return SQLString
	End Function

	''' <summary>
	''' Execute a program
	''' </summary>
	''' <param name="func">1 = Process 2: ord of printing is not predictable</param>
	''' <param name="FileName"></param>
	''' <param name="Args">Optional commandline parameters </param>
	''' <remarks></remarks>
	Public Sub RunProcess(ByVal func As Int16, ByVal FileName As String, Optional ByVal Args As String = "")
		' With UseShellExecute on, FileName can also be a document that opens in its associated
		' program. Any start or wait error is logged and swallowed.
		Try
			Dim myProcess As Process = Nothing
			Dim myProcessStartInfo As New ProcessStartInfo()
			myProcessStartInfo.FileName = FileName
			myProcessStartInfo.Arguments = Args
			myProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
			myProcessStartInfo.UseShellExecute = True
			myProcess = Process.Start(myProcessStartInfo)
			' With func 1 the call blocks the calling thread until the program exits.
			' Process.Start can return Nothing when the shell hands the file to an already running
			' process, and the error that follows ends up in the log.
			If func = 1 Then
				' try to wait in some way to finish...
				myProcess.WaitForExit()
			End If
		Catch ex As Exception
			StoreDebugInfo("Sub: RunProcess - Message   : ", ex.Message)
			StoreDebugInfo("Sub: RunProcess - Source    : ", ex.Source)
			StoreDebugInfo("Sub: RunProcess - StackTrace: ", ex.StackTrace)
		End Try
	End Sub

	''' <summary>
	''' Finds the licence file, sets the global LicCheck and writes the product name to frm.Text.
	''' When the check fails, the title gets the unregistered suffix and a licence template is
	''' written.
	''' </summary>
	Public Sub CheckVersion(ByRef frm As Form)
		Dim ver As String
		Dim myAssy As New AssemblyInfo

		ver = myAssy.Product()

#If DEBUG Then
		' Debug
		LicFileName = HOMEPath & System.IO.Path.DirectorySeparatorChar & "Licence.INI"
#Else
        ' Release
        LicFileName = System.Environment.CommandLine.Replace(Chr(34), "")
        ' In release builds the executable's file name is cut off the quote-free command line, and
        ' Licence.INI is appended in its place. For example, "<dir>\prog.exe" becomes
        ' <dir>\Licence.INI.
        LicFileName = Left(LicFileName, Len(LicFileName) - Len(Path.GetFileName(LicFileName))) & "Licence.INI"
#End If
		If File.Exists(LicFileName) Then
			' Lizenz-Überprüfung
			LicCheck = CheckLicence()
		Else
			LicCheck = False
		End If
		' for development without check
		If DevEnviron <> 0 Then LicCheck = True

		' This branch also runs when the file exists but the check fails, so CreateLicenceTemplate
		' is called in both cases.
		If LicCheck = False Then
			ver = AddTitle(myAssy.Product)
			CreateLicenceTemplate()
		End If

		frm.Text = ver
	End Sub

	''' <summary>
	''' Asks the licence object to evaluate LicFileName with function 1 and maps its result code. 0
	''' gives True. 1 gives False silently. 2 gives False with a message about the expired validity
	''' date, and any other code gives False with a message about the execution limit. A non-zero
	''' DevEnviron forces code 0.
	''' </summary>
	Public Function CheckLicence() As Boolean
		Dim objLicence As New btLMClient.LMC
		Dim LicFuncOK As Int16
		Dim Func As Int16

		Func = 1

		objLicence.GenericVolSerialNo = LicGenericVolSerialNo
		objLicence.Factor1 = LicFactor1
		objLicence.Factor2 = LicFactor2
		objLicence.LicenceFile = LicFileName
		objLicence.ApplName = System.Windows.Forms.Application.ProductName

		LicFuncOK = objLicence.GenLicence(Func, False)
		' for development without check
		If DevEnviron <> 0 Then LicFuncOK = 0

		If LicFuncOK = 0 Then
			CheckLicence = True
		ElseIf LicFuncOK = 1 Then
			CheckLicence = False
		ElseIf LicFuncOK = 2 Then
			CheckLicence = False
			msg = "Das Gültigkeitsdatum wurde überschritten (Lizenz ist ungültig)." & vbCrLf
			msg = msg & "That's a pity, so the SHAREWARE version is initialized."
			MsgBox(msg, vbExclamation)
		Else
			CheckLicence = False
			msg = "Die max. Anzahl an Ausführungen der Anwendung wurde erreicht." & vbCrLf
			msg = msg & "That's a pity, so the SHAREWARE version is initialized."
			MsgBox(msg, vbExclamation)
		End If

	End Function

	''' <summary>
	''' Sets up the licence object with the same constants as CheckLicence, plus the application
	''' version, today's date as the expiry date and an execution limit of 999. It then has the
	''' object write an empty licence file to LicFileName.
	''' </summary>
	Public Sub CreateLicenceTemplate()
		' If the Licence file doesn't exist yet, create one!
		Dim objLicence As New btLMClient.LMC
		Dim LicFuncOK As Int16

		LicFuncOK = 2

		objLicence.GenericVolSerialNo = LicGenericVolSerialNo
		objLicence.Factor1 = LicFactor1
		objLicence.Factor2 = LicFactor2
		objLicence.LicenceFile = LicFileName
		objLicence.ApplName = System.Windows.Forms.Application.ProductName
		' Major and minor file version parts are each padded to two digits. For example, 3 and 12
		' give "03.12". A part above 99 keeps only its last two digits, so 105 becomes "05".
		objLicence.ApplVersion = Right("00" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart, 2) & "." & Right("00" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart, 2)
		objLicence.strExpDate = Format(Date.Now, "dd.MM.yyyy")
		objLicence.ExecLimit = "999"
		objLicence.CreateEmptyLicenceFile()
	End Sub

	''' <summary>
	''' Depends on LicCheck having been set by CheckVersion. The suffix is upper-cased, so the title
	''' ends in " - [NOT REGISTERED VERSION]".
	''' </summary>
	Public Function AddTitle(ByRef Title As String) As String
		If LicCheck = False Then
			AddTitle = Title & UCase(" - [Not registered version]")
		Else
			AddTitle = Title
		End If
	End Function

	''' <summary>
	''' Fills cmb with the available languages and selects the one stored under General/Language in
	''' INIfile. On the first run that key is empty, so the first language is both written back and
	''' selected. This needs at least one language, because index 0 is read without a check.
	''' </summary>
	Public Sub LoadLanguageData(ByVal cmb As System.Windows.Forms.ComboBox)
		' Aktuelle Sprache aus dem INI-File lesen
		Dim clsLang As New cls_LanguageCollector
		Dim intLangCount As Integer
		Dim objDisplayItems = clsLang.GetLanguages(cls_LanguageCollector.LanguageNameDisplay.CultureNativeName, intLangCount)
		cmb.Items.AddRange(objDisplayItems)
		Dim SUCHSCHLUESSEL As String
		Dim SUCHSCHLUESSELWERT As String
		SUCHSCHLUESSEL = "General"
		SUCHSCHLUESSELWERT = "Language"
		SucheKeyInSYSDirect(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, INIfile)
		If SuchKeyValue(1).Length = 0 Then
			SUCHSCHLUESSEL = "General"
			SUCHSCHLUESSELWERT = "Language"
			' Fall 1: Program wurde neu gestartet und hat also keinen neueren Eintrag in der INI-Datei:
			' InvariantCulture: default language
			PutKeyInSYSDirect(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, objDisplayItems(0).DisplayName, INIfile)
			cmb.Text = objDisplayItems(0).DisplayName

		Else
			' Fall 2: Sprache ermitteln, welche als letzte ausgewählt wurde:
			cmb.Text = SuchKeyValue(1)
		End If
	End Sub

	''' <summary>
	''' Copies bin, doc, images and the listed files from HOMEPath into a staging folder, zips it
	''' with BackupZIP and then deletes the folder. The function returns BackupZIP's result, or ""
	''' when nothing was zipped or any step fails. A failure also skips the delete.
	''' </summary>
	Public Function CreateNoInstallerPackage(ByVal TempFolder As String, ByVal NoInstallFolder As String) As String
		CreateNoInstallerPackage = String.Empty
		Try
			' copy required files to no_installer_funtion
			My.Computer.FileSystem.CopyDirectory(HOMEPath & Path.DirectorySeparatorChar & "bin", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "bin")
			My.Computer.FileSystem.CopyDirectory(HOMEPath & Path.DirectorySeparatorChar & "doc", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "doc")
			My.Computer.FileSystem.CopyDirectory(HOMEPath & Path.DirectorySeparatorChar & "images", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "images")

			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "Application Diary Book.txt", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "Application Diary Book.txt")
			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "valdaFen.ini", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "valdaFen.ini")
			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "EULA.rtf", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "EULA.rtf")
			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "Licence.INI", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "Licence.INI")
			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "No_Install_Instructions.txt", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "No_Install_Instructions.txt")
			My.Computer.FileSystem.CopyFile(HOMEPath & Path.DirectorySeparatorChar & "Readme.rtf", TempFolder & NoInstallFolder & Path.DirectorySeparatorChar & "Readme.rtf")

			Dim directory As New DirectoryInfo(TempFolder & NoInstallFolder)
			If directory.EnumerateFiles.Any() = True Or
				directory.EnumerateDirectories.Any() = True Then
				CreateNoInstallerPackage = BackupZIP(1, TempFolder & NoInstallFolder, TempFolder,
													 ZipCompressionLevel, "")
			End If
			My.Computer.FileSystem.DeleteDirectory(TempFolder & NoInstallFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)

		Catch ex As Exception
			StoreDebugInfo("Function: CreateNoInstallerPackage - Message   : ", ex.Message)
			StoreDebugInfo("Function: CreateNoInstallerPackage - Source    : ", ex.Source)
			StoreDebugInfo("Function: CreateNoInstallerPackage - StackTrace: ", ex.StackTrace)
		End Try
	End Function

	''' <summary>
	''' Lists a mapping file from the mappings folder in lst. It first shows one summary line per
	''' source/target table pair, then each source table's and target table's attribute list. Source
	''' and target tables are paired by the same index, lists start at index 1, and each list stops
	''' at its first empty entry.
	''' </summary>
	Public Sub FeedMappingBox(ByVal MappingFilename As String, ByVal lst As System.Windows.Forms.ListBox)
		Dim SourceTableNames(MaxNoOfAttr) As String
		Dim TargetTableNames(MaxNoOfAttr) As String
		Dim SrcTableAttributes(MaxNoOfAttr) As String
		Dim TrgTableAttributes(MaxNoOfAttr) As String

		Try

			MappingFilename = HOMEPath & Path.DirectorySeparatorChar & "mappings" & Path.DirectorySeparatorChar & MappingFilename
			ReDim SuchKeyValue(MaxNoOfAttr)

			' ------------------------------------------------------------------------------
			' ermittelt die Access-Tables der AnwendungsMapping-Datei
			Dim SUCHSCHLUESSEL As String
			Dim SUCHSCHLUESSELWERT As String
			SUCHSCHLUESSEL = "SourceTableName"
			SUCHSCHLUESSELWERT = "SourceTableName"
			SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
			' Arrays are references, so this line shares SuchKeyValue's array. The ReDim before
			' each later lookup gives SuchKeyValue a fresh array, so the next result is not
			' written into one already kept in a local list.
			SourceTableNames = SuchKeyValue

			' ------------------------------------------------------------------------------
			' ermittelt die MySQL-Tables der AnwendungsMapping-Datei
			ReDim SuchKeyValue(MaxNoOfAttr)
			SUCHSCHLUESSEL = "TargetTableName"
			SUCHSCHLUESSELWERT = "TargetTableName"
			SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
			TargetTableNames = SuchKeyValue
			ReDim SuchKeyValue(MaxNoOfAttr)

			' ------------------------------------------------------------------------------
			lst.Items.Clear()
			For i As Int16 = 1 To UBound(SourceTableNames)
				If SourceTableNames(i).Length = 0 Then Exit For
				lst.Items.Add("Source Table name: " & SourceTableNames(i) & " ~|~ Target Table name: " & TargetTableNames(i))
			Next

			For i As Int16 = 1 To UBound(SourceTableNames)
				If SourceTableNames(i).Length = 0 Then Exit For
				ReDim SuchKeyValue(MaxNoOfAttr)
				SUCHSCHLUESSEL = "Source_" & SourceTableNames(i)
				SUCHSCHLUESSELWERT = "Attribute"
				SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
				SrcTableAttributes = SuchKeyValue
				ReDim SuchKeyValue(MaxNoOfAttr)
				SUCHSCHLUESSEL = "Target_" & TargetTableNames(i)
				SUCHSCHLUESSELWERT = "Attribute"
				SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
				TrgTableAttributes = SuchKeyValue

				lst.Items.Add(String.Empty)
				lst.Items.Add("Source Table: " & SourceTableNames(i))
				For ii As Int16 = 1 To UBound(SrcTableAttributes)
					If SrcTableAttributes(ii).Length = 0 Then Exit For
					lst.Items.Add("Attribute: " & SrcTableAttributes(ii))

				Next
				lst.Items.Add(String.Empty)
				lst.Items.Add("Target Table: " & TargetTableNames(i))
				For ii As Int16 = 1 To UBound(TrgTableAttributes)
					If TrgTableAttributes(ii).Length = 0 Then Exit For
					lst.Items.Add("Attribute: " & TrgTableAttributes(ii))
				Next


			Next

		Catch ex As Exception
			StoreDebugInfo("Sub: FeedRuleBox - Message   : ", ex.Message)
			StoreDebugInfo("Sub: FeedRuleBox - Source    : ", ex.Source)
			StoreDebugInfo("Sub: FeedRuleBox - StackTrace: ", ex.StackTrace)
		End Try
	End Sub

	''' <summary>
	''' Sets the column lists for copying one table. The "Complete DB" choice gives "*" and
	''' TakeColumn True. Otherwise the lists are read from the Source_ and Target_ Attribute keys of
	''' the selected mapping file, and each list is joined with commas.
	''' </summary>
	Public Sub InitMappingVariables(ByRef SourceAttributes() As String, ByRef TargetAttributes() As String,
									ByRef SourceColumnNames As String, ByRef TargetColumnNames As String,
									AccessTables As String, MySQLTables As String, ByRef TakeColumn As Boolean)
		Dim AppCurCulture = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
		msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", AppCurCulture.CultureInfo) 'Complete DB

		TakeColumn = False
		If frmDBConverter.cmbMappingName.Text <> msg Then
			Dim MappingFilename As String = HOMEPath & Path.DirectorySeparatorChar & "mappings" & Path.DirectorySeparatorChar & frmDBConverter.cmbMappingName.Text
			Dim SUCHSCHLUESSEL As String
			Dim SUCHSCHLUESSELWERT As String
			ReDim SuchKeyValue(MaxNoOfAttr)
			SUCHSCHLUESSEL = "Source_" & AccessTables
			SUCHSCHLUESSELWERT = "Attribute"
			SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
			SourceAttributes = SuchKeyValue
			ReDim SuchKeyValue(MaxNoOfAttr)
			' Seeding the buffer with SectionNotFound makes the loop run at least once.
			SuchKeyValue(1) = btINIhelper.INIhelper.SectionNotFound
			' The loop makes at most two lookups. If Target_Orders2 is missing for source table
			' Orders, MySQLTables becomes Orders, and the second pass reads Target_Orders and then
			' exits because the names now match. MySQLTables is ByVal, so the caller never sees
			' this change.
			Do While SuchKeyValue(1) = btINIhelper.INIhelper.SectionNotFound
				SUCHSCHLUESSEL = "Target_" & MySQLTables
				SUCHSCHLUESSELWERT = "Attribute"
				SucheKeyInSYS(SUCHSCHLUESSEL, SUCHSCHLUESSELWERT, SuchKeyValue, MappingFilename)
				TargetAttributes = SuchKeyValue
				If MySQLTables = AccessTables Then
					StoreDebugInfo("SUB:  InitMappingVariables - Message - Source Table name: ", AccessTables)
					StoreDebugInfo("SUB:  InitMappingVariables - Message - Target Table name: ", MySQLTables)
					frmDBConverter.txtStatus.Text = "Source Table name: " & AccessTables & "Target Table name: " & MySQLTables
					Exit Do
				Else
					' if one specific mapping is created and therefore more than one column involved
					If SuchKeyValue(1) = btINIhelper.INIhelper.SectionNotFound Then MySQLTables = AccessTables
				End If
			Loop

			For i As Int16 = 1 To UBound(SourceAttributes)
				If SourceAttributes(i).Length = 0 Then Exit For
				' The attributes are appended to whatever the caller passed in, so the ByRef
				' strings should start empty. For example, Id and Name give "Id,Name," and then
				' "Id,Name" once the trailing comma is cut.
				SourceColumnNames = SourceColumnNames & SourceAttributes(i) & ","
			Next
			' With no attributes and an empty starting string, the length minus one is negative
			' and Left throws.
			SourceColumnNames = Left(SourceColumnNames, SourceColumnNames.Length - 1)
			For i As Int16 = 1 To UBound(TargetAttributes)
				If TargetAttributes(i).Length = 0 Then Exit For
				TargetColumnNames = TargetColumnNames & TargetAttributes(i) & ","
			Next
			TargetColumnNames = Left(TargetColumnNames, TargetColumnNames.Length - 1)

		Else
			SourceColumnNames = "*"
			TakeColumn = True
		End If
	End Sub

	''' <summary>
	''' Replaces lstOrg's items with their text in the order in which lstStagging holds them. Any
	''' reordering therefore comes from how lstStagging inserts items, such as its Sorted setting.
	''' lstStagging ends up holding the same copy.
	''' </summary>
	Public Sub ReorderAttributeList(ByRef lstOrg As ListBox, ByVal lstStagging As ListBox)
		lstStagging.Items.Clear()
		For Each item As Object In lstOrg.Items
			lstStagging.Items.Add(item.ToString)
		Next

		lstOrg.Items.Clear()
		For Each item As Object In lstStagging.Items
			lstOrg.Items.Add(item.ToString)
		Next


	End Sub

End Module
