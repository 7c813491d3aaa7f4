' Looks up translated UI strings from the assembly's embedded resources and writes them into
' WinForms controls and Office Ribbon controls. A single lazily created instance holds the active
' culture, and SetLanguage rebuilds a case-insensitive copy of that culture's resource set.
' GetString is the shared lookup behind every path. It tries an exact resource match, then the
' case-insensitive copy, and otherwise returns the key unchanged. ApplyTo walks a form's control
' tree, context menus and tooltips. ApplyToRibbon uses reflection to reach tabs, groups, items,
' fields and properties, and rewrites labels and tips from keys of the form
' "Ribbon.{Name}.{Property}".
Imports System.Resources
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Collections

''' <summary>
''' Resource management and string retrieval.
''' </summary>
Public Class LocalizationService
    ''' <summary>
    ''' Shared backing field for Instance; it is created on first access and never replaced
    ''' afterwards.
    ''' </summary>
    Private Shared _instance As LocalizationService
    Private _resourceManager As ResourceManager
    ''' <summary>
    ''' Holds the code as passed to SetLanguage, and the Ribbon checkmark logic compares against it.
    ''' If the CultureInfo constructor throws, this keeps the requested code while _cultureInfo
    ''' falls back to "en".
    ''' </summary>
    Private _currentLanguage As String = "en"
    Private _cultureInfo As System.Globalization.CultureInfo
    ''' <summary>
    ''' Keys compare with OrdinalIgnoreCase, so keys differing only by case share one slot and the
    ''' first one enumerated wins.
    ''' </summary>
    Private _ciCache As Dictionary(Of String, String)

    Public Shared ReadOnly Property Instance As LocalizationService
        Get
            ' Lazy creation means the resource manager is built, and the culture set to "en", the
            ' first time anything calls Instance or T.
            If _instance Is Nothing Then
                _instance = New LocalizationService()
            End If
            Return _instance
        End Get
    End Property

    Private Sub New()
        ' Resources are read from the same assembly that defines this class, under the given base
        ' name.
        _resourceManager = New ResourceManager("Dose_for_Excel.Resources", GetType(LocalizationService).Assembly)
        ' Going through SetLanguage also fills the case-insensitive cache for the initial culture.
        SetLanguage("en")
    End Sub

    Public Sub SetLanguage(ByVal languageCode As String)
        Try
            ' Reject empty or overly long culture codes
            If String.IsNullOrEmpty(languageCode) OrElse languageCode.Length > 10 Then
                languageCode = "en"
            End If

            _currentLanguage = languageCode
            ' An unknown culture code makes this constructor throw, and the catch then switches
            ' the culture to "en".
            _cultureInfo = New System.Globalization.CultureInfo(languageCode)
        Catch
            ' Fallback on any error
            _cultureInfo = New System.Globalization.CultureInfo("en")
        End Try

        ' Rebuild case-insensitive fallback cache from the resource set
        ' so lookups that differ only by case still find their value.
        Try
            ' With tryParents True, a request such as "de-AT" can load the "de" or neutral
            ' resource set; only that one set is enumerated into the cache.
            Dim rs = _resourceManager.GetResourceSet(_cultureInfo, True, True)
            ' The cache is replaced rather than cleared, so entries from the previous language
            ' never mix with the new one.
            _ciCache = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If rs IsNot Nothing Then
                Dim enumerator = rs.GetEnumerator()
                While enumerator.MoveNext()
                    Dim k = enumerator.Key.ToString()
                    If Not _ciCache.ContainsKey(k) Then
                        _ciCache(k) = enumerator.Value.ToString()
                    End If
                End While
            End If
        Catch
            ' On any failure the cache is left empty, so GetString still works and returns the key
            ' when nothing else matches.
            _ciCache = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves in order: exact resource lookup for the current culture, then the case-insensitive
    ''' cache, then the name itself. For example, with a resource "BtnOk" = "OK", GetString("btnok")
    ''' misses the first step, finds "OK" in the cache, and returns it.
    ''' </summary>
    Public Function GetString(ByVal name As String) As String
        ' Null or empty input is returned as is, without touching the resource manager.
        If String.IsNullOrEmpty(name) Then Return name

        Try
            ' Use the selected culture for real-time switching
            Dim value = _resourceManager.GetString(name, _cultureInfo)
            ' An empty resource value is treated as missing, so the lookup falls through to the
            ' cache.
            If Not String.IsNullOrEmpty(value) Then Return value

            ' Case-insensitive fallback
            If _ciCache IsNot Nothing Then
                Dim v As String = Nothing
                If _ciCache.TryGetValue(name, v) Then Return v
            End If
        Catch
            ' Fallback to original name if key not found
        End Try

        ' Returning the key when nothing matches lets callers test "result <> input" to detect a
        ' missing translation.
        Return name
    End Function

    ''' <summary>
    ''' Strict string lookup. Returns the key itself if translation is missing.
    ''' </summary>
    Public Shared Function T(ByVal key As String) As String
        ' Static shortcut that routes through the singleton, so it uses whatever language was set
        ' last.
        Return Instance.GetString(key)
    End Function

    ''' <summary>
    ''' Applies the current language to a control and its children.
    ''' </summary>
    Public Sub ApplyTo(ByVal parent As Control)
        ' The parent's own Text is used as its lookup key, so a window titled "Settings" becomes
        ' the value of resource "Settings" when that resource exists.
        If parent Is Nothing Then Return
        ' Translate the parent control itself
        If Not String.IsNullOrEmpty(parent.Text) Then
            parent.Text = GetString(parent.Text)
        End If

        ' Translate children recursively
        TranslateContainer(parent)

        ' Translate Context Menu Strips
        TranslateContextMenuStrips(parent)
    End Sub

    ''' <summary>
    ''' Designer-generated forms keep non-visual components in a private "components" container.
    ''' Reading that field is the way to reach context menus and tooltips, which are not in
    ''' Controls.
    ''' </summary>
    Private Sub TranslateContextMenuStrips(ByVal parent As Control)
        Try
            ' Use Reflection to access the component container of the control.
            Dim fieldInfo = parent.GetType().GetField("components", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' A control without such a field has no container to read, and the method ends
            ' quietly.
            If fieldInfo Is Nothing Then Return

            Dim container = TryCast(fieldInfo.GetValue(parent), IContainer)
            If container Is Nothing Then Return

            For Each item As IComponent In container.Components
                If TypeOf item Is ContextMenuStrip Then
                    TranslateToolStripItems(CType(item, ContextMenuStrip).Items)
                ElseIf TypeOf item Is ToolTip Then
                    ' A tooltip's texts are attached per control, so the parent is passed in and
                    ' its child tree is walked to find them.
                    TranslateToolTipTexts(CType(item, ToolTip), parent)
                End If
            Next
        Catch
            ' Safety net: silent fallback if reflection fails
        End Try
    End Sub

    ''' <summary>
    ''' Each tooltip text is itself used as the resource key, and it is only replaced when a
    ''' different string comes back.
    ''' </summary>
    Private Sub TranslateToolTipTexts(ByVal tt As ToolTip, ByVal parent As Control)
        For Each child As Control In parent.Controls
            Dim original = tt.GetToolTip(child)
            If Not String.IsNullOrEmpty(original) Then
                Dim translated = GetString(original)
                If translated <> original Then
                    tt.SetToolTip(child, translated)
                End If
            End If

            ' Recursive check for nested controls (if the child is a container)
            If child.HasChildren Then
                TranslateToolTipTexts(tt, child)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Menu items are translated by their current Text, and their submenus are handled by recursion
    ''' to any depth.
    ''' </summary>
    Private Sub TranslateToolStripItems(ByVal items As ToolStripItemCollection)
        For Each item As ToolStripItem In items
            If Not String.IsNullOrEmpty(item.Text) Then
                item.Text = GetString(item.Text)
            End If

            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem = CType(item, ToolStripMenuItem)
                If menuItem.HasDropDownItems Then
                    TranslateToolStripItems(menuItem.DropDownItems)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tree nodes use Tag as a stable untranslated key, so calling this again after a language
    ''' switch looks up the original text rather than the previous translation.
    ''' </summary>
    Private Sub TranslateTreeNodes(ByVal nodes As TreeNodeCollection)
        For Each node As TreeNode In nodes
            ' Use Tag as key if available, otherwise Text
            Dim key As String
            If node.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(node.Tag.ToString()) Then
                key = node.Tag.ToString()
            Else
                key = node.Text
                ' This runs only when Tag is empty. The original text is saved here before Text is
                ' overwritten below, so later calls go through the Tag branch.
                node.Tag = key ' Store original Text as untranslated Tag if not set
            End If

            Dim translated = GetString(key)
            ' GetString returns the key when nothing is found, so a missing translation sets Text
            ' to the key.
            If Not String.IsNullOrEmpty(translated) Then
                node.Text = translated
            End If

            If node.Nodes.Count > 0 Then
                TranslateTreeNodes(node.Nodes)
            End If
        Next
    End Sub

    Private Sub TranslateContainer(ByVal parent As Control)
        For Each control As Control In parent.Controls
            ' Combo boxes whose name contains "languages", compared in lower case, are skipped, so
            ' a language picker keeps its entries.
            If TypeOf control Is ComboBox AndAlso Not control.Name.ToLower().Contains("languages") Then
                Dim combo = CType(control, ComboBox)
                Dim itemIndex As Integer = 0
                Dim itemResourceFound = False

                ' Indexed keys are probed in order, "{Name}.Item0", "{Name}.Item1" and so on, and
                ' the loop stops at the first missing one. For example, with Item0 and Item1
                ' defined and three items present, items 0 and 1 are replaced and item 2 keeps its
                ' text.
                Do
                    Dim itemKey = control.Name & ".Item" & itemIndex.ToString()
                    Dim translation = _resourceManager.GetString(itemKey, _cultureInfo)

                    If String.IsNullOrEmpty(translation) Then Exit Do

                    itemResourceFound = True
                    ' Keys beyond the current item count are read but not added; only existing
                    ' positions are overwritten.
                    If itemIndex < combo.Items.Count Then
                        ' Remove-then-insert at the same index replaces an entry in place, keeping
                        ' the order of the list.
                        combo.Items.RemoveAt(itemIndex)
                        combo.Items.Insert(itemIndex, translation)
                    End If
                    itemIndex += 1
                Loop

                ' This fallback runs only when no indexed key exists at all. Each item's own text
                ' is then used as its lookup key.
                If Not itemResourceFound Then
                    For i As Integer = 0 To combo.Items.Count - 1
                        Dim itemText = combo.Items(i).ToString()
                        Dim translatedItem = GetString(itemText)
                        If translatedItem <> itemText Then
                            combo.Items.RemoveAt(i)
                            combo.Items.Insert(i, translatedItem)
                        End If
                    Next
                End If
            End If

            If TypeOf control Is ListBox Then
                Dim list As ListBox = DirectCast(control, ListBox)
                ' Sorting is switched off before Insert, so each translated entry goes back at the
                ' index it came from.
                list.Sorted = False
                For i As Integer = 0 To list.Items.Count - 1
                    Dim itemText = list.Items(i).ToString()
                    Dim translatedItem = GetString(itemText)
                    If translatedItem <> itemText Then
                        list.Items.RemoveAt(i)
                        list.Items.Insert(i, translatedItem)
                    End If
                Next
            End If

            If TypeOf control Is TreeView Then
                TranslateTreeNodes(DirectCast(control, TreeView).Nodes)
            End If


            ' Child controls are translated before this control's own Text.
            If control.HasChildren Then
                TranslateContainer(control)
            End If

            If Not String.IsNullOrEmpty(control.Text) Then
                control.Text = GetString(control.Text)
            End If
        Next
    End Sub

    ' Helper to resolve Ribbon keys: Ribbon.rXYZ.Prop
    Private Function GetRibbonString(ByVal suffix As String) As String
        Dim key = "Ribbon." & suffix
        Dim val = GetString(key)
        ' If pure key returned, it means missing, so return Nothing to indicate fallback needed
        If String.Equals(val, key, StringComparison.Ordinal) Then Return Nothing
        Return val
    End Function

    ''' <summary>
    ''' Translates Ribbon controls (tabs, groups, buttons) using Reflection.
    ''' Supports both attribute and property style Ribbons.
    ''' </summary>
    Public Sub ApplyToRibbon(ByVal ribbonBase As Object)
        ' Nothing is done for a null ribbon, and every reflection failure below is caught and
        ' ignored.
        If ribbonBase Is Nothing Then Return

        Try
            ' 1. Top-level Tabs
            Dim tabsProp = ribbonBase.GetType().GetProperty("Tabs")
            If tabsProp IsNot Nothing Then
                Dim tabs = tabsProp.GetValue(ribbonBase)
                If tabs IsNot Nothing Then
                    ' Tabs are walked first. The fields and properties below may reach the same
                    ' controls again, which the marker stripping in TranslateRibbonControl allows.
                    For Each tab As RibbonTab In CType(tabs, IEnumerable(Of RibbonTab))
                        TranslateRibbonControlRecursive(tab)
                    Next
                End If
            End If

            ' 2. Legacy/Attribute style fields
            Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
            ' Both public and non-public instance fields are read, so designer-declared controls
            ' are visited even when they are not reached through Tabs.
            Dim fields = ribbonBase.GetType().GetFields(flags)
            For Each field As FieldInfo In fields
                TranslateRibbonControlRecursive(field.GetValue(ribbonBase))
            Next

            ' 3. Property style components
            Dim props = ribbonBase.GetType().GetProperties(flags)
            For Each prop As PropertyInfo In props
                ' Only readable, non-indexed properties
                If prop.CanRead AndAlso prop.GetIndexParameters().Length = 0 Then
                    ' Each property getter has its own try, so one getter that throws does not
                    ' stop the remaining properties.
                    Try
                        TranslateRibbonControlRecursive(prop.GetValue(ribbonBase))
                    Catch
                    End Try
                End If
            Next

        Catch ex As Exception
            ' Fallback protection: Ignore reflection noise
        End Try
    End Sub

    ''' <summary>
    ''' Translates the object itself, then descends into any Groups and then any Items collection
    ''' found by name through reflection.
    ''' </summary>
    Private Sub TranslateRibbonControlRecursive(ByVal curCtrl As Object)
        If curCtrl Is Nothing Then Return
        TranslateRibbonControl(curCtrl)

        ' One exception anywhere in this block, for example from a failed cast, ends the walk for
        ' this node without an error.
        Try
            ' Check for Groups
            Dim groupsProp = curCtrl.GetType().GetProperty("Groups")
            If groupsProp IsNot Nothing Then
                Dim groups = groupsProp.GetValue(curCtrl)
                If groups IsNot Nothing Then
                    For Each group As RibbonGroup In CType(groups, IEnumerable(Of RibbonGroup))
                        TranslateRibbonControlRecursive(group)
                    Next
                End If
            End If

            ' Check for Items (Buttons, Splits, Boxes)
            Dim itemsProp = curCtrl.GetType().GetProperty("Items")
            If itemsProp IsNot Nothing Then
                Dim items = itemsProp.GetValue(curCtrl)
                If items IsNot Nothing Then
                    For Each item As RibbonControl In CType(items, IEnumerable(Of RibbonControl))
                        TranslateRibbonControlRecursive(item)
                    Next
                End If
            End If
        Catch
        End Try
    End Sub

    Public Property CurrentLanguage As String
        Get
            Return _currentLanguage
        End Get
        Set(ByVal value As String)
            ' Setting the property goes through SetLanguage, so the culture and the
            ' case-insensitive cache are rebuilt. Controls are not retranslated until ApplyTo or
            ' ApplyToRibbon runs again.
            SetLanguage(value)
        End Set
    End Property

    Private Sub TranslateRibbonControl(ByVal baseCtrl As Object)
        Dim iName As String
        Try
            ' 1) Identify the Ribbon ID via Reflection (.Name is reliable for ID)
            Dim nameProp = baseCtrl.GetType().GetProperty("Name")
            ' Objects without a string Name are skipped, because every Ribbon key is built from
            ' that name.
            If nameProp Is Nothing Then Return

            iName = TryCast(nameProp.GetValue(baseCtrl), String)
            If String.IsNullOrEmpty(iName) Then Return

            ' 2) Translate Label and handle Language Checkmarks
            Dim labelProp = baseCtrl.GetType().GetProperty("Label")
            If labelProp IsNot Nothing AndAlso labelProp.CanWrite Then
                ' When no "Ribbon.{Name}.Label" key exists, the current label is kept and only its
                ' checkmark is updated.
                Dim transLabel = GetRibbonString($"{iName}.Label")
                If String.IsNullOrEmpty(transLabel) Then
                    transLabel = TryCast(labelProp.GetValue(baseCtrl), String)
                End If

                If Not String.IsNullOrEmpty(transLabel) Then
                    ' Logic for Checkmarks: Identify if this button is a language selector
                    Dim isLanguageBtn = False
                    Dim targetLang = ""
                    ' Button names are matched in lower case to the culture codes they select. Any
                    ' other name leaves isLanguageBtn False.
                    Select Case iName.ToLower()
                        Case "btnarabic" : targetLang = "ar" : isLanguageBtn = True
                        Case "btnenglish" : targetLang = "en" : isLanguageBtn = True
                        Case "btngerman" : targetLang = "de" : isLanguageBtn = True
                        Case "btnitalian" : targetLang = "it" : isLanguageBtn = True
                        Case "btnspanish" : targetLang = "es" : isLanguageBtn = True
                        Case "btnfrench" : targetLang = "fr" : isLanguageBtn = True
                        Case "btnportuguese" : targetLang = "pt" : isLanguageBtn = True
                        Case "btnchinese" : targetLang = "zh-Hans" : isLanguageBtn = True
                        Case "btnjapanese" : targetLang = "ja" : isLanguageBtn = True
                        Case "btnrussian" : targetLang = "ru" : isLanguageBtn = True
                    End Select

                    ' Clean existing markers
                    If transLabel.StartsWith("• ") Then
                        transLabel = transLabel.Substring(2)
                    ElseIf transLabel.StartsWith("✔ ") Then
                        transLabel = transLabel.Substring(2)
                    End If

                    ' Add checkmark if active
                    If isLanguageBtn AndAlso _currentLanguage = targetLang Then
                        transLabel = "✔ " & transLabel
                    End If

                    labelProp.SetValue(baseCtrl, transLabel)
                End If
            End If

            ' 3) Translate ScreenTip (for Hovers)
            Dim tipProp = baseCtrl.GetType().GetProperty("ScreenTip")
            If tipProp IsNot Nothing AndAlso tipProp.CanWrite Then
                ' ScreenTip and SuperTip are changed only when their own Ribbon key exists;
                ' otherwise the current text stays.
                Dim transTip = GetRibbonString($"{iName}.ScreenTip")
                If Not String.IsNullOrEmpty(transTip) Then
                    tipProp.SetValue(baseCtrl, transTip)
                End If
            End If

            ' 4) Translate SuperTip (common in RibbonButton/SplitButton)
            Dim superTipProp = baseCtrl.GetType().GetProperty("SuperTip")
            If superTipProp IsNot Nothing AndAlso superTipProp.CanWrite Then
                Dim transSuper = GetRibbonString($"{iName}.SuperTip")
                If Not String.IsNullOrEmpty(transSuper) Then
                    superTipProp.SetValue(baseCtrl, transSuper)
                End If
            End If

        Catch
        End Try
    End Sub
End Class
