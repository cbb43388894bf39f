Namespace Global.System.Globalization

    ''' <summary>One entry of the language combo: the combo shows DisplayName, the code reads CultureInfo.</summary>
    Public Class cls_CultureInfoDisplayItem
        Public Property CultureInfo As CultureInfo
        Public Property DisplayName As String

        Public Sub New(culture As CultureInfo, name As String)
            CultureInfo = culture
            DisplayName = name
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>Lists the languages a program ships: its neutral resources first, then each satellite culture.</summary>
    Public Class cls_LanguageCollector
        Public Enum LanguageNameDisplay
            CultureNativeName
            CultureEnglishName
        End Enum

        ''' <summary>Item 0 is the default language (the invariant culture, named after the assembly's
        ''' NeutralResourcesLanguage); then one item for each culture folder beside the calling assembly
        ''' that holds its satellite "&lt;assembly&gt;.resources.dll".</summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Function GetLanguages(display As LanguageNameDisplay, ByRef count As Integer) As cls_CultureInfoDisplayItem()
            Dim asm As Assembly = Assembly.GetCallingAssembly()
            Dim items As New List(Of cls_CultureInfoDisplayItem)
            Dim neutral As CultureInfo = CultureInfo.InvariantCulture
            Dim attr = CType(Attribute.GetCustomAttribute(asm, GetType(NeutralResourcesLanguageAttribute)), NeutralResourcesLanguageAttribute)
            If attr IsNot Nothing AndAlso attr.CultureName <> "" Then neutral = New CultureInfo(attr.CultureName)
            items.Add(New cls_CultureInfoDisplayItem(CultureInfo.InvariantCulture, CultureName(neutral, display)))

            Dim satellite As String = asm.GetName().Name & ".resources.dll"
            For Each folder In Directory.GetDirectories(Path.GetDirectoryName(asm.Location)).OrderBy(Function(f) f)
                If Not File.Exists(Path.Combine(folder, satellite)) Then Continue For
                Try
                    Dim culture As New CultureInfo(Path.GetFileName(folder))
                    If culture.Name <> neutral.Name Then items.Add(New cls_CultureInfoDisplayItem(culture, CultureName(culture, display)))
                Catch ex As ArgumentException
                    ' A folder whose name is no culture holds no satellite of ours.
                End Try
            Next
            count = items.Count
            Return items.ToArray()
        End Function

        Private Shared Function CultureName(culture As CultureInfo, display As LanguageNameDisplay) As String
            If display = LanguageNameDisplay.CultureEnglishName Then Return culture.EnglishName
            Return culture.NativeName
        End Function
    End Class

    ''' <summary>Reads a form's texts from its own resources (ComponentResourceManager of the form's type).</summary>
    Public NotInheritable Class cls_FormLanguageSwitchSingleton
        Public Shared ReadOnly Property Instance As New cls_FormLanguageSwitchSingleton
        Private ReadOnly managers As New Dictionary(Of Type, ComponentResourceManager)

        Private Sub New()
        End Sub

        Private Function ResourcesOf(form As Control) As ComponentResourceManager
            SyncLock managers
                Dim rm As ComponentResourceManager = Nothing
                If Not managers.TryGetValue(form.GetType(), rm) Then
                    rm = New ComponentResourceManager(form.GetType())
                    managers.Add(form.GetType(), rm)
                End If
                Return rm
            End SyncLock
        End Function

        ''' <summary>The text of key (e.g. "Message32") in culture; the key itself where the resources lack it.</summary>
        Public Function GetMessageInfo(form As Control, key As String, culture As CultureInfo) As String
            Dim text As String = ResourcesOf(form).GetString(key, culture)
            Return If(text, key)
        End Function

        ''' <summary>Sets the Text of the form, its controls and menu items from the "&lt;name&gt;.Text"
        ''' entries of its resources in culture ("$this.Text" for the form); the invariant culture gives
        ''' the neutral (default) texts back.</summary>
        Public Sub ApplyLanguage(form As Form, culture As CultureInfo)
            Dim rm = ResourcesOf(form)
            Dim text As String = rm.GetString("$this.Text", culture)
            If text IsNot Nothing Then form.Text = text
            ApplyToControls(form.Controls, rm, culture)
        End Sub

        Private Shared Sub ApplyToControls(controls As Control.ControlCollection, rm As ComponentResourceManager, culture As CultureInfo)
            For Each c As Control In controls
                Dim text As String = rm.GetString(c.Name & ".Text", culture)
                If text IsNot Nothing Then c.Text = text
                If TypeOf c Is ToolStrip Then ApplyToItems(DirectCast(c, ToolStrip).Items, rm, culture)
                ApplyToControls(c.Controls, rm, culture)
            Next
        End Sub

        Private Shared Sub ApplyToItems(items As ToolStripItemCollection, rm As ComponentResourceManager, culture As CultureInfo)
            For Each item As ToolStripItem In items
                Dim text As String = rm.GetString(item.Name & ".Text", culture)
                If text IsNot Nothing Then item.Text = text
                If TypeOf item Is ToolStripDropDownItem Then ApplyToItems(DirectCast(item, ToolStripDropDownItem).DropDownItems, rm, culture)
            Next
        End Sub
    End Class

End Namespace
