' Drives the attribute-mapping panel and the culture settings of the converter form. Sorting or
' reloading the attribute lists rebuilds `correlations`, a list of (source index, target index)
' pairs. Each pair is drawn as a line across `picAttributeRelations`, green when both rows sit at
' the same height and red otherwise. Timers 3 and 4 poll the lists' scroll positions so the lines
' are redrawn after scrolling. Culture names and date-time formats are derived from `CultureInfo`
' or read from and written to the INI file, either under "RestoreLastSession" or under
' "DateTimeFormat_Generic".
Imports System.Data.OleDb
Imports btAbout
Imports btINIhelper
Imports btLogging
Imports btRegistyHandler
Imports System.Globalization

Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both sort buttons share this handler, and the late-bound `sender.tag` picks the list:
    ''' "Source" means the source list, and any other tag means the target list. Turning sorting on
    ''' shows the "not sorting" icon, so the button always shows what the next click will do.
    ''' </summary>
    Private Sub btnAZsort_SourceAttribute_Click(sender As Object, e As EventArgs) Handles btnAZsort_SourceAttribute.Click, btnAZsort_TargetAttribute.Click

        If sender.tag = "Source" Then
            If Not lstSourceAttribute.Sorted Then
                lstSourceAttribute.Sorted = True
                btnAZsort_SourceAttribute.BackgroundImage = My.Resources.Resources.alphabetical_not_sorting_48
            Else
                lstSourceAttribute.Sorted = False
                btnAZsort_SourceAttribute.BackgroundImage = My.Resources.Resources.alphabetical_sorting_48
            End If
        Else
            If Not lstTargetAttribute.Sorted Then
                lstTargetAttribute.Sorted = True
                btnAZsort_TargetAttribute.BackgroundImage = My.Resources.Resources.alphabetical_not_sorting_48
            Else
                lstTargetAttribute.Sorted = False
                btnAZsort_TargetAttribute.BackgroundImage = My.Resources.Resources.alphabetical_sorting_48
            End If
        End If
        ' `correlations` stores list positions, not names, so re-sorting makes the old pairs point
        ' at different rows; rebuilding discards them.
        ReloadGraphicalAttributeRelationships()

    End Sub

    ''' <summary>
    ''' Each click flips the Tag between "ReadFromDB" and empty. Odd clicks fill the table combos
    ''' from the already loaded Access and MySQL table lists; even clicks leave only the localized
    ''' placeholder.
    ''' </summary>
    Private Sub btnReadFromDB_Click(sender As Object, e As EventArgs) Handles btnReadFromDB.Click

        Dim tmpCulture As Object
        tmpCulture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        ' An unset Tag gives a length of 0, so the first click sets it to "ReadFromDB".
        If Len(btnReadFromDB.Tag) > 0 Then
            btnReadFromDB.Tag = String.Empty
        Else
            btnReadFromDB.Tag = "ReadFromDB"
        End If
        cmbSourceTableName.Items.Clear()
        cmbTargetTableName.Items.Clear()
        lstSourceAttribute.Items.Clear()
        lstTargetAttribute.Items.Clear()
        glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Expression4", tmpCulture.CultureInfo)
        cmbSourceTableName.Items.Add(glbSUBS.msg)
        cmbTargetTableName.Items.Add(glbSUBS.msg)

        cmbSourceTableName.Text = glbSUBS.msg
        cmbTargetTableName.Text = glbSUBS.msg


        ' The placeholder was re-added above as the first entry, so the loops skip any source
        ' entry equal to it to avoid a duplicate.
        If Len(btnReadFromDB.Tag) > 0 Then

            ' abarbeiten der Tabellennamen: Access
            For Each SourceTB As Object In cmbAccessTables.Items
                ' Object-to-String comparison is done late-bound, as a string comparison of the
                ' item against the placeholder text.
                If SourceTB <> glbSUBS.msg Then
                    cmbSourceTableName.Items.Add(SourceTB)
                End If
            Next

            ' abarbeiten der Tabellennamen: MySQL
            For Each TargetTB As Object In cmbMySQLTables.Items
                If TargetTB <> glbSUBS.msg Then
                    cmbTargetTableName.Items.Add(TargetTB)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' The pi icon appears only while the mouse is over the picture box, which is otherwise blank.
    ''' </summary>
    Private Sub picPI_MouseEnter(sender As Object, e As EventArgs) Handles picPI.MouseEnter

        picPI.Image = My.Resources.Resources.Letter_Pi_20

    End Sub

    Private Sub picPI_MouseLeave(sender As Object, e As EventArgs) Handles picPI.MouseLeave

        picPI.Image = Nothing

    End Sub

    ''' <summary>
    ''' The hidden pi spot toggles whether the DSN credentials button can be reached.
    ''' </summary>
    Private Sub picPI_Click(sender As Object, e As EventArgs) Handles picPI.Click

        If btnDSNcredentials.Visible Then
            btnDSNcredentials.Visible = False
        Else
            btnDSNcredentials.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Scroll polling runs only while GroupBox10 is shown. Stopping the timers leaves their Tick
    ''' handlers attached.
    ''' </summary>
    Private Sub setTimerOnOff4Relationships()

        If GroupBox10.Visible Then
            AddHandler Timer3.Tick, AddressOf lstSource_CheckScroll
            Timer3.Start()


            AddHandler Timer4.Tick, AddressOf lstTarget_CheckScroll
            Timer4.Start()

        Else
            ' Timer stoppen
            Timer3.Stop()
            Timer4.Stop()


        End If

    End Sub

    ''' <summary>
    ''' Records a mapping once one row is selected in each list. For example, source row 2 plus
    ''' target row 5 adds (2,5). `Tuple` equality is by value, so picking the same pair again adds
    ''' nothing.
    ''' </summary>
    Private Sub OnSelectionChanged(sender As Object, e As EventArgs)

        If lstSourceAttribute.SelectedIndex <> -1 AndAlso lstTargetAttribute.SelectedIndex <> -1 Then
            Dim correlation = Tuple.Create(lstSourceAttribute.SelectedIndex, lstTargetAttribute.SelectedIndex)
            If Not correlations.Contains(correlation) Then
                correlations.Add(correlation)
            End If

            ' Both selections are cleared so the next pair starts from scratch, and the index
            ' check above is false until both lists are picked again.
            lstSourceAttribute.ClearSelected()
            lstTargetAttribute.ClearSelected()

            Me.Invalidate()

        End If
        ' Runs even when no pair was added, so the picture box also repaints on single-list
        ' clicks.
        picAttributeRelations.Refresh()

    End Sub

    Public Sub OnSelectionMouseDown()

        picAttributeRelations.Refresh()

    End Sub

    ''' <summary>
    ''' Draws every stored pair. Each end's y is the bottom edge of the item's rectangle in its own
    ''' list. The line runs from x=0 to the picture box width.
    ''' </summary>
    Private Sub OnFormPaint(sender As Object, e As PaintEventArgs)
        Dim tmpCulture As Object
        tmpCulture = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Dim g As Graphics = e.Graphics
        ' Pens are created on every paint.
        Dim lineColor As New Pen(Color.LimeGreen, 2) ' Hellgrün für perfekte Markierung
        Dim lineColor_notsync As New Pen(Color.Red, 3) ' Rot für Fehlmarkierung

        Try
            For Each correlation In correlations
                Dim rectSource = lstSourceAttribute.GetItemRectangle(correlation.Item1)
                Dim rectTarget = lstTargetAttribute.GetItemRectangle(correlation.Item2)
                ' Both y values come from the lists' client coordinates. If the two rows have
                ' equal item heights and scroll offsets, for example row 3 in each list with both
                ' lists at TopIndex 0, they give the same y and a green line. Scrolling one list
                ' by one row shifts that end by one item height and turns the line red.
                Dim p1 = New Point(0, rectSource.Top + rectSource.Height)
                Dim p2 = New Point(picAttributeRelations.Width, rectTarget.Top + rectTarget.Height)
                If p1.Y = p2.Y Then
                    g.DrawLine(lineColor, p1, p2)

                Else
                    ' Falscher Rot-Strich, wenn die Zielkoordinaten nicht übereinstimmen
                    g.DrawLine(lineColor_notsync, p1, p2)

                    ' Any single misaligned pair puts message "Message61" in status panel 2.
                    ' Nothing here resets the panel when all pairs align again.
                    glbSUBS.msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message61", tmpCulture.CultureInfo)
                    StatusBar1.Panels(2).Text = glbSUBS.msg
                End If

            Next
        Catch excpt As Exception
            StoreDebugInfo("Sub: OnFormPaint - Message   : ", excpt.Message, "", "", "", "")
            StoreDebugInfo("Sub: OnFormPaint - Source    : ", excpt.Source, "", "", "", "")
            StoreDebugInfo("Sub: OnFormPaint - StackTrace: ", excpt.StackTrace, "", "", "", "")

        End Try

    End Sub

    ' Handler für den Scroll-Check
    Private Sub lstSource_CheckScroll(sender As Object, e As EventArgs)
        ' Compares against the last seen TopIndex so the picture box repaints only when the list
        ' actually scrolled, not on every tick.
        If lstSourceAttribute.TopIndex <> lastTopIndex1 Then
            ' Überprüfen, ob TopIndex verfügbar ist und sich geändert hat
            lastTopIndex1 = lstSourceAttribute.TopIndex
            Console.WriteLine("ListBox scrolled. TopIndex = " & lastTopIndex1)
            picAttributeRelations.Refresh()

        End If
    End Sub

    ' Handler für den Scroll-Check
    Private Sub lstTarget_CheckScroll(sender As Object, e As EventArgs)
        ' Same polling as for the source list, kept in a separate field so each list is tracked on
        ' its own.
        If lstTargetAttribute.TopIndex <> lastTopIndex2 Then
            ' Überprüfen, ob TopIndex verfügbar ist und sich geändert hat
            lastTopIndex2 = lstTargetAttribute.TopIndex
            Console.WriteLine("ListBox scrolled. TopIndex = " & lastTopIndex2)
            picAttributeRelations.Refresh()

        End If
    End Sub

    ''' <summary>
    ''' Empties `correlations` and clears any image, then selects every source/target row pair whose
    ''' texts contain one another. The selections only highlight rows; this method adds no pairs to
    ''' `correlations` itself.
    ''' </summary>
    Private Sub ReloadGraphicalAttributeRelationships()

        correlations = New List(Of Tuple(Of Integer, Integer))()
        picAttributeRelations.Image = Nothing

        Dim i, j As Integer
        ' mark all attributes, that are equal in source and target

        For i = 0 To lstSourceAttribute.Items.Count - 1
            For j = 0 To lstTargetAttribute.Items.Count - 1
                ' `InStr` returns a 1-based position or 0. For example, source "Name" and target
                ' "FirstName" gives 6, so both rows are selected. An empty source text matches
                ' every non-empty target.
                If InStr(lstTargetAttribute.Items(j).ToString, lstSourceAttribute.Items(i).ToString) > 0 Then

                    lstSourceAttribute.SetSelected(i, True)
                    lstTargetAttribute.SetSelected(j, True)

                End If
            Next

        Next

        ' Second pass with the roles reversed, catching source names that contain the target name,
        ' such as source "CustomerID" and target "ID".
        For i = 0 To lstTargetAttribute.Items.Count - 1
            For j = 0 To lstSourceAttribute.Items.Count - 1
                If InStr(lstSourceAttribute.Items(j).ToString, lstTargetAttribute.Items(i).ToString) > 0 Then

                    lstTargetAttribute.SetSelected(i, True)
                    lstSourceAttribute.SetSelected(j, True)

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Every DropDown handler below calls `ExpandComboBox` just before its list opens, so the width
    ''' reflects items added since the last opening.
    ''' </summary>
    Private Sub cmbSrcDBtype_DropDown(sender As Object, e As EventArgs) Handles cmbSrcDBtype.DropDown
        ExpandComboBox(sender)
    End Sub

    Private Sub cmbSrcDriver_DropDown(sender As Object, e As EventArgs) Handles cmbSrcDriver.DropDown
        ExpandComboBox(sender)
    End Sub

    Private Sub cmbSrcDSN_DropDown(sender As Object, e As EventArgs) Handles cmbSrcDSN.DropDown
        ExpandComboBox(sender)
    End Sub
    Private Sub cmbAccessTables_DropDown(Sender As Object, e As EventArgs) Handles cmbAccessTables.DropDown
        ExpandComboBox(Sender)
    End Sub


    Private Sub cmbDestDBtype_DropDown(sender As Object, e As EventArgs) Handles cmbDestDBtype.DropDown
        ExpandComboBox(sender)
    End Sub

    Private Sub cmbDestDriver_DropDown(sender As Object, e As EventArgs) Handles cmbDestDriver.DropDown
        ExpandComboBox(sender)
    End Sub

    Private Sub cmbDestDSN_DropDown(sender As Object, e As EventArgs) Handles cmbDestDSN.DropDown
        ExpandComboBox(sender)
    End Sub
    Private Sub cmbMySQLTables_DropDown(Sender As Object, e As EventArgs) Handles cmbMySQLTables.DropDown
        ExpandComboBox(Sender)
    End Sub

    Private Sub cmbMappingName_DropDown(sender As Object, e As EventArgs) Handles cmbMappingName.DropDown
        ExpandComboBox(sender)

    End Sub
    Private Sub cmbMappingNameGraphically_DropDown(sender As Object, e As EventArgs) Handles cmbMappingNameGraphically.DropDown
        ExpandComboBox(sender)

    End Sub
    Private Sub cmbSourceTableName_DropDown(sender As Object, e As EventArgs) Handles cmbSourceTableName.DropDown
        ExpandComboBox(sender)

    End Sub

    Private Sub cmbTargetTableName_DropDown(sender As Object, e As EventArgs) Handles cmbTargetTableName.DropDown
        ExpandComboBox(sender)

    End Sub

    Private Sub cmbCultureNameSource_DropDown(sender As Object, e As EventArgs) Handles cmbCultureNameSource.DropDown
        ExpandComboBox(sender)
    End Sub

    Private Sub cmbCultureNameTarget_DropDown(sender As Object, e As EventArgs) Handles cmbCultureNameTarget.DropDown
        ExpandComboBox(sender)
    End Sub

    ''' <summary>
    ''' Widens the dropdown to the longest item's measured text width. It never shrinks: it starts
    ''' from the current `DropDownWidth`. For example, with width 121 and a longest item measuring
    ''' 180.4, `CInt` gives 180 and the width becomes 180. The sender must be a ComboBox, and every
    ''' item must convert to String, or a cast exception is thrown.
    ''' </summary>
    Public Sub ExpandComboBox(sender As Object)
        ' Expand Dropdown List
        Dim senderComboBox As ComboBox = DirectCast(sender, ComboBox)
        Dim width As Integer = senderComboBox.DropDownWidth

        Dim g As Graphics = senderComboBox.CreateGraphics()
        Dim font As Font = senderComboBox.Font

        For Each item As String In senderComboBox.Items
            Dim itemWidth As Integer = CInt((g.MeasureString(item, font).Width))
            If width < itemWidth Then
                width = itemWidth
            End If
        Next
        senderComboBox.DropDownWidth = width

    End Sub

    ''' <summary>
    ''' Display entries carry extra text after " | ". For "de-DE | Deutsch", `InStr` gives 7,
    ''' `Mid(text, 1, 7)` gives "de-DE ", and `Trim` leaves "de-DE", which becomes both the stored
    ''' name and the shown text.
    ''' </summary>
    Private Sub cmbCultureNameSource_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCultureNameSource.SelectedIndexChanged

        If InStr(cmbCultureNameSource.Text, " | ") > 0 Then
            glbSUBS.SourceCultureName = Mid(cmbCultureNameSource.Text, 1, InStr(cmbCultureNameSource.Text, " | ")).Trim
            cmbCultureNameSource.Text = glbSUBS.SourceCultureName
        End If

        ' With "fix" checked, the typed format is kept. Otherwise it is rebuilt from the culture's
        ' short date and time patterns, for example "dd.MM.yyyy HH:mm" for "de-DE". A name unknown
        ' to `CultureInfo` throws `CultureNotFoundException`.
        glbSUBS.SourceDateTimeFormatFix = chkFixDTformatSource.Checked
        If glbSUBS.SourceDateTimeFormatFix = False Then
            Dim cultureInfo As New CultureInfo(glbSUBS.SourceCultureName)
            Dim shortDatePattern As String = cultureInfo.DateTimeFormat.ShortDatePattern
            Dim shortTimePattern As String = cultureInfo.DateTimeFormat.ShortTimePattern
            glbSUBS.SourceDateTimeFormat = $"{shortDatePattern} {shortTimePattern}"
            txtCultureDateFormatSource.Text = glbSUBS.SourceDateTimeFormat
        End If
        ' Processes pending window messages so the updated fields repaint before the handler
        ' returns.
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Mirrors the source handler for the target side, with the same " | " trimming and the same
    ''' derivation rule.
    ''' </summary>
    Private Sub cmbCultureNameTarget_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCultureNameTarget.SelectedIndexChanged
        If InStr(cmbCultureNameTarget.Text, " | ") > 0 Then
            glbSUBS.TargetCultureName = Mid(cmbCultureNameTarget.Text, 1, InStr(cmbCultureNameTarget.Text, " | ")).Trim
            cmbCultureNameTarget.Text = glbSUBS.TargetCultureName
        End If

        glbSUBS.TargetDateTimeFormatFix = chkFixDTformatTarget.Checked
        If glbSUBS.TargetDateTimeFormatFix = False Then
            Dim cultureInfo As New CultureInfo(glbSUBS.TargetCultureName)
            Dim shortDatePattern As String = cultureInfo.DateTimeFormat.ShortDatePattern
            Dim shortTimePattern As String = cultureInfo.DateTimeFormat.ShortTimePattern
            glbSUBS.TargetDateTimeFormat = $"{shortDatePattern} {shortTimePattern}"
            txtCultureDateFormatTarget.Text = glbSUBS.TargetDateTimeFormat
        End If
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Fills both culture combos from `ListCulture`, then restores the last chosen names. Entries
    ''' start at index 1 and end at the first empty string. The Int16 counter caps the loop at 32767
    ''' entries.
    ''' </summary>
    Public Sub LoadCultureSettings()

        Dim tmpArray(0) As String
        Dim suchPath, suchKEY As String
        ' get input culture names
        ListCulture(tmpArray)
        For i As Int16 = 1 To UBound(tmpArray)
            If tmpArray(i).Length = 0 Then Exit For
            cmbCultureNameSource.Items.Add(tmpArray(i))
            cmbCultureNameTarget.Items.Add(tmpArray(i))
        Next
        ' Retrieve data saved from last run into ComboBox
        suchPath = "RestoreLastSession"

        suchKEY = "SourceCultureName"
        ' After each lookup the value found is in `SuchKeyValue(1)`, and that same array is
        ' overwritten by every following lookup.
        SucheKeyInSYSDirect(suchPath, suchKEY, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureNameSource.Text = glbSUBS.SuchKeyValue(1)
        glbSUBS.SourceCultureName = glbSUBS.SuchKeyValue(1)

        suchKEY = "TargetCultureName"
        SucheKeyInSYSDirect(suchPath, suchKEY, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureNameTarget.Text = glbSUBS.SuchKeyValue(1)
        glbSUBS.TargetCultureName = glbSUBS.SuchKeyValue(1)

    End Sub
    Private Sub chkUseGenericCultureSettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseGenericCultureSettings.CheckedChanged

        LoadGenericCultureSettings()

    End Sub

    ''' <summary>
    ''' When checked, the DB-type combos are disabled and blanked, and both sides load from the
    ''' "DateTimeFormat_Generic" section. When unchecked, they are re-enabled and the last session's
    ''' values return.
    ''' </summary>
    Private Sub LoadGenericCultureSettings()

        ' Retrieve data saved from last run into ComboBox
        Dim suchPath, suchKey As String

        If chkUseGenericCultureSettings.Checked = True Then
            ' disable dbtype selection
            cmbCultureDBtypeSource.Enabled = False
            cmbCultureDBtypeTarget.Enabled = False
            ' Empty DB type
            cmbCultureDBtypeSource.Text = String.Empty
            ' Load generic settings
            suchPath = "DateTimeFormat_Generic"
            suchKey = "SourceCultureName"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            ' The name is set before the format, so whatever the name change triggers, the stored
            ' format written next is what stays in the text box.
            cmbCultureNameSource.Text = glbSUBS.SuchKeyValue(1)
            suchPath = "DateTimeFormat_Generic"
            suchKey = "SourceDateTimeFormat"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            txtCultureDateFormatSource.Text = glbSUBS.SuchKeyValue(1)

            suchPath = "DateTimeFormat_Generic"
            suchKey = "SourceDateTimeFormatFix"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            ' The stored text is implicitly converted to Boolean: "True" or "False" work, while
            ' non-boolean text throws `InvalidCastException`.
            chkFixDTformatSource.Checked = glbSUBS.SuchKeyValue(1)

            ' Empty DB type
            cmbCultureDBtypeTarget.Text = String.Empty
            ' Load generic settings
            suchPath = "DateTimeFormat_Generic"
            suchKey = "TargetCultureName"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            cmbCultureNameTarget.Text = glbSUBS.SuchKeyValue(1)
            suchPath = "DateTimeFormat_Generic"
            suchKey = "TargetDateTimeFormat"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            txtCultureDateFormatTarget.Text = glbSUBS.SuchKeyValue(1)

            suchPath = "DateTimeFormat_Generic"
            suchKey = "TargetDateTimeFormatFix"
            SucheKeyInSYSDirect(suchPath, suchKey, glbSUBS.SuchKeyValue, glbSUBS.INIfile)
            ' Same implicit Boolean conversion as for the source flag.
            chkFixDTformatTarget.Checked = glbSUBS.SuchKeyValue(1)
        Else
            ' enable dbtype selection
            cmbCultureDBtypeSource.Enabled = True
            cmbCultureDBtypeTarget.Enabled = True
            RestoreLastSessionData()
        End If

    End Sub

    ''' <summary>
    ''' Key names must match those read in RestoreLastSessionData and LoadCultureSettings. Booleans
    ''' are written as "True" or "False" so they convert back on restore.
    ''' </summary>
    Public Sub SaveLastSessionData()
        ' current setup ready -> save all
        PutKeyInSYSDirect("RestoreLastSession", "SrcDBtype", cmbSrcDBtype.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SrcDriver", cmbSrcDriver.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SrcDSN", cmbSrcDSN.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SrcBenutzerDSN", optSrcBenutzerDSN.Checked.ToString, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SrcSystemDSN", optSrcSystemDSN.Checked.ToString, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SourceDBtype", cmbCultureDBtypeSource.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SourceCultureName", cmbCultureNameSource.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SourceDateTimeFormat", txtCultureDateFormatSource.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "SourceDateTimeFormatFix", chkFixDTformatSource.Checked.ToString, glbSUBS.INIfile)
        ' Destination keys mirror the source keys. `RestoreLastSessionData` reads back only the
        ' culture-related keys, not the Src/Dest connection keys.
        PutKeyInSYSDirect("RestoreLastSession", "DestDBtype", cmbDestDBtype.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "DestDriver", cmbDestDriver.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "DestDSN", cmbDestDSN.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "DestBenutzerDSN", optDestBenutzerDSN.Checked.ToString, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "DestSystemDSN", optDestSystemDSN.Checked.ToString, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "TargetDBtype", cmbCultureDBtypeTarget.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "TargetCultureName", cmbCultureNameTarget.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "TargetDateTimeFormat", txtCultureDateFormatTarget.Text, glbSUBS.INIfile)
        PutKeyInSYSDirect("RestoreLastSession", "TargetDateTimeFormatFix", chkFixDTformatTarget.Checked.ToString, glbSUBS.INIfile)

    End Sub

    ''' <summary>
    ''' Restores the culture DB type, name, format and fix flag for both sides from
    ''' "RestoreLastSession", in the order the fields depend on: the name first, then the format
    ''' that may override it.
    ''' </summary>
    Public Sub RestoreLastSessionData()
        ' Retrieve data saved from last run into ComboBox
        ' retrieve Source
        SucheKeyInSYSDirect("RestoreLastSession", "SourceDBtype", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureDBtypeSource.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "SourceCultureName", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureNameSource.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "SourceDateTimeFormat", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        txtCultureDateFormatSource.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "SourceDateTimeFormatFix", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        ' `CBool` accepts "True", "False" or numeric text. Any other stored value throws.
        chkFixDTformatSource.Checked = CBool(glbSUBS.SuchKeyValue(1))

        ' retrieve Target
        SucheKeyInSYSDirect("RestoreLastSession", "TargetDBtype", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureDBtypeTarget.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "TargetCultureName", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        cmbCultureNameTarget.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "TargetDateTimeFormat", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        txtCultureDateFormatTarget.Text = glbSUBS.SuchKeyValue(1)
        SucheKeyInSYSDirect("RestoreLastSession", "TargetDateTimeFormatFix", glbSUBS.SuchKeyValue, glbSUBS.INIfile)
        chkFixDTformatTarget.Checked = CBool(glbSUBS.SuchKeyValue(1))

    End Sub

    ''' <summary>
    ''' Keeps the database name field equal to the chosen source database text on every edit.
    ''' </summary>
    Private Sub txtDatabaseSource_TextChanged(sender As Object, e As EventArgs) Handles txtDatabaseSource.TextChanged

        txtSrcDBName.Text = txtDatabaseSource.Text

    End Sub

    ''' <summary>
    ''' Keeps the destination name field in step with the destination database text in the same way.
    ''' </summary>
    Private Sub txtDatabaseDestination_TextChanged(sender As Object, e As EventArgs) Handles txtDatabaseDestination.TextChanged

        txtDestDBName.Text = txtDatabaseDestination.Text

    End Sub

End Class
