' Transfers tables from the source connection cnn to the destination connection cnn2 as generated
' SQL text. CreateTable_Oracle turns lstAccessTable's columns and the shared TypeAccess codes into
' a CREATE TABLE, adds a CREATE INDEX per TypeOracleIndex entry with one rewritten retry on known
' errors, and writes the new table into cmbMySQLTables, which CopyTableData_Oracle then uses to
' map fields while sending one INSERT per source row. CopyTables_Oracle runs this pair for each
' listed table, CopyRow_Oracle sends the grid's current row, and CreateDB_Oracle creates a
' database and reconnects. With glbSUBS.SimulateConversion set, destination writes and the source
' delete are only logged.
Imports System.Globalization
Imports btLogging

''' <summary>
''' The public routines take their input from frmDBConverter's controls and the glbSUBS settings
''' rather than from parameters; only CreateDB_Oracle also receives a value, the database name, and
''' status lines are appended to txtStatus as the work goes on.
''' </summary>
Module mdlTransferData_Oracle

    ''' <summary>
    ''' Shared by CreateTable_Oracle and CopyTableData_Oracle. After a real table creation it holds
    ''' the name without quotes. In simulation it keeps the quoted form. CopyTableData_Oracle
    ''' overwrites it per row with the quoted name of the table it inserts into.
    ''' </summary>
    Public TableOracleName As String

    ''' <summary>
    ''' Returns True once the CREATE TABLE has run or been logged and the index descriptions have
    ''' been worked through; a CREATE INDEX that fails on both attempts is only reported and leaves
    ''' the result True. False comes from the outer Catch, for example when the CREATE TABLE itself
    ''' fails, and from any StopProcessing exit, which leaves before the result is set.
    ''' CopyTables_Oracle copies data only after True.
    ''' </summary>
    Public Function CreateTable_Oracle() As Boolean
        ' The language item selected on the form; every localized message below is fetched through
        ' its CultureInfo, which is read late-bound because DBLanguage is typed as Object.
        Dim DBLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim docreate As Boolean
        Dim iFields As Short
        Dim strOracleType As String
        Dim strSQL As String
        Dim rs As ADODB.Recordset
        Dim fld As ADODB.Field
        Dim rso As ADODB.Recordset

        Try
            With frmDBConverter
                ' A name typed into txtNewTableDestination takes precedence over the selected
                ' source table. Both pass through OracleName, so TableOracleName holds the quoted,
                ' cleaned form here: with spaces not allowed, My Table becomes "My_Table".
                If Len(.txtNewTableDestination.Text) = 0 Then
                    TableOracleName = OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .cmbAccessTables.Text)
                Else
                    TableOracleName = OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, .txtNewTableDestination.Text)
                End If

                ' table wird severtieft: foreign key constrainst wird nicht berücksichtigt
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message41", DBLanguage.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & TableOracleName & vbCrLf
                ' OracleName is applied again to the already quoted name: it drops one quote at
                ' each end and wraps the text anew, so "My_Table" comes back unchanged. The schema
                ' name is inserted as it is given, without quotes.
                strSQL = "Create Table " & glbSUBS.SchemaNameDestination & "." & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableOracleName) & " ("
                ' das entspricht CreateTable_MySQL: nur der eigentliche Create Table Befehl wird hier abgesetzt
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message42", DBLanguage.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & "-----------------------" & vbCrLf
                ' DoEvents lets the form show the status lines appended so far before the column
                ' loop starts.
                Application.DoEvents()

                ' Selects which list of index descriptions applies, by exact comparison with the
                ' source type text shown in cmbSrcDBtype. For an Oracle source the list already in
                ' TypeOracleIndex is kept, and a text that matches none of the branches also
                ' leaves it as it was. The chosen list drives both the CLOB downgrade in the
                ' column loop and the index creation after the CREATE TABLE.
                If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                    TypeOracleIndex = TypeAccessIndex     'Index = entsprechender Index von Spaltentyp-Indexes
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                    TypeOracleIndex = TypeSQLServerIndex
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "MariaDB" Then
                    TypeOracleIndex = TypeMariaDBIndex
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "MySQL" Then
                    TypeOracleIndex = TypeMySQLIndex
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "Oracle" Then
                    TypeOracleIndex = TypeOracleIndex
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "PostgreSQL" Then
                    TypeOracleIndex = TypePostgreSQLIndex
                ElseIf frmDBConverter.cmbSrcDBtype.Text = "SQLite" Then
                    TypeOracleIndex = TypeSQLiteIndex
                End If

                ' loop über alle Spalten der Quelltabelle
                For iFields = 0 To frmDBConverter.lstAccessTable.Items.Count - 1
                    ' TypeAccess and TypeAccessLength are 1-based while the list items start at 0,
                    ' hence iFields + 1.
                    ' Null-, Typ- und Längen-Charakteristik der Spalte wird ermittelt
                    strOracleType = OracleType(CShort(TypeAccess(iFields + 1)), iFields + 1)
                    ' CLOB Feldtypen müssen in VARCHAR umgewandelt werden, falls sie in den 
                    ' "nicht in LOBs umwandeln" Index Array vorhanden sind.
                    If strOracleType = "LONGTEXT" Or strOracleType = "CLOB" Then
                        ' Unlike the index creation below, this scan includes slot 0. A
                        ' description counts as naming the column when it contains the column name
                        ' anywhere, so a column called ID also matches a description that mentions
                        ' PID. The loop does not stop at a match, so a column named in two
                        ' descriptions shows the Message29 box twice; the column type is
                        ' VARCHAR(255) either way.
                        For ii As Short = 0 To UBound(TypeOracleIndex, 1) Step 1
                            If InStr(TypeOracleIndex(ii), frmDBConverter.lstAccessTable.Items(iFields)) > 0 Then
                                strOracleType = "VARCHAR(255)"
                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", DBLanguage.CultureInfo)
                                MsgBox(glbSUBS.msg, MsgBoxStyle.Information, Nothing)
                            End If
                        Next
                    End If
                    ' Each column definition is the cleaned, quoted name, a space and the mapped
                    ' type, with no NULL or NOT NULL clause. With spaces not allowed, a column
                    ' Order Date with type code 7 gives "Order_Date" TIMESTAMP.
                    strSQL = strSQL & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, frmDBConverter.lstAccessTable.Items(iFields)) & " " & strOracleType

                    'GENERATED BY DEFAULT AS IDENTITY
                    If TypeAccess(iFields + 1) = "900" Then
                        ' Code 900 already maps to INT in OracleType, so such a column ends up as,
                        ' for example, "id" INT GENERATED BY DEFAULT AS IDENTITY; the database
                        ' fills the column when an INSERT omits it, while explicit values are
                        ' still accepted.
                        strSQL = strSQL & " GENERATED BY DEFAULT AS IDENTITY" ' alwas " PRIMARY KEY" ist unzulässig, weil es zu Verletzung von PRIMARY KEY führt. UNIQUE ist alternativ denkbar
                    End If
                    ' Only the last column is left without a separator, so the closing parenthesis
                    ' added after the loop follows it directly.
                    If iFields = frmDBConverter.lstAccessTable.Items.Count - 1 Then
                        strSQL = strSQL
                    Else
                        strSQL = strSQL & ", "
                    End If
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message43", DBLanguage.CultureInfo)
                    ' The status line calls OracleType again, so it shows the type before any
                    ' VARCHAR(255) downgrade made above and can differ from the type in the
                    ' statement.
                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & frmDBConverter.lstAccessTable.Items(iFields) & "/" &
                    OracleType(CInt(TypeAccess(iFields + 1)), iFields + 1) & vbCrLf

                Next

                ' Worked example: schema S, table T, column a with code 3 and column b with code
                ' 202 and length 20 give Create Table S."T" ("a" INT, "b" VARCHAR(20)); and the
                ' trailing semicolon is part of the command text that is sent.
                strSQL = strSQL & ");"

                ' In simulation the statement is only logged behind the Message32 text; nothing
                ' reaches cnn2, but the index descriptions below are still parsed and their
                ' statements logged the same way.
                If glbSUBS.SimulateConversion = False Then

                    StoreDebugInfo("SUB:  CreateTable_Oracle - SQL: ", strSQL)

                    rs = cnn2.Execute(CommandText:=strSQL)

                Else
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)
                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg & strSQL)
                End If

                ' A stop request leaves before CreateTable_Oracle is assigned, so the function
                ' returns False and CopyTables_Oracle skips the data copy for this table;
                ' TableOracleName then stays in its quoted form.
                If glbSUBS.StopProcessing Then
                    Exit Function
                End If
                ' ---------------------------------------------------------------------------------
                ' ---------------------------------------------------------------------------------
                ' create index
                ' ---------------------------------------------------------------------------------
                ' ---------------------------------------------------------------------------------
                If frmDBConverter.chkCreateIndexMySQL.Checked = True Then
                    ' auswerten der übergebenen TypeOracleIndex Informationen
                    If UBound(TypeOracleIndex) > 0 AndAlso IsNothing(TypeOracleIndex(1)) = False Then
                        ' Entries are read from slot 1 on. The If above looks only at slot 1, so
                        ' when the list has no slot 1, or that slot is Nothing, no index is created at all.
                        For iFields = 1 To UBound(TypeOracleIndex, 1)
                            strSQL = "ALTER TABLE " & glbSUBS.SchemaNameDestination & "." & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableOracleName) & " ADD " & TypeOracleIndex(iFields)
                            ' in TypeOracleIndex steckt z.B. drin: UNIQUE INDEX TESTTABLE_idx_1 (Feld1Referenz) -> Indexname & Felder extrahieren

                            Dim iIndexText As String = TypeOracleIndex(iFields)
                            ' The flags and parts are declared inside the loop, so every
                            ' description starts from False and empty strings. A description that
                            ' begins with neither UNIQUE nor INDEX followed by a space keeps an
                            ' empty index name and goes into the field steps with its whole text.
                            Dim boolUnique As Boolean = False
                            Dim boolPrimaryKey As Boolean = False

                            Dim strIndexname As String = String.Empty
                            Dim strFeldnamen As String = String.Empty
                            Dim strPrimaryKeyname As String = String.Empty
                            ' PRIMARY KEY muss speziell behandelt werden. Dafür darf keine Einschränkung / kein Index mit der ersten Stelle "UNIQUE " vorliegen
                            If Left(iIndexText, 7) = "UNIQUE " Then
                                ' Wenn Type Oracle Index "UNIQUE " enthält, dann wird die UNIQUE Kennung entfernt und Indexname ausgelesen
                                boolUnique = True
                                ' Worked example for a unique description: UNIQUE u1 (a); loses
                                ' its first seven characters, the name u1 is cut at the first
                                ' space, and the rest (a); keeps its opening parenthesis, which
                                ' the field step below removes.
                                iIndexText = Mid(iIndexText, 8)
                                strIndexname = Left(iIndexText, InStr(iIndexText, " ") - 1)
                                iIndexText = Mid(iIndexText, InStr(iIndexText, " ") + 1)
                            ElseIf Left(iIndexText, 6) = "INDEX " Then
                                ' Wenn Type Oracle Index "INDEX " enthält, dann wird die INDEX Kennung entfernt und Indexname ausgelesen
                                iIndexText = Mid(iIndexText, 7)
                                ' Worked example: INDEX i1 (a); gives the name i1, cut before the
                                ' first space-parenthesis, and the rest a); without the
                                ' parenthesis. A description lacking a space-parenthesis makes
                                ' InStr return 0, Left then gets a negative length and throws, and
                                ' the outer Catch ends CreateTable_Oracle with False.
                                strIndexname = Left(iIndexText, InStr(iIndexText, " (") - 1)
                                iIndexText = Mid(iIndexText, InStr(iIndexText, " (") + 2)
                            End If

                            ' anstelle alle Stringzeichenketten auszulesen, wir hier nur die ersten bis zum ersten Auftreten sowie allen
                            ' Zeichen von "), " erfasst und aufgelistet (Multispaltige Indexe)
                            ' A key's addendum, unique or not: "(a,b), ADD PRIMARY KEY (a,b);".
                            If InStr(iIndexText, "), ") > 0 Then
                                strFeldnamen = Left(iIndexText, InStr(iIndexText, "),") - 1)
                                strFeldnamen = Replace(strFeldnamen, "(", "")
                                ' Worked example: the rest a,b), ADD PRIMARY KEY (a,b); gives the
                                ' field list a,b and leaves ADD PRIMARY KEY (a,b); for the primary
                                ' key test below.
                                iIndexText = Mid(iIndexText, InStr(iIndexText, "), ") + 3)
                            ElseIf InStr(iIndexText, "),") > 0 And (boolUnique = False) Then
                                ' For a multi-column list, A),(B); turns into A,B, whose columns
                                ' are quoted one by one below: ("A","B").
                                strFeldnamen = Replace(iIndexText, "),(", ",")
                                strFeldnamen = Replace(strFeldnamen, ";", "")
                                strFeldnamen = Replace(strFeldnamen, "(", """")
                                strFeldnamen = Replace(strFeldnamen, ")", "")
                                ' The joined list replaces the rest of the text as well, so the
                                ' primary key test below sees only the field names.
                                iIndexText = strFeldnamen
                            ElseIf InStr(iIndexText, ");") > 0 Then
                                ' A single column ending in ");" is cut just before it, and the
                                ' "(" that a UNIQUE entry keeps is dropped: A); and (A); give A.
                                strFeldnamen = Left(iIndexText, InStr(iIndexText, ");") - 1)
                                If InStr(strFeldnamen, "(") = 1 Then strFeldnamen = Mid(strFeldnamen, 2)
                            End If

                            'Primarykey   .. falls PRIMARY KEY vorhanden  .. isolieren
                            If Left(iIndexText, 16) = "ADD PRIMARY KEY " Then
                                boolPrimaryKey = True
                                iIndexText = Mid(iIndexText, 18)
                                strPrimaryKeyname = Left(iIndexText, InStr(iIndexText, ");") - 1)
                            End If

                            If boolUnique = True Then
                                strSQL = "CREATE UNIQUE INDEX "
                            Else
                                strSQL = "CREATE INDEX "
                            End If
                            ' The Replace pair first turns comma-space into a bare comma and then
                            ' every comma into a closing quote, comma and opening quote, so each
                            ' column gets its own quotes. Example: index i1 on table T with fields
                            ' a, b gives, with the semicolon added next, CREATE INDEX i1 ON "T"
                            ' ("a","b");
                            strSQL = strSQL & strIndexname & " ON " & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableOracleName) & " (""" & Replace(Replace(strFeldnamen, ", ", ","), ",", """,""") & """)"

                            strSQL = strSQL & ";"
                            ' The three flags record which known error text the first attempt ran
                            ' into. The tests in the Catch are an If/ElseIf chain, so at most one
                            ' flag is set, and that flag chooses the single rewrite tried in the
                            ' second Try.
                            Dim bSkipCLOBtoVARCHARconversion As Boolean = False
                            Dim bSkipCLOBtoVARCHARconversionAttempt As Boolean = False
                            Dim bSkipUNIQUEtoINDEXconversion As Boolean = False

                            Try
                                If glbSUBS.SimulateConversion = False Then
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", ": " & strSQL)
                                    rs = cnn2.Execute(CommandText:=strSQL)
                                Else
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg & ": " & strSQL)
                                End If

                                If glbSUBS.StopProcessing Then
                                    Exit Function
                                End If
                            Catch ex As Exception
                                ' The exception text is searched for three localized fragments in
                                ' order: the Expression1 text, kept in glbSUBS.msg, selects the
                                ' DBMS_LOB rewrite, Expression2 the renaming with the column list
                                ' set aside, Expression3 the plain renaming. A message containing
                                ' none of them sets no flag, so that index is skipped with nothing
                                ' logged or shown.
                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression1", DBLanguage.CultureInfo)
                                Dim Expression2 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression2", DBLanguage.CultureInfo) ' =" exists already.."
                                Dim Expression3 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression3", DBLanguage.CultureInfo) '="Invalid use of"
                                ' NUR ERROR kein Fehler wird abgesetzt, sondern eine INFO!
                                ' Wenn CLOB / LOB / LONGTEXT Feld in strSQL aufgetreten ist, dann versuch die Umwandlung
                                If InStr(ex.Message, glbSUBS.msg) > 0 Then
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message34", DBLanguage.CultureInfo) '="CLOB/LOB/LONGTEXT field (not lengthly indexed) will be transfrmed to VARCHAR(255) for UNIQUE INDEX creation
                                    ' From here Expression2 carries the Message33 text, used only
                                    ' in the log entry and box of this branch; the same reuse
                                    ' follows in the two branches below.
                                    Expression2 = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message33", DBLanguage.CultureInfo) '=" exists already.."
                                    StoreDebugInfo("SUB: CreateTable_Oracle - Message   : ", glbSUBS.msg, Expression2)
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", ex.Message)
                                    ' The box appears only when glbSUBS.ShowErrorMsgboxes is set;
                                    ' the log entries are written either way.
                                    If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & vbCrLf & Expression2 & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
                                    bSkipCLOBtoVARCHARconversion = True
                                ElseIf InStr(ex.Message, Expression2) > 0 Then
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message35", DBLanguage.CultureInfo) '="UNIQUE Index will be applied as non-UNIQUE index ..."
                                    Expression2 = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message33", DBLanguage.CultureInfo) '=" exists already.."
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg, Expression2)
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", ex.Message)
                                    If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & vbCrLf & Expression2 & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
                                    bSkipCLOBtoVARCHARconversionAttempt = True
                                ElseIf InStr(ex.Message, Expression3) > 0 Then
                                    ' alle anderen fälle:
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message36", DBLanguage.CultureInfo)
                                    Expression2 = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message33", DBLanguage.CultureInfo) '=" exists already.."
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg, Expression2)
                                    StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", ex.Message)
                                    If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & vbCrLf & Expression2 & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
                                    bSkipUNIQUEtoINDEXconversion = True
                                End If
                            End Try

                            ' zweiter Versuch mit angepasstem SQL, falls oben ein Fehler aufgetreten ist
                            Try
                                ' A second statement runs only when the first attempt failed with
                                ' a recognised text; the flag is cleared before the rewrite.
                                If bSkipCLOBtoVARCHARconversion = True Or bSkipCLOBtoVARCHARconversionAttempt = True Or bSkipUNIQUEtoINDEXconversion = True Then
                                    If bSkipCLOBtoVARCHARconversion = True Then
                                        bSkipCLOBtoVARCHARconversion = False
                                        ' CLOB Feld über DBMS_LOB.SUBSTR auf 255 Zeichen indizieren
                                        Dim strFeldname As String = Mid(strSQL, InStr(strSQL, "(") + 1)
                                        strFeldname = Mid(strFeldname, 1, InStr(strFeldname, ")") - 1)
                                        strSQL = Replace(strSQL, "(" & strFeldname & ");", "(DBMS_LOB.SUBSTR(" & strFeldname & ", 255, 1));")
                                    ElseIf bSkipCLOBtoVARCHARconversionAttempt = True Then
                                        bSkipCLOBtoVARCHARconversionAttempt = False
                                        ' hieraus den Indexnamen extrahieren
                                        Dim strIndexNameSQL As String = Mid(strSQL, InStr(strSQL, "INDEX") + 6)
                                        strIndexNameSQL = Mid(strIndexNameSQL, 1, InStr(strIndexNameSQL, " ") - 1)
                                        ' Feldliste abtrennen, Indexname um den Tabellennamen ergänzen
                                        Dim strIndexSuche As String = Mid(strSQL, InStrRev(strSQL, "("))
                                        strSQL = Replace(strSQL, strIndexSuche, "")
                                        strSQL = Replace(strSQL, " " & strIndexNameSQL & " ", " " & strIndexNameSQL & "_" & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableOracleName) & " ")
                                        ' uebergebenen String wieder ankleben
                                        strSQL = strSQL & strIndexSuche
                                    ElseIf bSkipUNIQUEtoINDEXconversion = True Then
                                        bSkipUNIQUEtoINDEXconversion = False
                                        ' hieraus den Indexnamen extrahieren
                                        Dim strIndexNameSQL As String = Mid(strSQL, InStr(strSQL, "INDEX") + 6)
                                        strIndexNameSQL = Mid(strIndexNameSQL, 1, InStr(strIndexNameSQL, " ") - 1)
                                        ' Indexname um den Tabellennamen ergänzen
                                        strSQL = Replace(strSQL, " " & strIndexNameSQL & " ", " " & strIndexNameSQL & "_" & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, TableOracleName) & " ")
                                    End If

                                    If glbSUBS.SimulateConversion = False Then

                                        StoreDebugInfo("SUB:  CreateTable_Oracle - SQL: ", strSQL)

                                        rs = cnn2.Execute(CommandText:=strSQL)

                                    Else

                                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)

                                        StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg & strSQL)

                                    End If

                                    If glbSUBS.StopProcessing Then
                                        Exit Function
                                    End If

                                    ' Each retry that did not throw shows the Message29
                                    ' information box, one per rewritten index, whatever
                                    ' ShowErrorMsgboxes says.
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message29", DBLanguage.CultureInfo)
                                    MsgBox(glbSUBS.msg, MsgBoxStyle.Information, Nothing)

                                End If
                            Catch ex As Exception
                                ' A failed retry is logged and, with message boxes enabled, shown;
                                ' the loop continues with the next description and
                                ' CreateTable_Oracle can still return True.
                                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message30", DBLanguage.CultureInfo)
                                Dim sMessage30 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message30", DBLanguage.CultureInfo)
                                StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", glbSUBS.msg)
                                StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", sMessage30)
                                StoreDebugInfo("SUB:  CreateTable_Oracle - Message   : ", ex.Message)
                                If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & vbCrLf & sMessage30 & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
                            End Try
                        Next


                    End If
                End If


            End With

            ' After a real run the bare name is added to cmbMySQLTables if it is not listed yet
            ' and written into its text; CopyTableData_Oracle passes that text to
            ' InitMappingVariables as the destination table. In simulation the list is left
            ' untouched.
            If glbSUBS.SimulateConversion = False Then
                TableOracleName = Replace(TableOracleName, """", "")
                If frmDBConverter.cmbMySQLTables.Items.Contains(TableOracleName) = False Then frmDBConverter.cmbMySQLTables.Items.Add(TableOracleName)
                frmDBConverter.cmbMySQLTables.Text = TableOracleName

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message38", DBLanguage.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & TableOracleName & vbCrLf
            End If

            ' The result is True even when some index statements failed, since their errors are
            ' caught inside the index loop; DoEvents then lets the form show the final status
            ' line.
            CreateTable_Oracle = True
            Application.DoEvents()

            Exit Function

        Catch ex As Exception
            ' Any other error ends here, including a failed CREATE TABLE and a description whose
            ' parsing throws. The result is False and SimulateConversionSuccess is cleared, so a
            ' simulated run that throws while building its statements is also marked as failed.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message28", DBLanguage.CultureInfo) ' Create table TableOracleName failed
            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & TableOracleName & vbCrLf
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message26", DBLanguage.CultureInfo) 'Fehler:
            StoreDebugInfo("Function:  CreateTable_Oracle - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CreateTable_Oracle - Message   : ", ex.Message)
            If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & ex.Message, MsgBoxStyle.Critical, Nothing)
            CreateTable_Oracle = False
            glbSUBS.SimulateConversionSuccess = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Copies every row of the table selected in cmbAccessTables by reading it through cnn and
    ''' sending one INSERT per row through cnn2. Fields go to the destination either by their own
    ''' names or, with a target field list, by position; NULL values are written as empty text and
    ''' dates are reformatted by type code. Any error ends the copy through the final Catch, which
    ''' clears SimulateConversionSuccess; INSERTs already sent are not undone by this routine. The
    ''' optional delete of the source rows follows the row loop.
    ''' </summary>
    Public Sub CopyTableData_Oracle()

        Dim DBLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim strSQL As String
        Dim strSQLFields As String
        Dim strSQLValues As String
        Dim value0 As String
        Dim i As Integer
        Dim rsAccess As ADODB.Recordset
        Dim rsOracle As ADODB.Recordset
        Dim fld As ADODB.Field
        Dim numrecords As Integer
        ' strTemp keeps the field value with its own type, so the comma replacement below can tell
        ' text values from numbers and other non-string values.
        Dim strTemp As Object

        value0 = ""
        ' boolComma is Object and read through CBool; it is True only in mapping mode while target
        ' names remain.
        Dim boolComma As Object = False
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim strSourceDBTypeName As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim strDestinationDBTypeName As String = String.Empty
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty

        Try

            ' The two type names build the keys DateTimeFormat_ plus name for
            ' DetermineDateTimeFormat. The display texts MS Access and MS SQL Server become Access
            ' and SQLServer; others pass as shown, so a PostgreSQL source gives
            ' DateTimeFormat_PostgreSQL.
            strSourceDBTypeName = frmDBConverter.cmbSrcDBtype.Text
            strDestinationDBTypeName = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strSourceDBTypeName = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDestinationDBTypeName = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strSourceDBTypeName = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDestinationDBTypeName = "SQLServer"
            End If

            ' DetermineDateTimeFormat receives the two keys together with the variables for the
            ' four date formats and the two culture and format pairs; these are the values
            ' ConvDateFromSource2Targetformat and the Format calls in the field loop use for date
            ' codes.
            DetermineDateTimeFormat("DateTimeFormat_" & strSourceDBTypeName, "DateTimeFormat_" & strDestinationDBTypeName, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message53", DBLanguage.CultureInfo)
            Dim sMessage54 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message54", DBLanguage.CultureInfo) ' werden in die Tabelle
            Dim sMessage55 As String = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message55", DBLanguage.CultureInfo) ' kopiert und neue Datensätze angelegt
            frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & frmDBConverter.cmbAccessTables.Text & " (" & frmDBConverter.cmbSrcDBtype.Text & ") " & sMessage54 & TableOracleName & " (" & frmDBConverter.cmbDestDBtype.Text & ") " & sMessage55 & vbCrLf & "------------------------" & vbCrLf
            Dim strSourceTableFieldMapping As String = String.Empty
            Dim boolMapping As Boolean = False
            Dim boolMultipleMapping As Boolean = False
            Dim shortMultiplemapping As Short = 0
            ' Slot 0 of the mapping arrays is not read by the field loop. Entries start at 1 and
            ' the first empty slot ends the list, so at most MaxNoOfAttr entries are seen.
            Dim ArrayQuelltabelle(MaxNoOfAttr) As String
            Dim ArrayZieltabelle(MaxNoOfAttr) As String
            Dim strSourceFieldtableName As String = String.Empty
            Dim strTargetFieldtableName As String = String.Empty
            Dim strArray As String = String.Empty
            Dim strArray_full As String = String.Empty
            ' InitMappingVariables is given the source and destination table names, the two
            ' arrays, the two field-list strings and boolMapping to work on. Below, an empty
            ' strTargetFieldtableName is treated as having no target field list, and
            ' ArrayQuelltabelle is read from slot 1.
            InitMappingVariables(ArrayQuelltabelle, ArrayZieltabelle, strSourceFieldtableName, strTargetFieldtableName, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, boolMapping)
            ' The SELECT is built with strSourceFieldtableName as its field list, so the order of
            ' the source fields comes from it; the field loop pairs each field with TypeAccess by
            ' position, one-based.
            strSQL = retrieveDataFromSourceTable(strSourceFieldtableName, glbSUBS.SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text)

            StoreDebugInfo("SUB:  CopyTableData_Oracle - SQL: ", strSQL)

            ' The source query runs on cnn also in simulation; only the statements aimed at the
            ' destination and the source delete are replaced by log entries.
            rsAccess = cnn.Execute(CommandText:=strSQL)

            If glbSUBS.StopProcessing Then
                Exit Sub
            End If

            If glbSUBS.SimulateConversion = True Then
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)
                StoreDebugInfo("SUB:  CopyTableData_Oracle - Message   : ", glbSUBS.msg & strSQL)
            End If

            ' An empty result skips the row loop. EOF is then already True, so the delete step
            ' after the loop can still run.
            If rsAccess.EOF = False Then
                With rsAccess
                    ' numrecords is the number of the row being built, starting at 1; after the
                    ' loop the total reported is numrecords minus 1.
                    numrecords = 1
                    Do
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message52", DBLanguage.CultureInfo)
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & numrecords & vbCrLf & "------------" & vbCrLf
                        ' The insert target is rebuilt from the new name in txtNewTableDestination,
                        ' else the source table name in cmbAccessTables, or with a mapping from the
                        ' destination table in cmbMySQLTables. It is quoted again because
                        ' CreateTable_Oracle left TableOracleName without quotes.
                        TableOracleName = OracleName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(strTargetFieldtableName = "", If(frmDBConverter.txtNewTableDestination.Text = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.txtNewTableDestination.Text), frmDBConverter.cmbMySQLTables.Text))
                        ' avoid that a field in the destination table is not available in the source table! (Updated records with new fields)

                        i = 0
                        ' The statement head is rebuilt for every row from the schema and the
                        ' quoted table name, and both lists start with an opening parenthesis that
                        ' the last field or the trailing-comma step closes.
                        strSQL = "Insert into " & glbSUBS.SchemaNameDestination & "." & TableOracleName
                        strSQLFields = " ("
                        strSQLValues = " values ("
                        ' Mapping mode is on when a target field list exists and differs from the
                        ' source list. strSourceTableFieldMapping is reset to the full target list
                        ' for every row, so the XXX marks of the previous row do not carry over.
                        If Not strSourceFieldtableName = strTargetFieldtableName And Not strTargetFieldtableName = "" Then
                            boolComma = True
                            boolMapping = True
                            strSourceTableFieldMapping = strTargetFieldtableName
                        End If

                        ' Eintrag, ein Insert Into pro Datensatz
                        Do

                            ' The fields are addressed by the counter i rather than through fld.
                            ' Each field raises i by one, so .Fields(i) before the increment and
                            ' .Fields(i - 1) after it are the same field, and after the increment
                            ' TypeAccess(i) is its one-based type code.
                            For Each fld In .Fields

                                If CBool(boolComma) = True Then
                                    ' Each name taken from the target list is marked by replacing
                                    ' it with XXX in strSourceTableFieldMapping. The scan passes the
                                    ' pieces that contain XXX and stops at the first that does not,
                                    ' and i ends as the number of pieces taken minus one. Replace
                                    ' marks every occurrence, so a name that is part of a longer
                                    ' one marks that one too.
                                    ' boolComma drops to False with the last piece, which ends the
                                    ' outer Do.
                                    strArray = strSourceTableFieldMapping
                                    strArray_full = strSourceTableFieldMapping
                                    i = -1
                                    ' Worked example with the target list x,y. First pass: the
                                    ' list has no XXX but still equals strTargetFieldtableName, so
                                    ' the loop runs once, takes x, sets i to 0 and leaves XXX,y.
                                    ' Second pass: XXX is skipped, y is taken, i becomes 1 and
                                    ' boolComma turns False. Source field 0 thus goes to column x
                                    ' and field 1 to column y.
                                    Do Until InStr(strArray, "XXX") = 0 And Not strArray_full = strTargetFieldtableName
                                        If InStr(strArray_full, ",") > 0 Then
                                            strArray = Left(strArray_full, InStr(strArray_full, ",") - 1)
                                            strArray_full = Mid(strArray_full, InStr(strArray_full, ",") + 1)
                                        Else
                                            strArray = strArray_full
                                            strArray_full = String.Empty
                                            boolComma = False
                                        End If
                                        i = i + 1
                                        strSourceTableFieldMapping = Replace(strSourceTableFieldMapping, strArray, "XXX")
                                    Loop
                                End If

                                Try
                                    ' A NULL source value leaves value0 empty and skips the type
                                    ' handling below, so it is written as empty text whatever the
                                    ' column type, quoted as '' when the field opens its own
                                    ' value.
                                    If IsDBNull(.Fields(i).Value) Then
                                        value0 = ""
                                        i = i + 1
                                    Else
                                        ' A long binary field is not carried over: value0 receives
                                        ' the number 0, held as the text 0.
                                        If .Fields(i).Type = ADODB.DataTypeEnum.adLongVarBinary Then
                                            value0 = 0
                                        Else
                                            strTemp = .Fields(i).Value
                                            ' NonNull turns the field value into text; the
                                            ' delimiter handling below runs only on non-empty
                                            ' text.
                                            value0 = NonNull(strTemp)

                                            ' ersetzen von Begrenzern
                                            If value0 <> "" Then
                                                ' Quotes are doubled so that no value can end its
                                                ' literal early. Commas become points in numbers
                                                ' only, whose text may carry a decimal comma.
                                                value0 = Replace(value0, "'", "''")
                                                ' Chr(18) becomes a space and NUL characters are
                                                ' dropped before the value is placed in the literal.
                                                value0 = Replace(value0, Chr(18), " ")
                                                value0 = Replace(value0, vbNullChar, "")
                                                If Not TypeOf strTemp Is String Then value0 = Replace(value0, ",", ".")
                                            End If
                                        End If

                                        i = i + 1
                                        ' The column keeps its own type: a value taken as a date below is converted as one.
                                        Dim TypeOfColumn As String = TypeAccess(i)

                                        ' wenn gewünscht, werden TEXT-basierte Felder, die ein gültiges Datum enthalten, 
                                        ' als TIMESTAMP behandelt
                                        If glbSUBS.ChangeTimestamp2TextColumnFormat = True And
                                            Not (TypeAccess(i) = 121) And
                                            Not (TypeAccess(i) = 122) And
                                            Not (TypeAccess(i) = 123) And
                                            Not (TypeAccess(i) = 124) And
                                            Not (TypeAccess(i) = 7) And
                                            Not (TypeAccess(i) = 135) Then
                                            ' A match rewrites TypeAccess(i) to 122 for this value
                                            ' only, which is converted as a timestamp.
                                            ' TryParse follows the current culture; with a
                                            ' day.month culture even a short number such as 1.5
                                            ' may count as a date. Since commas were turned into
                                            ' points above, 1,5 is affected too.
                                            Dim datTestDatumWert As Date
                                            If Date.TryParse(value0, datTestDatumWert) Then
                                                TypeAccess(i) = 122
                                                StoreDebugInfo("SUB:  CopyTableData_Oracle - Valid date: ", value0)
                                            Else
                                                StoreDebugInfo("SUB:  CopyTableData_Oracle - Invalid date: ", value0)
                                            End If
                                        End If
                                        ' ConvDateFromSource2Targetformat runs for every non-NULL
                                        ' value, with the type code passed as Double and the
                                        ' culture and format pairs from DetermineDateTimeFormat; a
                                        ' value taken as a date above is passed with code 122.
                                        value0 = ConvDateFromSource2Targetformat(value0, CDbl(TypeAccess(i)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                                        '###################################
                                        ' check for DATE fields to remove garbage
                                        '###################################
                                        If Len(value0) > 0 And InStr(value0, " ") = 0 Then
                                            If TypeAccess(i) = 7 Or TypeAccess(i) = 121 Then
                                                value0 = Replace(value0, "/", ".")
                                                value0 = DateRemoveGarbage(value0)
                                                value0 = Format(CDate(value0), dtFmt_7_121)
                                            ElseIf TypeAccess(i) = 122 Or TypeAccess(i) = 135 Then
                                                value0 = Replace(value0, "/", ".")
                                                value0 = DateRemoveGarbage(value0)
                                                value0 = Format(CDate(value0), dtFmt_122_135)
                                            ElseIf TypeAccess(i) = 123 Then
                                                value0 = Replace(value0, "/", ".")
                                                value0 = DateRemoveGarbage(value0)
                                                value0 = Format(CDate(value0), dtFmt_123)
                                            ElseIf TypeAccess(i) = 124 Then
                                                value0 = Replace(value0, "/", ".")
                                                value0 = DateRemoveGarbage(value0)
                                                value0 = Format(CDate(value0), dtFmt_7_121)
                                            ElseIf TypeAccess(i) = 125 Then
                                                value0 = Replace(value0, "/", ".")
                                                value0 = DateRemoveGarbage(value0)
                                                value0 = Format(CDate(value0), dtFmt_125)
                                            End If
                                            ' Codes 5 and 131 get their decimal point back as a
                                            ' comma: a non-string value 1,5 became 1.5 at the
                                            ' quote step and is 1,5 again here. A value containing
                                            ' a space skips this as well.
                                            If TypeAccess(i) = 5 Or TypeAccess(i) = 131 Then
                                                value0 = Replace(value0, ".", ",")
                                            End If
                                            ' #################################
                                            ' Fehlerbehebung 64bit, das nicht to boolean casted
                                            ' mit True/FALSE umgehen
                                            If value0 = "True" Then
                                                value0 = "1"
                                            ElseIf value0 = "False" Then
                                                value0 = "0"
                                            End If
                                            ' ################################
                                        End If
                                        TypeAccess(i) = TypeOfColumn

                                    End If
                                    ' The search runs only while cmbMappingName shows something
                                    ' other than the localized Expression7 text; otherwise
                                    ' boolMapping keeps its earlier value. Entries are matched by
                                    ' substring of the current field's name, the first match sets
                                    ' boolMapping and stops, every non-matching entry sets it
                                    ' False, and an empty slot 1 ends the search at once, leaving
                                    ' boolMapping as it was.
                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", DBLanguage.CultureInfo)
                                    If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then
                                        '  nur aktive Feldnamen (Selected), die in der Quelle vorkommen werden kopiert
                                        For intMappingIndex As Short = 1 To UBound(ArrayQuelltabelle, 1)
                                            If ArrayQuelltabelle(intMappingIndex) = String.Empty Then Exit For
                                            If InStr(ArrayQuelltabelle(intMappingIndex), rsAccess.Fields(i - 1).Name) > 0 Then
                                                boolMapping = True
                                                If InStr(ArrayQuelltabelle(intMappingIndex), ",") > 0 Then
                                                    Dim iArrayQuelltabelle As String = ArrayQuelltabelle(intMappingIndex)
                                                    ' A multi-column entry is counted once, when the
                                                    ' first field matching it comes in: a,b,c gives 3.
                                                    ' Each later field matching an entry with a comma
                                                    ' lowers the count by one, to 2 and then 1.
                                                    If shortMultiplemapping = 0 Then
                                                        Do While InStr(iArrayQuelltabelle, ",") <> 0
                                                            iArrayQuelltabelle = Mid(iArrayQuelltabelle, InStr(iArrayQuelltabelle, ",") + 1)
                                                            shortMultiplemapping = shortMultiplemapping + 1
                                                            If InStr(iArrayQuelltabelle, ",") = 0 Then
                                                                shortMultiplemapping = shortMultiplemapping + 1
                                                            End If
                                                        Loop
                                                    Else
                                                        shortMultiplemapping = shortMultiplemapping - 1
                                                    End If
                                                    boolMultipleMapping = True
                                                Else
                                                    boolMultipleMapping = False
                                                End If
                                                Exit For
                                            Else
                                                boolMapping = False
                                            End If
                                        Next
                                    End If
                                    ' das eigentliche Mapping
                                    If boolMapping = True Then
                                        ' Worked example for the entry a,b: field a sets the count
                                        ' to 2, adds its column name and opens the value as 'va
                                        ' without closing it; field b lowers the count to 1,
                                        ' appends a space and vb, and the closing step then adds a
                                        ' quote and comma and resets the count. Two source fields
                                        ' thus fill one destination column with 'va vb'.
                                        If boolMultipleMapping = False Or (shortMultiplemapping > 1 And boolMultipleMapping = True) Then
                                            ' In mapping mode strArray holds the target name taken
                                            ' by the scan; outside it strArray stays empty and the
                                            ' source field's own name is used.
                                            If strArray <> "" Then
                                                strSQLFields = strSQLFields & OracleName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, strArray)
                                            Else
                                                strSQLFields = strSQLFields & OracleName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, rsAccess.Fields(i - 1).Name)
                                            End If

                                            ' A code 11 value that is not NULL is written bare, as
                                            ' 1 or 0; every other case opens a quoted literal, the
                                            ' date branch giving the same text as the general one,
                                            ' and an empty value leaves only the opening quote.
                                            If TypeAccess(i) = 11 And Not IsDBNull(.Fields(i - 1).Value) Then
                                                strSQLValues = strSQLValues & value0.Trim
                                            ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                                If value0.Trim.Length > 0 Then
                                                    strSQLValues = strSQLValues & "'" & value0.Trim
                                                Else
                                                    strSQLValues = strSQLValues & "'"
                                                End If
                                            Else
                                                strSQLValues = strSQLValues & "'" & value0.Trim
                                            End If
                                        ElseIf shortMultiplemapping > 0 And boolMultipleMapping = True Then
                                            If TypeAccess(i) = 11 Then
                                                strSQLValues = strSQLValues & value0.Trim
                                            ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                                If value0.Trim.Length > 0 Then
                                                    strSQLValues = strSQLValues & " " & value0.Trim
                                                Else
                                                    strSQLValues = strSQLValues & " "
                                                End If
                                            Else
                                                strSQLValues = strSQLValues & " " & value0.Trim
                                            End If
                                        End If
                                        ' MAPPING vs NoMapping: Insert only mapping fields: If "TRUE" then mapping is needed
                                        If shortMultiplemapping = 0 Or (shortMultiplemapping <= 1 And boolMultipleMapping = True) Then
                                            ' The value is closed here unless a multi-column entry
                                            ' still expects more fields; the count is set back to
                                            ' 0 so the next entry is counted afresh.
                                            shortMultiplemapping = 0
                                            ' i equals the field count only at the last source
                                            ' field, which closes the name list with a parenthesis
                                            ' and the value list with a parenthesis or a quote and
                                            ' parenthesis. Any other field, and a last field that
                                            ' is not mapped, leaves a trailing comma that the step
                                            ' after the loop turns into the closing parenthesis.
                                            If i = .Fields.Count Then
                                                If Right(strSQLFields, 1) = "`" Then strSQLFields = Mid(strSQLFields, 1, strSQLFields.Length - 1)
                                                strSQLFields = strSQLFields & ")"
                                                If TypeAccess(i) = 11 And Not IsDBNull(.Fields(i - 1).Value) Then
                                                    strSQLValues = strSQLValues & ")"
                                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                                    If value0.Trim.Length > 0 Then
                                                        strSQLValues = strSQLValues & "')"
                                                    Else
                                                        strSQLValues = strSQLValues & "')"
                                                    End If
                                                Else
                                                    strSQLValues = strSQLValues & "')"
                                                End If
                                            Else
                                                If Right(strSQLFields, 1) = "`" Then strSQLFields = Mid(strSQLFields, 1, strSQLFields.Length - 1)
                                                strSQLFields = strSQLFields & ","
                                                If TypeAccess(i) = 11 And Not IsDBNull(.Fields(i - 1).Value) Then
                                                    ' SQLaddString appends the separator; every call
                                                    ' here passes a non-empty fragment.
                                                    strSQLValues = SQLaddString(strSQLValues, ",")
                                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                                    If value0.Trim.Length > 0 Then
                                                        strSQLValues = SQLaddString(strSQLValues, "',")
                                                    Else
                                                        strSQLValues = SQLaddString(strSQLValues, "',")
                                                    End If
                                                Else
                                                    strSQLValues = SQLaddString(strSQLValues, "',")
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' #########################################

                                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message47", DBLanguage.CultureInfo)
                                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "   " & i & glbSUBS.msg & vbCrLf

                                    ' In mapping mode only one field is handled per pass: Exit For
                                    ' returns to the outer Do, whose next scan picks the following
                                    ' target name and resets i to its position.
                                    If Not strSourceFieldtableName = strTargetFieldtableName And Not strTargetFieldtableName = "" Then
                                        Exit For
                                    End If

                                Catch ex As Exception
                                    ' Any error while building a field ends the copy of the
                                    ' table with its message; the row's INSERT, built only in
                                    ' part, is not sent.
                                    Throw
                                End Try
                            Next

                        Loop Until boolComma = False
                        ' SQL-String OK! is written for every row before the statement is sent,
                        ' whatever its outcome.
                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message48", DBLanguage.CultureInfo)
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & "SQL-String OK!" & vbCrLf & glbSUBS.msg & vbCrLf

                        ' A last field left out of the mapping leaves both lists open after a comma.
                        If Right(strSQLFields, 1) = "," Then strSQLFields = Left(strSQLFields, strSQLFields.Length - 1) & ")"
                        If Right(strSQLValues, 1) = "," Then strSQLValues = Left(strSQLValues, strSQLValues.Length - 1) & ")"
                        ' With both fields mapped and their text left unchanged by the
                        ' conversions, a code 11 field a holding True and a text field b holding x
                        ' give Insert into S."T" ("a","b") values (1,'x'); after a is closed with
                        ' a comma and b, the last field, with a quote and parenthesis.
                        strSQL = strSQL & strSQLFields & strSQLValues & ";"
                        System.Diagnostics.Debug.WriteLine(strSQL)

                        If glbSUBS.SimulateConversion = False Then

                            StoreDebugInfo("SUB:  CreateDB_Oracle - SQL: ", strSQL)

                            ' Every row is sent as a statement of its own. A failing INSERT throws
                            ' to the Catch at the end, which stops the copy; the rows sent before
                            ' it are not rolled back here.
                            rsOracle = cnn2.Execute(CommandText:=strSQL)

                        Else

                            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)

                            StoreDebugInfo("SUB:  CreateDB_Oracle - Message   : ", glbSUBS.msg & strSQL)

                        End If

                        If glbSUBS.StopProcessing Then
                            Exit Sub
                        End If

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", DBLanguage.CultureInfo)
                        frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf

                        ' The cursor moves on before the counters are updated; the status bar then
                        ' shows the number of the next row.
                        .MoveNext()

                        numrecords = numrecords + 1

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message50", DBLanguage.CultureInfo)
                        frmDBConverter.StatusBar1.Panels(2).Text = numrecords & " " & glbSUBS.msg
                        Application.DoEvents()

                        ' Without a license check, numrecords reaches 2 after the first row and
                        ' the loop ends there.
                        If glbSUBS.LicCheck = False And numrecords = 2 Then
                            Exit Do
                        End If

                    Loop Until rsAccess.EOF
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message49", DBLanguage.CultureInfo)
                    frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & vbCrLf & "Total : " & (numrecords - 1) & " record copied." & vbCrLf

                End With

            End If

            ' Runs on the source connection cnn after the row loop, once every row was copied (not
            ' when the license limit stopped the copy after the first row), and when the source table
            ' had no rows. The table is named as the source's own SELECT names it, with its schema.
            If frmDBConverter.optDataDelete.Checked And rsAccess.EOF Then
                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message39", DBLanguage.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & "-------------" & vbCrLf
                strSQL = Replace(retrieveDataFromSourceTable("*", glbSUBS.SchemaNameSource, frmDBConverter.cmbSrcDBtype.Text, frmDBConverter.cmbAccessTables.Text), "Select * from", "Delete from")

                If glbSUBS.SimulateConversion = False Then

                    StoreDebugInfo("SUB:  CopyTableData_Oracle - SQL: ", strSQL)

                    ' The delete runs on the source connection cnn, like the SELECT it is derived
                    ' from.
                    rsAccess = cnn.Execute(CommandText:=strSQL)

                Else

                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)

                    StoreDebugInfo("SUB:  CopyTableData_Oracle - Message   : ", glbSUBS.msg & strSQL)

                End If

                If glbSUBS.StopProcessing Then
                    Exit Sub
                End If

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message40", DBLanguage.CultureInfo)
                frmDBConverter.txtStatus.Text = frmDBConverter.txtStatus.Text & glbSUBS.msg & vbCrLf & "-------------" & vbCrLf
            End If

        Catch ex As Exception
            ' Any error in the copy, including a field error rethrown from the inner Catch, is
            ' logged here and shown if boxes are enabled; SimulateConversionSuccess is cleared and
            ' the routine returns without the delete step.
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", DBLanguage.CultureInfo) ' Copy table failed
            StoreDebugInfo("SUB:  CopyTableData_Oracle - Message   : ", glbSUBS.msg)
            StoreDebugInfo("SUB:  CopyTableData_Oracle - Message   : ", ex.Message)
            If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & ex.Message, MsgBoxStyle.Critical, Nothing)
            glbSUBS.SimulateConversionSuccess = False
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Appends SqlFragm to SqlString and returns the result. When the fragment adds nothing the
    ''' result equals the input and Debugger.Break is triggered; the calls in this module always
    ''' pass a comma or a quote followed by a comma.
    ''' </summary>
    Private Function SQLaddString(ByVal SqlString As String, ByVal SqlFragm As String) As String
        Dim sqlsavestring As String = SqlString
        SqlString = SqlString & SqlFragm
        If sqlsavestring = SqlString Then
            Application.DoEvents()
            System.Diagnostics.Debugger.Break()
        End If
        Return SqlString
    End Function
    ''' <summary>
    ''' Maps a numeric type code to the column type text used in CREATE TABLE. Codes 1, 200 and 202
    ''' take their length from TypeAccessLength at the one-based TypeAccessIndex, so code 202 with a
    ''' stored length of 50 gives VARCHAR(50); every code not listed, such as 0, falls to CLOB.
    ''' iTypeAccess is ByRef but not changed.
    ''' </summary>
    Private Function OracleType(ByRef iTypeAccess As Short, ByVal TypeAccessIndex As Short) As String
        Dim strOracleType As String

        ' determine Type of field
        Select Case iTypeAccess
            Case 900
                strOracleType = "INT"
            Case 17
                strOracleType = "CHAR(255)"
            Case 1
                strOracleType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 2
                strOracleType = "SMALLINT"
            Case 3
                strOracleType = "INT"
            Case 4
                strOracleType = "FLOAT"
            Case 5
                strOracleType = "FLOAT(126)"
            Case 8
                strOracleType = "LONG"
            Case 72
                strOracleType = "CHAR(38)"
            Case 131
                strOracleType = "FLOAT(126)"
            Case 202
                strOracleType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 203
                strOracleType = "CLOB"
            Case 7
                strOracleType = "TIMESTAMP"
            Case 6
                strOracleType = "VARCHAR(255)"
            Case 11
                strOracleType = "NUMBER(1,0)"
            Case 200
                strOracleType = "VARCHAR(" & TypeAccessLength(TypeAccessIndex) & ")"
            Case 205
                strOracleType = "CLOB"
            Case 112
                strOracleType = "CLOB"
            Case 121
                strOracleType = "DATE"
            Case 122
                strOracleType = "TIMESTAMP"
            Case 123
                strOracleType = "CHAR(50)"
            Case 124
                strOracleType = "TIMESTAMP"
            Case 125
                strOracleType = "CHAR(50)"
            Case 135
                strOracleType = "TIMESTAMP"
            Case Else
                strOracleType = "CLOB"
        End Select

        Return strOracleType

    End Function
    ''' <summary>
    ''' Returns NOT NULL when the TypeAccessNullable entry for NumOfEl converts to True and default
    ''' NULL otherwise; the chosen text is shown in an information box before it is returned.
    ''' </summary>
    Private Function FindNullable(ByRef NumOfEl As Short) As String
        Dim nullify As Object
        If CBool(TypeAccessNullable(NumOfEl)) Then
            nullify = "NOT NULL"
        Else
            nullify = "default NULL"
        End If
        MsgBox(nullify, MsgBoxStyle.Information, Nothing)
        Return nullify
    End Function
    ''' <summary>
    ''' Turns a table or column name into a quoted identifier. With AllowSpaces False spaces become
    ''' underscores; with AllowSpecialChars False so do - ( ) : and ;. A name that ReservedWords
    ''' reports as False gets _c appended, a single leading and trailing quote is removed, and the
    ''' result is wrapped in double quotes. Examples: Order Date(x) gives "Order_Date_x_" and date
    ''' gives "date_c"; an already cleaned and quoted name comes back unchanged.
    ''' </summary>
    Private Function OracleName(ByVal AllowSpecialChars As Boolean, ByVal AllowSpaces As Boolean, ByVal tmp As Object) As Object
        'replace special chars with underscoores 95

        If AllowSpaces = False Then tmp = Replace(tmp, Chr(32), "_")
        If AllowSpecialChars = False Then
            tmp = Replace(tmp, "-", "_")
            tmp = Replace(tmp, "(", "_")
            tmp = Replace(tmp, ")", "_")
            tmp = Replace(tmp, ":", "_")
            tmp = Replace(tmp, ";", "_")
        End If

        ' The reserved-word test runs on the cleaned name but before the quotes are stripped, so a
        ' quoted reserved word such as "date" keeps its form.
        If ReservedWords(tmp) = False Then
            tmp = tmp & "_c"
        End If

        If Left(tmp, 1) = """" Then
            tmp = Mid(tmp, 2)
        End If
        If Right(tmp, 1) = """" Then
            tmp = Mid(tmp, 1, tmp.length - 1)
        End If

        tmp = """" & tmp & """"
        OracleName = tmp
    End Function
    ''' <summary>
    ''' Returns False when the lower-cased text is one of the listed words and True for everything
    ''' else; OracleName appends _c on False. Since the test sees the cleaned name, not null only
    ''' matches when spaces are allowed, otherwise it has already become not_null.
    ''' </summary>
    Private Function ReservedWords(ByRef strTemp) As Boolean
        ReservedWords = True
        Select Case LCase(strTemp)
            Case "int"
                ReservedWords = False
            Case "bigint"
                ReservedWords = False
            Case "update"
                ReservedWords = False
            Case "null"
                ReservedWords = False
            Case "not null"
                ReservedWords = False
            Case "set"
                ReservedWords = False
            Case "select"
                ReservedWords = False
            Case "float"
                ReservedWords = False
            Case "double"
                ReservedWords = False
            Case "date"
                ReservedWords = False
            Case "datetime"
                ReservedWords = False
            Case "default"
                ReservedWords = False
        End Select
    End Function

    ''' <summary>
    ''' Runs CREATE DATABASE with the given name on cnn2, then reconnects the destination to it. A
    ''' blank or whitespace-only name returns False without any statement or reconnect. In
    ''' simulation the statement is only logged and the connection stays as it is.
    ''' </summary>
    Public Function CreateDB_Oracle(ByVal NewDBOracleName As String) As Boolean

        Dim DBLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim rso As ADODB.Recordset = Nothing
        Dim strSQL As String

        Try
            ' A usable name is placed after CREATE DATABASE exactly as given, without OracleName
            ' and without quotes.
            If Trim(NewDBOracleName) <> "" Then
                strSQL = "CREATE DATABASE " & NewDBOracleName
                Try
                    If glbSUBS.SimulateConversion = False Then

                        StoreDebugInfo("SUB:  CreateDB_Oracle - SQL: ", strSQL)

                        rso = cnn2.Execute(CommandText:=strSQL)

                        ' A statement without rows gives back a closed recordset.
                        If rso.State <> ADODB.ObjectStateEnum.adStateClosed Then rso.Close()

                    Else

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)

                        StoreDebugInfo("SUB:  CreateDB_Oracle - Message   : ", glbSUBS.msg & strSQL)

                    End If

                    ' A stop request leaves before CreateDB_Oracle is set to True, so the function
                    ' returns False.
                    If glbSUBS.StopProcessing Then
                        Exit Function
                    End If

                    CreateDB_Oracle = True
                    ' In simulation the function returns True here, before the reconnect.
                    If glbSUBS.SimulateConversion Then Exit Function
                Catch ex As Exception
                    CreateDB_Oracle = False
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message37", DBLanguage.CultureInfo) '="Datenbank ( ) erzeugen schlug fehl!"
                    ' The failure is logged with Message37, a reference text and the complete
                    ' CREATE DATABASE syntax template, followed by the exception text; the same
                    ' details appear in the box when ShowErrorMsgboxes is set, and the function
                    ' returns False without reconnecting.
                    StoreDebugInfo("Function:  CreateDB_Oracle - Message   : ", glbSUBS.msg, "https://docs-oracle-com.translate.goog/en/database/oracle/oracle-database/19/sqlrf/CREATE-DATABASE.html?_x_tr_sl=en&_x_tr_tl=de&_x_tr_hl=de&_x_tr_pto=sge#:~:text=To%20create%20a%20database%2C%20you,be%20in%20STARTUP%20NOMOUNT%20mode.&text=Specify%20the%20name%20of%20the,of%20the%20DB_NAME%20initialization%20parameter.", "Syntax: CREATE DATABASE <Datenbankname> USER SYS IDENTIFIED BY <Passwort> USER SYSTEM IDENTIFIED BY <Passwort> DATAFILE '<Pfad_zur_Datenfile>' SIZE <Größe> LOGFILE '<Pfad_zum_Logfile>' SIZE <Größe>;")
                    StoreDebugInfo("Function:  CreateDB_Oracle - Message   : ", ex.Message)
                    If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & vbCrLf & "https://docs-oracle-com.translate.goog/en/database/oracle/oracle-database/19/sqlrf/CREATE-DATABASE.html?_x_tr_sl=en&_x_tr_tl=de&_x_tr_hl=de&_x_tr_pto=sge#:~:text=To%20create%20a%20database%2C%20you,be%20in%20STARTUP%20NOMOUNT%20mode.&text=Specify%20the%20name%20of%20the,of%20the%20DB_NAME%20initialization%20parameter." & vbCrLf & "CREATE DATABASE <Datenbankname> USER SYS IDENTIFIED BY <Passwort> USER SYSTEM IDENTIFIED BY <Passwort> DATAFILE '<Pfad_zur_Datenfile>' SIZE <Größe> LOGFILE '<Pfad_zum_Logfile>' SIZE <Größe>;" & vbCrLf & " Beschreibung: " & ex.Message, MsgBoxStyle.Critical, Nothing)
                    Exit Function
                End Try

                ' Disconnect and reconnect follow a CREATE DATABASE that succeeded; a failure, a
                ' stop request or a simulation skips them. Type, DSN and password are saved
                ' first and written back after the disconnect, so the reconnect gets the same
                ' values whatever the disconnect handler does to these fields.
                Dim DestDBtype As String = frmDBConverter.cmbDestDBtype.Text
                Dim DestDSNtext As String = frmDBConverter.cmbDestDSN.Text
                Dim DestDBPasswd As String = frmDBConverter.txtPasswordDestination.Text
                ' new: disconnect from destination
                frmDBConverter.cmdDisconnectDestDB_Click(frmDBConverter.cmdDisconnectDestDB, New System.EventArgs())
                frmDBConverter.cmbDestDBtype.Text = DestDBtype
                frmDBConverter.cmbDestDSN.Text = DestDSNtext
                frmDBConverter.txtPasswordDestination.Text = DestDBPasswd

                ' txtDestDBName receives the new name right before the connect handler is called
                ' with the form's own button as sender.
                frmDBConverter.txtDestDBName.Text = NewDBOracleName
                frmDBConverter.cmdConnectDestDB_Click(frmDBConverter.cmdConnectDestDB, New System.EventArgs)

            Else
                CreateDB_Oracle = False
            End If
        Catch ex As Exception
            CreateDB_Oracle = False
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", DBLanguage.CultureInfo)
            StoreDebugInfo("Function:  CreateDB_Oracle - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CreateDB_Oracle - Message   : ", ex.Message)
            If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & ex.Message, MsgBoxStyle.Critical, Nothing)
            glbSUBS.SimulateConversionSuccess = False
            Exit Function
        Finally
            ' The Finally block also runs on each Exit Function path and closes rso only if a
            ' recordset was returned and is still open.
            If IsNothing(rso) = False AndAlso rso.State <> ADODB.ObjectStateEnum.adStateClosed Then rso.Close()
        End Try

    End Function

    ''' <summary>
    ''' Copies every table listed in cmbAccessTables in order: each is selected, its destination
    ''' table created with CreateTable_Oracle and, only when that returns True, its rows copied with
    ''' CopyTableData_Oracle, after which both data grids are cleared. A table whose creation fails
    ''' is skipped and the loop goes on with the next.
    ''' </summary>
    Public Sub CopyTables_Oracle()

        Dim DBLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Try
            Dim ntables As Short
            Dim i As Short
            With frmDBConverter
                ' The loop bound is fixed when the For starts, so the count is read again on every
                ' pass; if the list has shrunk meanwhile the loop stops, and tables added later
                ' are not reached.
                ntables = .cmbAccessTables.Items.Count - 1
                For i = 0 To ntables
                    ntables = .cmbAccessTables.Items.Count - 1
                    If i > ntables Then
                        Exit For
                    End If
                    ' Without a license check only the first table is processed.
                    If glbSUBS.LicCheck = False And i = 1 Then
                        Exit For
                    End If
                    ' Selecting the index makes cmbAccessTables.Text the table name that
                    ' CreateTable_Oracle and CopyTableData_Oracle read.
                    .cmbAccessTables.SelectedIndex = i
                    If CreateTable_Oracle() Then
                        CopyTableData_Oracle()
                        ClearDataGrid(.gridData)                         ' Das ist ein Versuch die Datagrid zu löschen
                        ClearDataGrid(.gridDataMySQL)
                        Application.DoEvents()
                    End If
                Next
            End With

        Catch ex As Exception
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", DBLanguage.CultureInfo)
            StoreDebugInfo("SUB:  CopyTables_Oracle - Message   : ", glbSUBS.msg)
            StoreDebugInfo("SUB:  CopyTables_Oracle - Message   : ", ex.Message)
            If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & ex.Message, MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the row at gridData.CurrentRowIndex of the DataTable behind gridData into the
    ''' destination table with one INSERT on cnn2. Values, dates and the field mapping are handled
    ''' as in CopyTableData_Oracle, but the values come from the grid's cells and every column is
    ''' visited in one pass. Returns True after the statement has run or been logged, False on any
    ''' error or stop request.
    ''' </summary>
    Public Function CopyRow_Oracle() As Boolean


        Dim DBLanguage As Object = CType(frmDBConverter.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)


        Dim strSQL As String
        Dim strSQLFields As String
        Dim strSQLValues As String
        Dim i As Integer
        Dim rsAccess As ADODB.Recordset
        Dim rsOracle As ADODB.Recordset

        Dim value0 As Object

        Dim dt As DataTable
        Dim dRow As DataRow
        Dim dColumn As DataColumn
        Dim dtFmt_7_121 As String = String.Empty
        Dim dtFmt_122_135 As String = String.Empty
        Dim dtFmt_123 As String = String.Empty
        Dim dtFmt_125 As String = String.Empty
        Dim sourceCulture As String = String.Empty
        Dim sourceDTfmt As String = String.Empty
        Dim strSourceDBTypeName As String = String.Empty
        Dim targetCulture As String = String.Empty
        Dim targetDTfmt As String = String.Empty
        Dim strDestinationDBTypeName As String = String.Empty
        Dim boolComma As Object = False
        Dim strSourceTableFieldMapping As String = String.Empty
        Dim strArray As String = String.Empty
        Dim strArray_full As String = String.Empty

        Try
            strSourceDBTypeName = frmDBConverter.cmbSrcDBtype.Text
            strDestinationDBTypeName = frmDBConverter.cmbDestDBtype.Text
            If frmDBConverter.cmbSrcDBtype.Text = "MS Access" Then
                strSourceDBTypeName = "Access"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS Access" Then
                strDestinationDBTypeName = "Access"
            ElseIf frmDBConverter.cmbSrcDBtype.Text = "MS SQL Server" Then
                strSourceDBTypeName = "SQLServer"
            ElseIf frmDBConverter.cmbDestDBtype.Text = "MS SQL Server" Then
                strDestinationDBTypeName = "SQLServer"
            End If
            DetermineDateTimeFormat("DateTimeFormat_" & strSourceDBTypeName, "DateTimeFormat_" & strDestinationDBTypeName, dtFmt_7_121, dtFmt_122_135, dtFmt_123, dtFmt_125, sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)

            i = 0
            strSQLFields = " ("
            strSQLValues = " values ("
            With frmDBConverter
                Dim boolMapping As Boolean = False
                Dim boolMultipleMapping As Boolean = False
                Dim shortMultiplemapping As Short = 0
                Dim ArrayQuelltabelle(MaxNoOfAttr) As String
                Dim ArrayZieltabelle(MaxNoOfAttr) As String
                Dim strSourceFieldtableName As String = String.Empty
                Dim strTargetFieldtableName As String = String.Empty
                InitMappingVariables(ArrayQuelltabelle, ArrayZieltabelle, strSourceFieldtableName, strTargetFieldtableName, frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text, boolMapping)
                ' Unlike CopyTableData_Oracle, the destination name ignores
                ' txtNewTableDestination: it is the selected source table, or cmbMySQLTables when
                ' a target field list exists. The module-wide TableOracleName is overwritten with
                ' the quoted result.
                TableOracleName = OracleName(frmDBConverter.chkAllowSpecialChars.Checked, frmDBConverter.chkAllowSpaces.Checked, If(strTargetFieldtableName = "", frmDBConverter.cmbAccessTables.Text, frmDBConverter.cmbMySQLTables.Text))
                strSQL = "Insert into " & glbSUBS.SchemaNameDestination & "." & TableOracleName

                ' A DataSource of another type makes the CType throw, and the function returns
                ' False through its Catch.
                dt = CType(.gridData.DataSource, DataTable)
                If Not strSourceFieldtableName = strTargetFieldtableName And Not strTargetFieldtableName = "" Then
                    boolComma = True
                    boolMapping = True
                    strSourceTableFieldMapping = strTargetFieldtableName
                End If

                For i2 = 0 To dt.Columns.Count - 1
                    ' The current row is fetched again for every column; all values come from that
                    ' one row.
                    dRow = dt.Rows(.gridData.CurrentRowIndex)
                    dColumn = dt.Columns(i2)
                    ' ToString turns a DBNull cell into an empty string, so the IsDBNull test below
                    ' looks at the cell itself.
                    value0 = dRow(dColumn, DataRowVersion.Current).ToString
                    If CBool(boolComma) = True Then
                        strArray = strSourceTableFieldMapping
                        strArray_full = strSourceTableFieldMapping
                        i = -1
                        ' The same name scan as in CopyTableData_Oracle, repeated at the start of
                        ' each column while boolComma is True; the For visits all columns in one
                        ' pass, without the Exit For the table copy uses.
                        Do Until InStr(strArray, "XXX") = 0 And Not strArray_full = strTargetFieldtableName
                            If InStr(strArray_full, ",") > 0 Then
                                strArray = Left(strArray_full, InStr(strArray_full, ",") - 1)
                                strArray_full = Mid(strArray_full, InStr(strArray_full, ",") + 1)
                            Else
                                strArray = strArray_full
                                strArray_full = String.Empty
                                boolComma = False
                            End If
                            i = i + 1
                            strSourceTableFieldMapping = Replace(strSourceTableFieldMapping, strArray, "XXX")
                        Loop
                    End If
                    ' An error in one column ends the copy of the row with its message, as
                    ' CopyTableData_Oracle ends the copy of the table.
                    Try
                        ' A DBNull cell gives empty text and skips the conversions, as in
                        ' CopyTableData_Oracle.
                        If IsDBNull(dRow(dColumn, DataRowVersion.Current)) Then
                            value0 = ""
                            i = i + 1
                        Else
                            value0 = NonNull(value0)
                            If value0 <> "" Then
                                value0 = Replace(value0, "'", "''")
                                value0 = Replace(value0, Chr(18), " ")
                                value0 = Replace(value0, vbNullChar, "")
                                ' Before the increment i is zero-based, so TypeAccess(i + 1) is
                                ' this column's type. Only the ADO types adSingle, adDouble,
                                ' adCurrency and adNumeric get their commas turned into points,
                                ' and no type turns them back later as codes 5 and 131 do in the
                                ' table copy.
                                If TypeAccess(i + 1) = ADODB.DataTypeEnum.adSingle Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adDouble Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adCurrency Or TypeAccess(i + 1) = ADODB.DataTypeEnum.adNumeric Then value0 = Replace(value0, ",", ".")
                            End If
                            i = i + 1
                            ' The column keeps its own type: a value taken as a date below is converted as one.
                            Dim TypeOfColumn As String = TypeAccess(i)
                            Dim datTestDatumWert As Date
                            If glbSUBS.ChangeTimestamp2TextColumnFormat = True And
                                Not (TypeAccess(i) = 121) And
                                Not (TypeAccess(i) = 122) And
                                Not (TypeAccess(i) = 123) And
                                Not (TypeAccess(i) = 124) And
                                Not (TypeAccess(i) = 7) And
                                Not (TypeAccess(i) = 135) Then
                                ' value0 is typed as Object here, so Convert.ToString gives
                                ' TryParse its text; the culture rules noted in
                                ' CopyTableData_Oracle apply.
                                If Date.TryParse(Convert.ToString(value0), datTestDatumWert) Then
                                    TypeAccess(i) = 122
                                    StoreDebugInfo("SUB:  CopyRowData_Oracle - Valid date: ", value0)
                                Else
                                    StoreDebugInfo("SUB:  CopyRowData_Oracle - Invalid date: ", value0)
                                End If
                            End If
                            ' From here the date handling matches CopyTableData_Oracle, with the
                            ' same formats per type code and the same True/False replacement, but
                            ' without the comma restoring for codes 5 and 131.
                            value0 = ConvDateFromSource2Targetformat(value0, CDbl(TypeAccess(i)), sourceCulture, sourceDTfmt, targetCulture, targetDTfmt)
                            If Len(value0) > 0 And InStr(value0, " ") = 0 Then
                                If TypeAccess(i) = 7 Or TypeAccess(i) = 121 Then
                                    value0 = Replace(value0, "/", ".")
                                    value0 = DateRemoveGarbage(value0)
                                    value0 = Format(CDate(value0), dtFmt_7_121)
                                ElseIf TypeAccess(i) = 122 Or TypeAccess(i) = 135 Then
                                    value0 = Replace(value0, "/", ".")
                                    value0 = DateRemoveGarbage(value0)
                                    value0 = Format(CDate(value0), dtFmt_122_135)
                                ElseIf TypeAccess(i) = 123 Then
                                    value0 = Replace(value0, "/", ".")
                                    value0 = DateRemoveGarbage(value0)
                                    value0 = Format(CDate(value0), dtFmt_123)
                                ElseIf TypeAccess(i) = 124 Then
                                    value0 = Replace(value0, "/", ".")
                                    value0 = DateRemoveGarbage(value0)
                                    value0 = Format(CDate(value0), dtFmt_7_121)
                                ElseIf TypeAccess(i) = 125 Then
                                    value0 = Replace(value0, "/", ".")
                                    value0 = DateRemoveGarbage(value0)
                                    value0 = Format(CDate(value0), dtFmt_125)
                                End If
                                If value0 = "True" Then
                                    value0 = "1"
                                ElseIf value0 = "False" Then
                                    value0 = "0"
                                End If

                            End If
                            TypeAccess(i) = TypeOfColumn
                        End If

                        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Expression7", DBLanguage.CultureInfo)
                        If frmDBConverter.cmbMappingName.Text <> glbSUBS.msg Then
                            '  nur aktive Feldnamen (Selected), die in der Quelle vorkommen werden kopiert
                            For intMappingIndex As Short = 1 To UBound(ArrayQuelltabelle, 1)
                                If ArrayQuelltabelle(intMappingIndex) = String.Empty Then Exit For
                                ' A field is matched by the DataTable column name instead of the
                                ' recordset field name; the counting of multi-column entries is
                                ' the same as in the table copy.
                                If InStr(ArrayQuelltabelle(intMappingIndex), dColumn.ColumnName) > 0 Then
                                    boolMapping = True
                                    If InStr(ArrayQuelltabelle(intMappingIndex), ",") > 0 Then
                                        Dim iArrayQuelltabelle As String = ArrayQuelltabelle(intMappingIndex)
                                        If shortMultiplemapping = 0 Then
                                            Do While InStr(iArrayQuelltabelle, ",") <> 0
                                                iArrayQuelltabelle = Mid(iArrayQuelltabelle, InStr(iArrayQuelltabelle, ",") + 1)
                                                shortMultiplemapping = shortMultiplemapping + 1
                                                If InStr(iArrayQuelltabelle, ",") = 0 Then
                                                    shortMultiplemapping = shortMultiplemapping + 1
                                                End If
                                            Loop
                                        Else
                                            shortMultiplemapping = shortMultiplemapping - 1
                                        End If
                                        boolMultipleMapping = True
                                    Else
                                        boolMultipleMapping = False
                                    End If
                                    Exit For
                                Else
                                    boolMapping = False
                                End If
                            Next
                        End If
                        ' das eigentliche Mapping
                        If boolMapping = True Then
                            If boolMultipleMapping = False Or (shortMultiplemapping > 1 And boolMultipleMapping = True) Then

                                ' As in the table copy, strArray names the destination column in
                                ' mapping mode; the names go through the glbSUBS flags here, while
                                ' the table copy uses the two check boxes.
                                If strArray <> "" Then
                                    strSQLFields = strSQLFields & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, strArray)
                                Else
                                    strSQLFields = strSQLFields & OracleName(glbSUBS.AllowSpecialChars, glbSUBS.AllowSpaces, dt.Columns(i2).ColumnName)
                                End If

                                If TypeAccess(i) = 11 And Not IsDBNull(dRow(dColumn, DataRowVersion.Current)) Then
                                    strSQLValues = strSQLValues & value0.Trim
                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                    If value0.Trim.Length > 0 Then
                                        strSQLValues = strSQLValues & "'" & value0.Trim
                                    Else
                                        strSQLValues = strSQLValues & "'"
                                    End If
                                Else
                                    strSQLValues = strSQLValues & "'" & value0.Trim
                                End If
                            ElseIf shortMultiplemapping > 0 And boolMultipleMapping = True Then
                                If TypeAccess(i) = 11 Then
                                    strSQLValues = strSQLValues & value0.Trim
                                ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                    If value0.Trim.Length > 0 Then
                                        strSQLValues = strSQLValues & " " & value0.Trim
                                    Else
                                        strSQLValues = strSQLValues & " "
                                    End If
                                Else
                                    strSQLValues = strSQLValues & " " & value0.Trim
                                End If
                            End If
                            If shortMultiplemapping = 0 Or (shortMultiplemapping <= 1 And boolMultipleMapping = True) Then
                                shortMultiplemapping = 0
                                ' The lists are closed when i reaches the DataTable's column
                                ' count; otherwise each value ends with a comma that the steps
                                ' after the loop replace by the closing parenthesis.
                                If i = dt.Columns.Count Then
                                    strSQLFields = strSQLFields & ")"
                                    If TypeAccess(i) = 11 And Not IsDBNull(dRow(dColumn, DataRowVersion.Current)) Then
                                        strSQLValues = strSQLValues & ")"
                                    ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                        If value0.Trim.Length > 0 Then
                                            strSQLValues = strSQLValues & "')"
                                        Else
                                            strSQLValues = strSQLValues & "')"
                                        End If
                                    Else
                                        strSQLValues = strSQLValues & "')"
                                    End If
                                Else
                                    strSQLFields = strSQLFields & ","
                                    If TypeAccess(i) = 11 And Not IsDBNull(dRow(dColumn, DataRowVersion.Current)) Then
                                        strSQLValues = SQLaddString(strSQLValues, ",")
                                    ElseIf TypeAccess(i) = 7 Or TypeAccess(i) = 122 Then
                                        If value0.Trim.Length > 0 Then
                                            strSQLValues = SQLaddString(strSQLValues, "',")
                                        Else
                                            strSQLValues = SQLaddString(strSQLValues, "',")
                                        End If
                                    Else
                                        strSQLValues = SQLaddString(strSQLValues, "',")
                                    End If
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End With

            ' A list ending in a comma, left by a last column that was not mapped or not closed,
            ' gets its last character replaced by the closing parenthesis.
            If Right(strSQLFields, 1) = Chr(44) Then  '","
                strSQLFields = Left(strSQLFields, strSQLFields.Length - 1)
                strSQLFields = strSQLFields & ")"
            End If
            If Right(strSQLValues, 1) = Chr(44) Then  '","
                strSQLValues = Left(strSQLValues, strSQLValues.Length - 1)
                strSQLValues = strSQLValues & ")"
            End If
            strSQL = strSQL & strSQLFields & strSQLValues & ";"

            System.Diagnostics.Debug.WriteLine(strSQL)
            If glbSUBS.SimulateConversion = False Then

                StoreDebugInfo("SUB:  CopyRow_Oracle - SQL: ", strSQL)

                ' Unlike the table copy, only one statement is sent; its failure reaches the Catch
                ' below, which returns False and clears SimulateConversionSuccess.
                rsOracle = cnn2.Execute(CommandText:=strSQL)

            Else

                glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message32", DBLanguage.CultureInfo)

                StoreDebugInfo("SUB:  CopyRow_Oracle - Message   : ", glbSUBS.msg & strSQL)

            End If

            If glbSUBS.StopProcessing Then
                Exit Function
            End If

            ' True is returned only when no stop request was set after the statement.
            CopyRow_Oracle = True
            Exit Function
        Catch ex As Exception
            CopyRow_Oracle = False
            glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frmDBConverter, "Message27", DBLanguage.CultureInfo)
            StoreDebugInfo("Function:  CopyRow_Oracle - Message   : ", glbSUBS.msg)
            StoreDebugInfo("Function:  CopyRow_Oracle - Message   : ", ex.Message)
            If glbSUBS.ShowErrorMsgboxes Then MsgBox(glbSUBS.msg & ex.Message, MsgBoxStyle.Critical, Nothing)
            glbSUBS.SimulateConversionSuccess = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Replaces two placeholder times before CDate reads the value: 00:00:00 becomes today's date
    ''' as text in the current culture and 00:00:01 a fixed date one second after midnight; any
    ''' other value is returned unchanged. The callers pass only values without spaces, which these
    ''' two time texts satisfy.
    ''' </summary>
    Private Function DateRemoveGarbage(ByVal k) As Object
        If k = "00:00:00" Then
            k = CStr(Today())
        ElseIf k = "00:00:01" Then
            k = CStr(#1/1/1990 12:00:01 AM#)
        End If
        Return k
    End Function
End Module
