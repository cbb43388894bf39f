Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The lists' MouseDown joins OnSelectionMouseDown through this one delegate, so that
    ''' RemoveHandler finds what AddHandler joined.
    ''' </summary>
    Private ReadOnly RelationsMouseDown As MouseEventHandler = AddressOf OnSelectionMouseDown

#Region "Choose and show a mapping"

    ''' <summary>
    ''' The file of a mapping name in HOMEPath/mappings, as FeedMappingBox and InitMappingVariables
    ''' read it.
    ''' </summary>
    Private Function MappingFile(ByVal mappingName As String) As String
        Return HOMEPath & Path.DirectorySeparatorChar & "mappings" & Path.DirectorySeparatorChar & mappingName
    End Function

    ''' <summary>
    ''' Entry 0 is the "complete DB" entry (no mapping); any other entry is a file, listed.
    ''' </summary>
    Private Sub cmbMappingName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMappingName.SelectedIndexChanged
        If cmbMappingName.SelectedIndex > 0 Then
            FeedMappingBox(cmbMappingName.Text, lstMappingLines)
        Else
            lstMappingLines.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The chosen file in the text editor; the list shows the file as it is when the editor closes.
    ''' </summary>
    Private Sub btnEditMapping_Click(sender As Object, e As EventArgs) Handles btnEditMapping.Click
        If cmbMappingName.SelectedIndex < 1 Then Exit Sub
        RunProcess(1, "notepad.exe", """" & MappingFile(cmbMappingName.Text) & """")
        cmbMappingName_SelectedIndexChanged(sender, e)
    End Sub

#End Region

#Region "Edit a mapping graphically"

    ''' <summary>
    ''' The editor offers the entries of cmbMappingName and starts on the one chosen there, centred
    ''' on the page (the designer places it partly outside).
    ''' </summary>
    Private Sub btnEditMappingGraphical_Click(sender As Object, e As EventArgs) Handles btnEditMappingGraphical.Click
        cmbMappingNameGraphically.Items.Clear()
        cmbMappingNameGraphically.Items.AddRange(cmbMappingName.Items.Cast(Of Object).ToArray)
        GroupBox10.Location = New Point((tbbDBMappings.ClientSize.Width - GroupBox10.Width) \ 2, (tbbDBMappings.ClientSize.Height - GroupBox10.Height) \ 2)
        GroupBox10.Visible = True
        setTimerOnOff4Relationships()
        cmbMappingNameGraphically.SelectedIndex = cmbMappingName.SelectedIndex
    End Sub

    Private Sub btnExitMappingFile_Click(sender As Object, e As EventArgs) Handles btnExitMappingFile.Click
        GroupBox10.Visible = False
        setTimerOnOff4Relationships()
    End Sub

    ''' <summary>
    ''' The list section/key1… of the mapping file named in cmbMappingNameGraphically, up to its first
    ''' empty entry; a missing file or section gives none.
    ''' </summary>
    Private Function MappingList(ByVal section As String, ByVal key As String) As String()
        SucheKeyInSYS(section, key, SuchKeyValue, MappingFile(cmbMappingNameGraphically.Text))
        Return SuchKeyValue.Skip(1).TakeWhile(Function(value) value.Length > 0 AndAlso value <> btINIhelper.INIhelper.SectionNotFound).ToArray
    End Function

    ''' <summary>
    ''' Loads the chosen file's table pairs, the first pair shown. A name without a file (the "complete
    ''' DB" entry, or a new name typed once chkReleaseDialogFields is ticked) starts an empty mapping.
    ''' </summary>
    Private Sub cmbMappingNameGraphically_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMappingNameGraphically.SelectedIndexChanged
        btnReadFromDB.Tag = String.Empty
        cmbSourceTableName.Items.Clear()
        cmbTargetTableName.Items.Clear()
        lstSourceAttribute.Items.Clear()
        lstTargetAttribute.Items.Clear()
        correlations.Clear()
        cmbSourceTableName.Items.AddRange(MappingList("SourceTableName", "SourceTableName"))
        cmbTargetTableName.Items.AddRange(MappingList("TargetTableName", "TargetTableName"))
        If cmbSourceTableName.Items.Count > 0 Then cmbSourceTableName.SelectedIndex = 0
        If cmbTargetTableName.Items.Count > 0 Then cmbTargetTableName.SelectedIndex = 0
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' From the file, the source table's own pair: the target table at its place in the file's lists.
    ''' </summary>
    Private Sub cmbSourceTableName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSourceTableName.SelectedIndexChanged
        FillAttributes(cmbSourceTableName, cmbAccessTables, lstAccessTable, lstSourceAttribute, "Source_")
        If Len(btnReadFromDB.Tag) = 0 AndAlso cmbSourceTableName.SelectedIndex < cmbTargetTableName.Items.Count Then cmbTargetTableName.SelectedIndex = cmbSourceTableName.SelectedIndex
    End Sub

    Private Sub cmbTargetTableName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTargetTableName.SelectedIndexChanged
        FillAttributes(cmbTargetTableName, cmbMySQLTables, lstMySQLTable, lstTargetAttribute, "Target_")
    End Sub

    ''' <summary>
    ''' A table's attributes: the file's section, related by position as the file pairs them; after
    ''' btnReadFromDB the columns of the connected database, chosen as the side's table (its handler
    ''' lists them through MakeFieldList_X; entry 0 is the placeholder), unrelated.
    ''' </summary>
    Private Sub FillAttributes(ByVal cmbTable As ComboBox, ByVal cmbDBTables As ComboBox, ByVal lstDBColumns As ListBox, ByVal lstAttributes As ListBox, ByVal sectionPrefix As String)
        lstAttributes.Items.Clear()
        If Len(btnReadFromDB.Tag) = 0 Then
            lstAttributes.Items.AddRange(MappingList(sectionPrefix & cmbTable.Text, "Attribute"))
            correlations = Enumerable.Range(0, Math.Min(lstSourceAttribute.Items.Count, lstTargetAttribute.Items.Count)).Select(Function(n) Tuple.Create(n, n)).ToList
        Else
            If cmbTable.SelectedIndex > 0 Then
                cmbDBTables.Text = cmbTable.Text
                lstAttributes.Items.AddRange(lstDBColumns.Items.Cast(Of Object).ToArray)
            End If
            ReloadGraphicalAttributeRelationships()
        End If
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' Tag "Source" or "Target" is not set on these buttons: the side is the end of the name.
    ''' </summary>
    Private Function IsSourceButton(ByVal sender As Object) As Boolean
        Return DirectCast(sender, Button).Name.EndsWith("_SourceAttribute")
    End Function

    ''' <summary>
    ''' Add appends the side's text box to its list, Upd puts it in place of the selected attribute,
    ''' Delete drops the selected attribute (the relations, stored by position, are then rebuilt).
    ''' </summary>
    Private Sub btnAttributeLine_Click(sender As Object, e As EventArgs) Handles btnAddAttribute_SourceAttribute.Click, btnAddAttribute_TargetAttribute.Click,
        btnUpdAttribute_SourceAttribute.Click, btnUpdAttribute_TargetAttribute.Click, btnDeleteLine_SourceAttribute.Click, btnDeleteLine_TargetAttribute.Click
        Dim lst As ListBox = If(IsSourceButton(sender), lstSourceAttribute, lstTargetAttribute)
        Dim txt As TextBox = If(IsSourceButton(sender), txtSourceAttribute, txtTargetAttribute)
        Dim action As String = DirectCast(sender, Button).Name.Substring(0, 6)
        If action = "btnAdd" Then
            lst.Items.Add(txt.Text)
        ElseIf lst.SelectedIndex < 0 Then
            Exit Sub
        ElseIf action = "btnUpd" Then
            lst.Items(lst.SelectedIndex) = txt.Text
        Else
            lst.Items.RemoveAt(lst.SelectedIndex)
            ReloadGraphicalAttributeRelationships()
        End If
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' Selects all or none of a side's attributes.
    ''' </summary>
    Private Sub btnChecks_Click(sender As Object, e As EventArgs) Handles btnSetChecks_SourceAttribute.Click, btnSetChecks_TargetAttribute.Click,
        btnClearChecks_SourceAttribute.Click, btnClearChecks_TargetAttribute.Click
        Dim lst As ListBox = If(IsSourceButton(sender), lstSourceAttribute, lstTargetAttribute)
        For i As Integer = 0 To lst.Items.Count - 1
            lst.SetSelected(i, DirectCast(sender, Button).Name.StartsWith("btnSet"))
        Next
    End Sub

    ''' <summary>
    ''' A key on the source list puts the selected attribute into txtSourceAttribute, to be changed
    ''' there and put back by btnUpdAttribute_SourceAttribute.
    ''' </summary>
    Private Sub lstSourceAttribute_KeyUp(sender As Object, e As KeyEventArgs) Handles lstSourceAttribute.KeyUp
        If lstSourceAttribute.SelectedIndex >= 0 Then txtSourceAttribute.Text = lstSourceAttribute.Text
    End Sub

    ''' <summary>
    ''' Ticked, the mapping name and the table names can be typed (a new mapping, a table not in the
    ''' lists); unticked, they are chosen from their lists again.
    ''' </summary>
    Private Sub chkReleaseDialogFields_CheckedChanged(sender As Object, e As EventArgs) Handles chkReleaseDialogFields.CheckedChanged
        Dim style As ComboBoxStyle = If(chkReleaseDialogFields.Checked, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        cmbMappingNameGraphically.DropDownStyle = style
        cmbSourceTableName.DropDownStyle = style
        cmbTargetTableName.DropDownStyle = style
    End Sub

#End Region

#Region "Relations"

    ''' <summary>
    ''' Relates the first selected source attribute with the first selected target attribute.
    ''' </summary>
    Private Sub btnCreateMapping_Click(sender As Object, e As EventArgs) Handles btnCreateMapping.Click
        OnSelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Relates the selected source attributes with the selected target attributes, in order.
    ''' </summary>
    Private Sub btnCreateMappingMulti_Click(sender As Object, e As EventArgs) Handles btnCreateMappingMulti.Click
        Dim sources As Integer() = lstSourceAttribute.SelectedIndices.Cast(Of Integer).ToArray
        Dim targets As Integer() = lstTargetAttribute.SelectedIndices.Cast(Of Integer).ToArray
        For i As Integer = 0 To Math.Min(sources.Length, targets.Length) - 1
            If Not correlations.Contains(Tuple.Create(sources(i), targets(i))) Then correlations.Add(Tuple.Create(sources(i), targets(i)))
        Next
        lstSourceAttribute.ClearSelected()
        lstTargetAttribute.ClearSelected()
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the relations through OnFormPaint (joined once), also while clicks do not relate:
    ''' green where source and target are on one row (the file pairs attributes by position), red
    ''' with Message61 where not.
    ''' </summary>
    Private Sub btnCheckMappingRelation_Click(sender As Object, e As EventArgs) Handles btnCheckMappingRelation.Click
        RemoveHandler picAttributeRelations.Paint, AddressOf OnFormPaint
        AddHandler picAttributeRelations.Paint, AddressOf OnFormPaint
        picAttributeRelations.Visible = True
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' Drops the attributes that are in no relation; the relations keep their attributes.
    ''' </summary>
    Private Sub btnDeleteUnselectedMappingRelation_Click(sender As Object, e As EventArgs) Handles btnDeleteUnselectedMappingRelation.Click
        Dim sources As List(Of Object) = correlations.Select(Function(c) lstSourceAttribute.Items(c.Item1)).ToList
        Dim targets As List(Of Object) = correlations.Select(Function(c) lstTargetAttribute.Items(c.Item2)).ToList
        For i As Integer = lstSourceAttribute.Items.Count - 1 To 0 Step -1
            If Not sources.Contains(lstSourceAttribute.Items(i)) Then lstSourceAttribute.Items.RemoveAt(i)
        Next
        For i As Integer = lstTargetAttribute.Items.Count - 1 To 0 Step -1
            If Not targets.Contains(lstTargetAttribute.Items(i)) Then lstTargetAttribute.Items.RemoveAt(i)
        Next
        correlations = sources.Select(Function(s, k) Tuple.Create(lstSourceAttribute.Items.IndexOf(s), lstTargetAttribute.Items.IndexOf(targets(k)))).ToList
        picAttributeRelations.Refresh()
    End Sub

    ''' <summary>
    ''' Drawing on: a click in each list relates the two attributes, and picAttributeRelations shows
    ''' the relations. The OFF button, in the same place, comes to the front.
    ''' </summary>
    Private Sub btnCheckRelationshipsON_Click(sender As Object, e As EventArgs) Handles btnCheckRelationshipsON.Click
        AddHandler lstSourceAttribute.SelectedIndexChanged, AddressOf OnSelectionChanged
        AddHandler lstTargetAttribute.SelectedIndexChanged, AddressOf OnSelectionChanged
        AddHandler lstSourceAttribute.MouseDown, RelationsMouseDown
        AddHandler lstTargetAttribute.MouseDown, RelationsMouseDown
        btnCheckMappingRelation_Click(sender, e)
        btnCheckRelationshipsOFF.BringToFront()
    End Sub

    Private Sub btnCheckRelationshipsOFF_Click(sender As Object, e As EventArgs) Handles btnCheckRelationshipsOFF.Click
        RemoveHandler lstSourceAttribute.SelectedIndexChanged, AddressOf OnSelectionChanged
        RemoveHandler lstTargetAttribute.SelectedIndexChanged, AddressOf OnSelectionChanged
        RemoveHandler lstSourceAttribute.MouseDown, RelationsMouseDown
        RemoveHandler lstTargetAttribute.MouseDown, RelationsMouseDown
        RemoveHandler picAttributeRelations.Paint, AddressOf OnFormPaint
        picAttributeRelations.Visible = False
        btnCheckRelationshipsON.BringToFront()
    End Sub

#End Region

#Region "Save"

    ''' <summary>
    ''' Writes the shown table pair into the file named in cmbMappingNameGraphically (the "complete
    ''' DB" entry and an empty name name none): the pair at the source table's place in the file's lists,
    ''' or after them, and each side's attributes in list order, ended by an empty entry so that a
    ''' shorter list reads back whole. Source and target attribute n are paired.
    ''' </summary>
    Private Sub btnSaveMappingFile_Click(sender As Object, e As EventArgs) Handles btnSaveMappingFile.Click
        If cmbMappingNameGraphically.Text = cmbMappingName.Items(0).ToString OrElse Len(cmbMappingNameGraphically.Text) = 0 Then Exit Sub
        Dim mappingName As String = cmbMappingNameGraphically.Text
        Dim fileName As String = MappingFile(mappingName)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        Dim sourceTables As String() = MappingList("SourceTableName", "SourceTableName")
        Dim pair As Integer = Array.IndexOf(sourceTables, cmbSourceTableName.Text) + 1
        If pair = 0 Then pair = sourceTables.Length + 1
        PutKeyInSYSDirect("SourceTableName", "SourceTableName" & pair, cmbSourceTableName.Text, fileName)
        PutKeyInSYSDirect("TargetTableName", "TargetTableName" & pair, cmbTargetTableName.Text, fileName)
        For Each side In {Tuple.Create("Source_" & cmbSourceTableName.Text, lstSourceAttribute), Tuple.Create("Target_" & cmbTargetTableName.Text, lstTargetAttribute)}
            For i As Integer = 0 To side.Item2.Items.Count
                PutKeyInSYSDirect(side.Item1, "Attribute" & (i + 1), If(i < side.Item2.Items.Count, side.Item2.Items(i).ToString, ""), fileName)
            Next
        Next
        For Each cmb As ComboBox In {cmbMappingName, cmbMappingNameGraphically}
            If Not cmb.Items.Contains(mappingName) Then cmb.Items.Add(mappingName)
        Next
        cmbMappingName_SelectedIndexChanged(sender, e)
    End Sub

#End Region

End Class
