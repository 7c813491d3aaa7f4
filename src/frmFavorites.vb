' Lets the user choose, in a checkable tree, which ribbon features go into the two favorites menus
' on Ribbon1, and keeps each choice as a Boolean value under one per-user registry key. On load,
' add_nodes seeds every value with False the first time it runs. It then builds a single DOSE root
' whose nodes show localized text, carry their registry value name in Tag, and take their check
' state from the stored value. Checking a node pushes the state down to all its descendants and
' re-evaluates its ancestors. OK writes every node back, rebuilds both menus and closes; Cancel
' closes without writing.
Imports System.Drawing.Text
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Win32

Public Class frmFavorites
    Dim fnt As Font
    ''' <summary>
    ''' Shared handle to the form instance, set in Load, so shared code can reach the open dialog
    ''' without a reference being passed in.
    ''' </summary>
    Public Shared f As frmFavorites
    ''' <summary>
    ''' loads all dose_for_excel tabs features into the tree...
    ''' </summary>
    Private Sub frmFavorites_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With Resume Next, a failing step such as localization is skipped and the tree is still
        ' built.
        On Error Resume Next
        ' Assigned before anything else so the shared handle points at this instance even if a
        ' later step fails.
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Check boxes have to be on before the tree is filled, because each node's Checked value
        ' is what the user edits and what OK saves.
        TreeView1.CheckBoxes = True
        ' Builds the tree from the stored values; it also seeds the registry key on first run, so
        ' the key exists before any node reads it.
        add_nodes()
    End Sub
    ''' <summary>
    ''' saving the actions by click on the ok button in form select from favorites...
    ''' </summary>
    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        On Error Resume Next
        ' Flattens the tree depth first, parent before children, so every node at every level,
        ' including group nodes, is written and not just the leaves.
        Dim AllNodes As List(Of TreeNode) = GetAllNodes(TreeView1)
        For Each n As TreeNode In AllNodes
            ' Tag holds the untranslated key given to MakeNode or AddTranslatedChildNode, while
            ' Text is the localized caption. Saving under Tag keeps the stored names the same in
            ' every UI language, and add_nodes reads them back by those same names.
            If n.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(n.Tag.ToString()) Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", n.Tag.ToString(), n.Checked)
            Else
                ' Fallback for a node without a Tag. Its translated caption becomes the value
                ' name, so it would only match add_nodes' reads when the caption equals the key.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", n.Text, n.Checked)
            End If
        Next

        ' Both menus are emptied and refilled in the same order: the "Add Favorites..." button
        ' first, then a separator, then whatever Favorites and Favorites1 append.
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Clear()
        Globals.Ribbons.Ribbon1.mnuFavorites1.Items.Clear()
        ' Created through the ribbon Factory because ribbon controls added at run time must come
        ' from it, not from New.
        Dim btnFavorites As RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        btnFavorites.Label = "Add Favorites..."
        btnFavorites.Tag = "Add Favorites..."
        btnFavorites.Name = "btnFavorites"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(btnFavorites)
        ' The new buttons are fresh objects, so their click handlers have to be wired again each
        ' time the menus are rebuilt; the old buttons went away with Clear.
        AddHandler btnFavorites.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites_Click

        Dim btnFavorites1 As RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton
        btnFavorites1.Label = "Add Favorites..."
        btnFavorites1.Tag = "Add Favorites..."
        btnFavorites1.Name = "btnFavorites1"
        Globals.Ribbons.Ribbon1.mnuFavorites1.Items.Add(btnFavorites1)
        AddHandler btnFavorites1.Click, AddressOf Globals.Ribbons.Ribbon1.btnFavorites1_Click

        ' One separator per menu, because a single ribbon control instance can sit in only one
        ' Items collection.
        Dim Separator15 As RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        Separator15.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites.Items.Add(Separator15)
        Dim Separator150 As RibbonSeparator = Globals.Ribbons.Ribbon1.Factory.CreateRibbonSeparator
        Separator150.Name = "Separator15"
        Globals.Ribbons.Ribbon1.mnuFavorites1.Items.Add(Separator150)

        ' The registry values were written above, before these calls, so anything these methods
        ' read from the key already reflects this dialog's choices.
        Globals.Ribbons.Ribbon1.Favorites()
        Globals.Ribbons.Ribbon1.Favorites1()
        ' Closing ends the dialog after saving. A later open runs Load again and rebuilds the tree
        ' from the registry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared, so the menus can be refreshed without opening the dialog. Unlike btnok_Click it
    ''' keeps the existing "Add Favorites..." button instead of recreating it, and removes every
    ''' other item, separators included, before calling Favorites or Favorites1.
    ''' </summary>
    Public Shared Sub show_hide_tabs()
        ' Iterates over a copy of Items, because removing from the collection while a For Each
        ' walks it directly would invalidate the enumerator.
        For Each itm As RibbonControl In New List(Of RibbonControl)(Globals.Ribbons.Ribbon1.mnuFavorites.Items)
            If itm.Name <> "btnFavorites" Then
                Globals.Ribbons.Ribbon1.mnuFavorites.Items.Remove(itm)
            End If
        Next
        ' Called only after the old items are gone, so entries from the previous build do not stay
        ' behind next to the new ones.
        Globals.Ribbons.Ribbon1.Favorites()
        For Each itm As RibbonControl In New List(Of RibbonControl)(Globals.Ribbons.Ribbon1.mnuFavorites1.Items)
            If itm.Name <> "btnFavorites1" Then
                Globals.Ribbons.Ribbon1.mnuFavorites1.Items.Remove(itm)
            End If
        Next
        ' Same sequence for the second menu, whose kept button is named btnFavorites1.
        Globals.Ribbons.Ribbon1.Favorites1()
    End Sub
    ''' <summary>
    ''' cancel from form
    ''' </summary>
    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Walks every root and settles each group node's check from its descendants, bottom up.
    ''' </summary>
    Private Sub InitializeParentStates()
        ' Loop through all root nodes and initialize their check state based on children
        For Each rootNode As TreeNode In TreeView1.Nodes
            InitializeParentStatesRecursive(rootNode)
        Next
    End Sub
    ''' <summary>
    ''' Post-order: children are settled before the node, so a group's count uses the children's
    ''' final states. For example, the Select group is judged only after its six items are final,
    ''' and then Editing is judged after Select.
    ''' </summary>
    Private Sub InitializeParentStatesRecursive(ByVal node As TreeNode)
        ' Recurse into child nodes first to ensure children have correct states
        For Each childNode As TreeNode In node.Nodes
            InitializeParentStatesRecursive(childNode)
        Next
        ' Initialize check state for this node if it has children
        If node.Nodes.Count > 0 Then
            UpdateParentCheckState(node)
        End If
    End Sub
    ''' <summary>
    ''' Same traversal and result as InitializeParentStates; the two differ only in name.
    ''' </summary>
    Private Sub RestoreParentStates()
        ' Loop through all root nodes and restore their check state based on children
        For Each rootNode As TreeNode In TreeView1.Nodes
            RestoreParentStatesRecursive(rootNode)
        Next
    End Sub

    ''' <summary>
    ''' Post-order like InitializeParentStatesRecursive, for the same reason: each child is settled
    ''' before its parent is counted.
    ''' </summary>
    Private Sub RestoreParentStatesRecursive(ByVal node As TreeNode)
        ' Recurse into child nodes first to ensure children have correct states
        For Each childNode As TreeNode In node.Nodes
            RestoreParentStatesRecursive(childNode)
        Next

        ' Restore check state for this node if it has children
        If node.Nodes.Count > 0 Then
            UpdateParentCheckState(node)
        End If
    End Sub
    ''' <summary>
    ''' Walks from the changed node's parent up to the root, re-judging each ancestor in turn. The
    ''' node itself is left as the user set it, and a root node has no parent, so the loop does not
    ''' run for it.
    ''' </summary>
    Private Sub UpdateParentStates(ByVal startNode As TreeNode)
        ' Start from the parent of the changed node
        Dim currentNode As TreeNode = startNode.Parent
        While currentNode IsNot Nothing
            ' Update or restore the check state of the current node based on its children
            UpdateParentCheckState(currentNode)
            ' Stops when Parent is Nothing, that is, after the top-level DOSE node has been
            ' handled.
            currentNode = currentNode.Parent
        End While
    End Sub
    ''' <summary>
    ''' Looks only at direct children, not deeper descendants. All checked sets the parent checked,
    ''' none checked clears it, and a mix leaves it as it was. For example, with three children and
    ''' two checked, the count is 2, which is neither 3 nor 0, so the parent keeps its current
    ''' state.
    ''' </summary>
    Private Sub UpdateParentCheckState(ByVal parentNode As TreeNode)
        ' Count the number of checked children to determine the parent's check state
        If parentNode.Nodes.Count = 0 Then Exit Sub ' Skip if parentNode has no children

        ' The count is compared with Nodes.Count below, so a leaf is excluded by the early exit
        ' above; otherwise a leaf's count of 0 would equal 0 and mark it checked.
        Dim checkedChildrenCount As Integer = 0
        For Each childNode As TreeNode In parentNode.Nodes
            If childNode.Checked Then
                checkedChildrenCount += 1
            End If
        Next
        ' Update or restore the parent node's check state based on the count of checked children
        If checkedChildrenCount = parentNode.Nodes.Count Then
            ' Checked is set even when it is already True. The AfterCheck handler detaches itself
            ' around these calls so this does not recurse.
            parentNode.Checked = True ' All children are checked, so set the parent to checked
        ElseIf checkedChildrenCount = 0 Then
            parentNode.Checked = False ' No children are checked, so set the parent to unchecked
        End If
    End Sub

    ''' <summary>
    ''' Runs once per user change. Setting Checked on other nodes inside this handler would raise
    ''' AfterCheck again for each of them. With the handler detached, one click cascades exactly
    ''' once, and parents changed here do not push their state back down to their other children.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        ' Temporarily remove the event handler
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        ' A group's new state is copied to its whole subtree; a leaf only affects its ancestors.
        If e.Node.Nodes.Count > 0 Then
            CheckAllChildNodes(e.Node)
        End If
        ' Ancestors are re-judged after the subtree is updated, so the counts see the new child
        ' states. For example, checking the last unchecked item under Select makes Select checked,
        ' then Editing is checked too if all its children are now checked.
        UpdateParentStates(e.Node)
        ' Re-add the event handler
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub
    ''' <summary>
    ''' Depth first: each child takes the parent's state, then passes it on to its own children, so
    ''' every descendant at any depth ends with the same state.
    ''' </summary>
    Private Sub CheckAllChildNodes(ByVal parentNode As TreeNode)
        ' Set all child nodes to the same check state as the parentNode
        For Each childNode As TreeNode In parentNode.Nodes
            ' Reads parentNode.Checked on every iteration; that is the value the caller just set,
            ' so all siblings get the same value.
            childNode.Checked = parentNode.Checked ' Apply the checked state to each child
            CheckAllChildNodes(childNode) ' Recursively handle children of the child node
        Next
    End Sub
    ''' <summary>
    ''' Scans every descendant, not only direct children. The ByRef flag is only ever lowered to
    ''' False and never set back to True, so the caller must pass True in, and one unchecked node
    ''' anywhere below makes the result False.
    ''' </summary>
    Private Sub IsEveryChildChecked(ByVal parentNode As TreeNode, ByRef checkValue As Boolean)
        ' Only set checkValue to False if a child is unchecked
        For Each childNode As TreeNode In parentNode.Nodes
            ' Check recursively for all descendants
            IsEveryChildChecked(childNode, checkValue)
            ' If any child node is unchecked, return false for the check value
            If Not childNode.Checked Then
                ' No early exit: the walk visits the rest of the subtree anyway, and the flag
                ' simply stays False.
                checkValue = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Upward walk that only ever checks parents, never unchecks them. It stops at the first
    ''' ancestor that has any unchecked descendant, so the ancestors above that one are left
    ''' untouched.
    ''' </summary>
    Private Sub ShouldParentsBeChecked(ByVal startNode As TreeNode)
        Dim current As TreeNode = startNode.Parent
        If current IsNot Nothing Then ' Check if there's a parent to process
            ' Starts as True because IsEveryChildChecked can only lower the flag.
            Dim shouldBeChecked As Boolean = True ' Assume all children are checked
            ' Check each child of the parent
            IsEveryChildChecked(current, shouldBeChecked)
            ' If all children are checked, then the parent should also be checked
            If shouldBeChecked Then
                ' The parent is marked checked before recursing, so its own parent's scan sees it
                ' as checked.
                current.Checked = True
                ' Recursively check the parent's parent
                ShouldParentsBeChecked(current)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Node for a group that the caller fills and attaches later. Text is the localized caption and
    ''' Tag the untranslated key used as the registry value name.
    ''' </summary>
    Private Function MakeNode(key As String) As TreeNode
        Return New TreeNode(LocalizationService.T(key)) With {.Tag = key}
    End Function

    ''' <summary>
    ''' Builds the node the same way as MakeNode, but also attaches it and returns it, so the caller
    ''' can set Checked in the same statement.
    ''' </summary>
    Private Function AddTranslatedChildNode(nodes As TreeNodeCollection, key As String) As TreeNode
        Dim n As New TreeNode(LocalizationService.T(key))
        n.Tag = key
        nodes.Add(n)
        Return n
    End Function

    ''' <summary>
    ''' Builds the whole tree in memory under rootDose and adds it to TreeView1 in one call at the
    ''' end. Each node's state is read by its key: a value stored as "True" converts to checked,
    ''' while "False" or a missing value gives unchecked.
    ''' </summary>
    Sub add_nodes()
        ' Resume Next lets one failed registry read or write be skipped without abandoning the
        ' rest of the tree.
        On Error Resume Next
        ' DOSE works as a marker for first use: if it has never been stored, none of the entries
        ' are assumed to exist and all of them are seeded below.
        Dim rr As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "DOSE", Nothing)
        If rr = "" Then
            ' Makes sure the key exists before the seeding writes; Close releases the handle at
            ' once, because only the key's existence matters here.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites").Close()
            Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", False).Close()
            ' SetValue stores a Boolean as text, so later reads return "True" or "False", and
            ' CType turns that back into a Boolean.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "DOSE", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "View", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Navigation", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Work Area", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Reading Layout", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Row to Column", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Editing", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Format", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Text", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Used Range", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extend selection to the last used row", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extend selection to the last used column", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Merged Cells", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Interval Rows / Columns", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Specific Cells", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Color / Delete Rows", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Columns", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Trim Spaces", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Blank Rows and Columns", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Add Text...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extract Text...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove by Position...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Reverse Text Order...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Title Rows...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Fill Blank Cells...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Batch Insert Or Delete Check Boxes", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Batch Insert Or Delete Option Buttons", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Alternate Row / Column Shading...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Illustrations and Objects", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove All Macros...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Date Picker", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Change Case", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Merge", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Split", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove Characters...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Comments", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Write Amounts", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Random Data", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Barcode", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Filter", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Clear", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Format", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Cell Format", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Duplicates", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Count by Color", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets group", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Export", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Files Lister", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Convert Hyperlinks...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets Names to Hyperlinks...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Sheets", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sort Sheets", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Info.", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Words", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Chars", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Backup", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Languages", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Help", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Online Help", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Video Tutorials", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Register...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "About...", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Formula", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Functions", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Formula Helper", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Data Cleaning", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Comparison", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Compare Sheets", False)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Compare Lists", False)
            ' Registry value names are case-insensitive, so this entry is the one read back as
            ' "Settings" for the Settings group.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "settings", False)
        End If

        ' Root: DOSE
        Dim rootDose As TreeNode = MakeNode("DOSE")
        ' The default argument is Nothing here and False in most later reads. Either way a missing
        ' value converts to False, so the node starts unchecked.
        rootDose.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "DOSE", Nothing), Boolean)

        ' View
        Dim nodeView As TreeNode = MakeNode("View")
        nodeView.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "View", Nothing), Boolean)
        ' Child of View; it is attached to nodeView before nodeView is attached to the root, so
        ' the tree is complete before TreeView1 sees it.
        AddTranslatedChildNode(nodeView.Nodes, "Navigation").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Navigation", Nothing), Boolean)
        AddTranslatedChildNode(nodeView.Nodes, "Work Area").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Work Area", Nothing), Boolean)
        AddTranslatedChildNode(nodeView.Nodes, "Reading Layout").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Reading Layout", Nothing), Boolean)
        AddTranslatedChildNode(nodeView.Nodes, "Row to Column").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Row to Column", Nothing), Boolean)
        ' Attaching order sets display order: View, Editing, Sheets, Info., Formula, Data
        ' Cleaning, Comparison, then Settings.
        rootDose.Nodes.Add(nodeView)

        ' Editing
        Dim nodeEditing As TreeNode = MakeNode("Editing")
        ' Editing is a two-level group. Select, Insert, Delete, Text, Format and Links are
        ' subgroups, and Comments, Filter and Clear are leaves directly under it.
        nodeEditing.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Editing", False), Boolean)

        Dim nodeSelect As TreeNode = MakeNode("Select")
        nodeSelect.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Select Used Range").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Used Range", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Extend selection to the last used row").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extend selection to the last used row", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Extend selection to the last used column").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extend selection to the last used column", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Select Merged Cells").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Merged Cells", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Select Interval Rows / Columns").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Interval Rows / Columns", False), Boolean)
        AddTranslatedChildNode(nodeSelect.Nodes, "Select Specific Cells").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Select Specific Cells", False), Boolean)
        nodeEditing.Nodes.Add(nodeSelect)

        Dim nodeInsert As TreeNode = MakeNode("Insert")
        nodeInsert.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Insert Title Rows...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Title Rows...", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Insert Blank Rows and Columns").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Blank Rows and Columns", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Insert Random Data").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Random Data", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Insert Barcode").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Insert Barcode", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Date Picker").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Date Picker", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Fill Blank Cells...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Fill Blank Cells...", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Batch Insert Or Delete Check Boxes").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Batch Insert Or Delete Check Boxes", False), Boolean)
        AddTranslatedChildNode(nodeInsert.Nodes, "Batch Insert Or Delete Option Buttons").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Batch Insert Or Delete Option Buttons", False), Boolean)
        nodeEditing.Nodes.Add(nodeInsert)


        Dim nodeDelete As TreeNode = MakeNode("Delete")
        nodeDelete.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete", False), Boolean)
        AddTranslatedChildNode(nodeDelete.Nodes, "Color / Delete Rows").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Color / Delete Rows", False), Boolean)
        AddTranslatedChildNode(nodeDelete.Nodes, "Delete Columns").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Columns", False), Boolean)
        AddTranslatedChildNode(nodeDelete.Nodes, "Delete Illustrations and Objects").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Illustrations and Objects", False), Boolean)
        AddTranslatedChildNode(nodeDelete.Nodes, "Remove All Macros...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove All Macros...", False), Boolean)
        nodeEditing.Nodes.Add(nodeDelete)

        Dim nodeText As TreeNode = MakeNode("Text")
        nodeText.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Text", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Add Text...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Add Text...", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Extract Text...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Extract Text...", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Trim Spaces").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Trim Spaces", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Remove by Position...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove by Position...", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Remove Characters...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Remove Characters...", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Change Case").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Change Case", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Reverse Text Order...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Reverse Text Order...", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Split").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Split", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Merge").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Merge", False), Boolean)
        AddTranslatedChildNode(nodeText.Nodes, "Write Amounts").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Write Amounts", False), Boolean)
        nodeEditing.Nodes.Add(nodeText)

        Dim nodeFormat As TreeNode = MakeNode("Format")
        nodeFormat.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Format", False), Boolean)
        AddTranslatedChildNode(nodeFormat.Nodes, "Alternate Row / Column Shading...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Alternate Row / Column Shading...", False), Boolean)
        AddTranslatedChildNode(nodeFormat.Nodes, "Cell Format").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Cell Format", False), Boolean)
        AddTranslatedChildNode(nodeFormat.Nodes, "Duplicates").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Duplicates", False), Boolean)
        AddTranslatedChildNode(nodeFormat.Nodes, "Count by Color").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Count by Color", False), Boolean)
        nodeEditing.Nodes.Add(nodeFormat)

        ' Links reads no stored value of its own, so it is built unchecked; on OK its state is
        ' still written under the key Links.
        Dim nodeLinks As TreeNode = MakeNode("Links")
        AddTranslatedChildNode(nodeLinks.Nodes, "Convert Hyperlinks...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Convert Hyperlinks...", False), Boolean)
        AddTranslatedChildNode(nodeLinks.Nodes, "Sheets Names to Hyperlinks...").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets Names to Hyperlinks...", False), Boolean)
        nodeEditing.Nodes.Add(nodeLinks)

        ' These three leaves are added after the subgroups, so they appear at the end of Editing.
        AddTranslatedChildNode(nodeEditing.Nodes, "Comments").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Comments", False), Boolean)
        AddTranslatedChildNode(nodeEditing.Nodes, "Filter").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Filter", False), Boolean)
        AddTranslatedChildNode(nodeEditing.Nodes, "Clear").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Clear", False), Boolean)
        rootDose.Nodes.Add(nodeEditing)

        Dim nodeSheets As TreeNode = MakeNode("Sheets")
        ' The group has a value of its own: "Sheets" is the Info group's Sheets item.
        nodeSheets.Tag = "Sheets group"
        ' Read by the Tag key, so the group's state and the Info group's Sheets item are stored
        ' separately.
        nodeSheets.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets group", False), Boolean)
        AddTranslatedChildNode(nodeSheets.Nodes, "Export").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Export", False), Boolean)
        AddTranslatedChildNode(nodeSheets.Nodes, "Files Lister").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Files Lister", False), Boolean)
        AddTranslatedChildNode(nodeSheets.Nodes, "Delete Sheets").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Delete Sheets", False), Boolean)
        AddTranslatedChildNode(nodeSheets.Nodes, "Sort Sheets").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sort Sheets", False), Boolean)
        rootDose.Nodes.Add(nodeSheets)

        Dim nodeInfo As TreeNode = MakeNode("Info.")
        nodeInfo.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Info.", False), Boolean)
        AddTranslatedChildNode(nodeInfo.Nodes, "Sheets").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Sheets", False), Boolean)
        AddTranslatedChildNode(nodeInfo.Nodes, "Words").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Words", False), Boolean)
        AddTranslatedChildNode(nodeInfo.Nodes, "Chars").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Chars", False), Boolean)
        rootDose.Nodes.Add(nodeInfo)

        Dim nodeFormula As TreeNode = MakeNode("Formula")
        nodeFormula.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Formula", False), Boolean)
        AddTranslatedChildNode(nodeFormula.Nodes, "Functions").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Functions", False), Boolean)
        AddTranslatedChildNode(nodeFormula.Nodes, "Formula Helper").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Formula Helper", False), Boolean)
        rootDose.Nodes.Add(nodeFormula)

        ' Data Cleaning
        Dim nodeDataCleaning As TreeNode = MakeNode("Data Cleaning")
        nodeDataCleaning.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Data Cleaning", False), Boolean)
        ' Parent and child share the key Data Cleaning, so both load the same state. On OK the
        ' child is written after the parent in the depth-first order, so the child's state is what
        ' ends up stored.
        AddTranslatedChildNode(nodeDataCleaning.Nodes, "Data Cleaning").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Data Cleaning", False), Boolean)
        rootDose.Nodes.Add(nodeDataCleaning)

        ' Comparison
        Dim nodeComparison As TreeNode = MakeNode("Comparison")
        nodeComparison.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Comparison", False), Boolean)
        AddTranslatedChildNode(nodeComparison.Nodes, "Compare Sheets").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Compare Sheets", False), Boolean)
        AddTranslatedChildNode(nodeComparison.Nodes, "Compare Lists").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Compare Lists", False), Boolean)
        rootDose.Nodes.Add(nodeComparison)

        ' Settings
        Dim nodeSettings As TreeNode = MakeNode("Settings")
        ' Backup is this group's only child, so checking or clearing it makes the group match
        ' through UpdateParentCheckState.
        nodeSettings.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Settings", False), Boolean)
        AddTranslatedChildNode(nodeSettings.Nodes, "Backup").Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DFEtabsFavorites", "Backup", False), Boolean)
        rootDose.Nodes.Add(nodeSettings)

        ' Only this one call puts the tree into the control; all the nodes above were built and
        ' checked before it is displayed.
        TreeView1.Nodes.Add(rootDose)

    End Sub
    ''' <summary>
    ''' Returns every node in depth-first pre-order, each parent before its children. For the
    ''' Editing branch the order starts Editing, Select, Select Used Range, and so on, which decides
    ''' which write wins when two nodes share a key.
    ''' </summary>
    Private Function GetAllNodes(TV As TreeView) As List(Of TreeNode)
        Dim allNodes As New List(Of TreeNode)
        ' Each root is added by the helper before any of its descendants.
        For Each n As TreeNode In TV.Nodes
            GetAllNodes(n, allNodes)
        Next
        Return allNodes
    End Function
    ' Recursive helper function
    Private Sub GetAllNodes(tn As TreeNode, allNodes As List(Of TreeNode))
        ' The node is added before its children are visited, which gives the pre-order that
        ' btnok_Click relies on for the write order.
        allNodes.Add(tn)
        For Each x As TreeNode In tn.Nodes
            GetAllNodes(x, allNodes)
        Next
    End Sub

End Class
