' A dialog that lists every character, item or location in a project and lets the user add, edit,
' delete, find, sort, print and drag rows to reorder them. The constructor stores the project and
' the record type and subscribes to the project's add, remove and save events. ShowDialog shows or
' hides the type-switch buttons, then runs Setup and FillList before showing the form modally.
' FillList rebuilds the ListView through clsFillList and then calls SaveSortOrder, so each
' record's stored SortOrder follows the row order on screen. Switching type saves the old type's
' order and columns first, and FormClosing removes the project handlers whatever the close reason.
Option Strict Off
Option Explicit On

Imports TalbeFen
Imports SJVars
Imports System
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Lorbeto


Namespace yWriter5
Public Class frmList
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True by Cancel and to False by OK. Both buttons only hide the form, so the caller
    ''' reads this flag afterwards.
    ''' </summary>
    Public Cancelled As Boolean

    ''' <summary>
    ''' Builds the list rows for each record type. Each row's Tag holds the record ID, which every
    ''' handler below reads back with CInt.
    ''' </summary>
    Private cFill As clsFillList

    ' private variables
    Private SuppressChange As Boolean
    ''' <summary>
    ''' Record type currently shown. It picks the fill, edit, delete, sort and print branch, and the
    ''' column-settings key "ShowList" followed by its number.
    ''' </summary>
    Private eType As eRecord
    ''' <summary>
    ''' Set during a bulk delete so FillList does nothing. Project Removed events call FillList,
    ''' which would otherwise clear the list while SelectedItems is still being walked.
    ''' </summary>
    Private SuspendRedraw As Boolean
    Private OnlyMajor As Boolean

    Private cProject As yW5Lib.clsProject
    ''' <summary>
    ''' Bounds of the row last highlighted as a drop target. It is handed to clsListItemHighlight
    ''' during DragOver and invalidated on drop or leave so the highlight is painted away.
    ''' </summary>
    Private HighlightedItem As System.Drawing.Rectangle

    ''' <summary>
    ''' These are declared WithEvents so their PrintProgress events reach the status-bar handler
    ''' near the end of the class.
    ''' </summary>
    Private WithEvents cPrLoc As clsPrintLocationList
    Private WithEvents cPrItem As clsPrintItemList
    Private WithEvents cPrChar As clsPrintCharList

    ''' <summary>
    ''' Handlers added here are removed only in FormClosing. Until then, any add, remove or save on
    ''' the project refills the list through cProject_Updated.
    ''' </summary>
    Public Sub New(ByVal Project As yW5Lib.clsProject, ByVal RecordType As eRecord)
        InitializeComponent()
        cProject = Project
        eType = RecordType
        cFill = New clsFillList
        cPrChar = New clsPrintCharList
        cPrLoc = New clsPrintLocationList
        cPrItem = New clsPrintItemList
        AddProjectHandlers()
    End Sub

    ' My methods
    Public Overloads Function ShowDialog(ByVal AllowSwitching As Boolean) As System.Windows.Forms.DialogResult

        If AllowSwitching Then
            tsbItems.Visible = True
            tsbLocations.Visible = True
            tsbChar.Visible = True
            tsbSep.Visible = True
        Else
            tsbItems.Visible = False
            tsbLocations.Visible = False
            tsbChar.Visible = False
            tsbSep.Visible = False
        End If

        ' Don't show last focused item
        ListItems.FocusedItem = Nothing
        ' Setup sets the title and FillList loads the rows. Both read eType, which the constructor
        ' or a switch button has already set.
        Setup()
        FillList()
        Return MyBase.ShowDialog

    End Function

    Private Sub Setup()

        ' Setup the form to display: Characters, Locations or Items

        Try

            ' For eItem the title becomes "All items (Drag/drop to rearrange the order)". An
            ' unknown type gives "All s", because eTypeString returns an empty string.
            Me.Text = "All " & eTypeString(eType) & "s"

            Me.Text = Me.Text & " (Drag/drop to rearrange the order)"

        Catch ex As System.Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    ''' <summary>
    ''' Returns a lowercase singular noun and callers add the "s". Any other eRecord value returns
    ''' an empty string.
    ''' </summary>
    Private Function eTypeString(ByVal eType As eRecord) As String

        ' Return string representing eRecord type
        Select Case eType

            Case eRecord.eCharacter

                eTypeString = "character"

            Case eRecord.eItem

                eTypeString = "item"

            Case eRecord.eLocation

                eTypeString = "location"

            Case Else

                eTypeString = ""

        End Select

    End Function

    Private Sub FillList()
        ' Fill the list with the records of the current type
        Dim sFocusedKey As String

        On Error GoTo ErrHandler

        ' While a bulk delete runs, tsbDel_Click calls this once itself after the last removal.
        If SuspendRedraw Then Exit Sub

        ' The focused row is remembered by its Name so focus can be put back after Clear rebuilds
        ' every row.
        sFocusedKey = ""
        If ListItems.FocusedItem IsNot Nothing Then
            sFocusedKey = ListItems.FocusedItem.Name
        End If

        ListItems.Items.Clear()
        ' Column layout is read per type before filling, so each record type keeps its own widths
        ' under its own key.
        cSettings.ReadColumnSettings("ShowList" & CStr(eType), ListItems)

        Select Case eType
            Case eRecord.eCharacter
                chkOnlyMajor.Visible = True
                ' Only the character list has the major-only filter. The checkbox is hidden for
                ' the other types.
                cFill.FillAllCharList(cProject, ListItems, chkOnlyMajor.Checked)
            Case eRecord.eItem
                chkOnlyMajor.Visible = False
                cFill.FillAllItems(cProject, ListItems)
            Case eRecord.eLocation
                chkOnlyMajor.Visible = False
                cFill.FillAllLocations(cProject, ListItems)
            Case Else
                ' An unknown type shows the message and exits before SaveSortOrder, so no stored
                ' order is touched.
                cLang.TransMsgBox("Fatal error: You can't display the fill/pick list without calling showform first.")
                Exit Sub
        End Select

        If ListItems.Items.Count > 0 Then
            ' Focus is restored only if a row had focus before the refill. If that row no longer
            ' exists, for example after a delete, focus falls back to the first row.
            If sFocusedKey <> "" Then
                If ListItems.FocusedItem IsNot Nothing Then
                    ListItems.Items(ListItems.FocusedItem.Index).Selected = False
                End If
                If Not ListItems.Items.ContainsKey(sFocusedKey) Then
                    sFocusedKey = ListItems.Items(0).Name
                End If
                ListItems.Items(sFocusedKey).Selected = True
                ListItems.FocusedItem = ListItems.Items(sFocusedKey)
                ListItems.FocusedItem.EnsureVisible()
            End If
            ' Delete, Edit and the list itself are enabled only when there is at least one row.
            tsbDel.Enabled = True
            tsbEdit.Enabled = True
            ListItems.Enabled = True
        Else
            tsbDel.Enabled = False
            tsbEdit.Enabled = False
            ListItems.Enabled = False
        End If

        ' Renumbers SortOrder from the rows just loaded. When characters are filtered to major
        ' ones, only the rows shown are renumbered.
        SaveSortOrder()
        cDelay.DoEvents()

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        ' Resume Next logs the error and carries on with the next statement, so one failing step
        ' does not stop the rest of the refill.
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one-based positions: with three rows, the records in Tag order on screen get
    ''' SortOrder 1, 2 and 3. FillList, the switch buttons and FormClosing all call this.
    ''' </summary>
    Private Sub SaveSortOrder()
        ' Store the current list order in the project data
        Dim ID As Integer
        Dim i As Integer

        On Error GoTo ErrHandler

        For i = 0 To ListItems.Items.Count - 1
            ' The Tag holds the record ID, so each project record is found by ID, not by its row
            ' position.
            ID = CInt(ListItems.Items(i).Tag)
            If eType = eRecord.eCharacter Then
                cProject.CharByID(ID).SortOrder = i + 1
            ElseIf eType = eRecord.eLocation Then
                cProject.LocationByID(ID).SortOrder = i + 1
            ElseIf eType = eRecord.eItem Then
                cProject.ItemByID(ID).SortOrder = i + 1
            End If
        Next i

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ' form event handling
    Private Sub chkOnlyMajor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOnlyMajor.CheckStateChanged

        ' Show/hide minor chars

        If SuppressChange Then Exit Sub

        ' OnlyMajor mirrors the checkbox, but FillList reads chkOnlyMajor.Checked directly when it
        ' filters.
        If chkOnlyMajor.CheckState = System.Windows.Forms.CheckState.Checked Then
            OnlyMajor = True
        Else
            OnlyMajor = False
        End If
        FillList()

    End Sub

    ''' <summary>
    ''' Creates a blank record first and then opens its editor. If the user saves, the list refills
    ''' and another blank record is offered. If the editor returns False, the blank record is
    ''' removed; in collaboration mode the character's title is read and reported before removal.
    ''' The loop ends at the first cancel, at an exception (Repeat stays False) or for an unknown
    ''' type.
    ''' </summary>
    Private Sub tsbAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbAdd.Click
        ' Add a new record, and keep adding while the user saves each one
        Dim Repeat As Boolean
        Dim ID As Integer

        Do
            Repeat = False

            Select Case eType
                Case eRecord.eCharacter
                    Try
                        ID = cProject.AddNewChar()
                        If EditChar(cProject, ID, 0) Then
                            Repeat = True
                        Else
                            If cProject.Collab Then
                                Dim oChar As yW5Lib.clsCharacter = cProject.CharByID(ID)
                                yW5Lib.modShared.cCollab.DeleteChar(ID, oChar.Title)
                            End If
                            cProject.RemoveCharByID(ID)
                        End If
                    Catch ex As System.Exception
                        cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    End Try

                Case eRecord.eItem
                    Try
                        ID = cProject.AddNewItem()
                        If modEditItem.EditItem(cProject, ID, 0) Then
                            Repeat = True
                        Else
                            cProject.RemoveItemByID(ID)
                        End If
                    Catch ex As System.Exception
                        cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    End Try

                Case eRecord.eLocation
                    Try
                        ID = cProject.AddNewLocation()
                        If EditLocation(cProject, ID, 0) Then
                            Repeat = True
                        Else
                            cProject.RemoveLocationByID(ID)
                        End If
                    Catch ex As System.Exception
                        cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    End Try

                Case Else
                    Exit Sub
            End Select

            ' Refilling between rounds shows the saved record in the list before the next editor
            ' opens.
            If Repeat Then FillList()
        Loop While Repeat

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The current type's order and column layout are stored under the old key before eType
    ''' changes, because FillList reads the key of the new type. FocusedItem is cleared so FillList
    ''' does not try to restore a row Name from the other type.
    ''' </summary>
    Private Sub tsbChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbChar.Click
        ' Switch to the character list

        If SuppressChange Then Exit Sub

        SaveSortOrder()

        ' When characters are already shown, the columns are not stored, so the reload re-reads
        ' the layout saved earlier.
        If eType <> eRecord.eCharacter Then
            cSettings.StoreColumnSettings("ShowList" & CStr(eType), ListItems)
        End If

        eType = eRecord.eCharacter
        ListItems.FocusedItem = Nothing
        Setup()
        FillList()
    End Sub

    ''' <summary>
    ''' Checks every selected character for viewpoint use before asking anything. One viewpoint
    ''' character cancels the whole delete and nothing is removed. After the user confirms, each
    ''' record's title is read before removal because cCollab needs it.
    ''' </summary>
    Private Sub tsbDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbDel.Click
        ' Delete the selected records
        Dim ID As Integer
        Dim lvi As ListViewItem
        Dim sCharName As String
        Dim sItemName As String
        Dim sLocationName As String

        On Error GoTo ErrHandler

        If ListItems.SelectedItems.Count = 0 Then Exit Sub

        If eType = eRecord.eCharacter Then
            For Each lvi In ListItems.SelectedItems
                ID = CInt(lvi.Tag)
                If cProject.IsViewpointSomewhere(ID) Then
                    cLang.TransMsgBox("You can't delete viewpoint characters. First change the viewpoint character for the scenes in question, then delete the character.")
                    Exit Sub
                End If
            Next
        End If

        If cLang.TransMsgBox("Are you sure you want to delete all selected " & eTypeString(eType) & "s?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' With SuspendRedraw set, Removed events raised by the project cannot clear ListItems
        ' while this loop still walks SelectedItems.
        SuspendRedraw = True

        For Each lvi In ListItems.SelectedItems
            ID = CInt(lvi.Tag)
            Select Case eType
                Case eRecord.eCharacter
                    sCharName = cProject.CharByID(ID).Title
                    yW5Lib.modShared.cCollab.DeleteChar(ID, sCharName)
                    cProject.RemoveCharByID(ID)
                Case eRecord.eItem
                    sItemName = cProject.ItemByID(ID).Title
                    yW5Lib.modShared.cCollab.DeleteItem(ID, sItemName)
                    cProject.RemoveItemByID(ID)
                Case eRecord.eLocation
                    sLocationName = cProject.LocationByID(ID).Title
                    yW5Lib.modShared.cCollab.DeleteLocation(ID, sLocationName)
                    cProject.RemoveLocationByID(ID)
            End Select
        Next

        SuspendRedraw = False
        ' One refill after all removals also renumbers SortOrder for the records that remain.
        FillList()

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ''' <summary>
    ''' Opens the editor for the focused row only, using its Tag as the record ID. Other selected
    ''' rows are ignored.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbEdit.Click
        ' Edit the focused record
        Dim Saved As Boolean
        Dim ID As Integer

        On Error GoTo ErrHandler

        If ListItems.FocusedItem Is Nothing Then Exit Sub

        ID = CInt(ListItems.FocusedItem.Tag)

        Select Case eType
            Case eRecord.eItem
                Saved = modEditItem.EditItem(cProject, ID, 0)
            Case eRecord.eCharacter
                Saved = EditChar(cProject, ID, 0)
            Case eRecord.eLocation
                Saved = EditLocation(cProject, ID, 0)
            Case Else
                ' Reached only if eType holds a value outside the three record types.
                cLang.TransMsgBox("Fatal Error: No type specified")
        End Select

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    Private Sub tsbItems_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbItems.Click
        ' Switch to the item list

        If SuppressChange Then Exit Sub

        If eType <> eRecord.eItem Then
            cSettings.StoreColumnSettings("ShowList" & CStr(eType), ListItems)
        End If

        SaveSortOrder()

        eType = eRecord.eItem
        ListItems.FocusedItem = Nothing
        Setup()
        FillList()
    End Sub

    Private Sub tsbLoc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tsbLocations.Click
        ' Switch to the location list

        If SuppressChange Then Exit Sub

        If eType <> eRecord.eLocation Then
            cSettings.StoreColumnSettings("ShowList" & CStr(eType), ListItems)
        End If

        SaveSortOrder()

        eType = eRecord.eLocation
        ListItems.FocusedItem = Nothing
        Setup()
        FillList()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Cancelled = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Order and window settings are saved only for a user close. Project handlers are removed
    ''' whatever the close reason.
    ''' </summary>
    Private Sub frmList_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save current sort order to project data

        If eventArgs.CloseReason = CloseReason.UserClosing Then

            SaveSortOrder()

            SaveFormSettings()

        End If
        RemoveProjectHandlers()
    End Sub

    ''' <summary>
    ''' All three record types share the "ItemList" window settings, so size and position carry over
    ''' when the type is switched.
    ''' </summary>
    Private Sub frmList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Load the form
        Dim ex As System.Exception

        Try

            cSettings.ReadWindowSettings("ItemList", Me, True)

            ' A failure reading settings or applying the font is caught and ignored, so the form
            ' still loads with its designer defaults.
            cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))

        Catch ex

        End Try
    End Sub

    ''' <summary>
    ''' IDs of zero or less are not opened. Refreshing after a save is left to the project event
    ''' handlers.
    ''' </summary>
    Private Sub ListItems_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListItems.DoubleClick
        ' Edit selected item
        Dim ID As Integer

        ' Check for valid selection
        If ListItems.FocusedItem Is Nothing Then Exit Sub

        On Error GoTo ErrHandler

        ID = CInt(ListItems.FocusedItem.Tag)

        If ID > 0 Then

            Select Case eType
                Case eRecord.eCharacter
                    If Not EditChar(cProject, ID, 0) Then Exit Sub
                Case eRecord.eItem
                    If Not modEditItem.EditItem(cProject, ID, 0) Then Exit Sub
                Case eRecord.eLocation
                    If Not EditLocation(cProject, ID, 0) Then Exit Sub
            End Select

        End If

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ''' <summary>
    ''' Accepts only Move drops carrying the String array built in ItemDrag. Each dragged ID is
    ''' passed with the target row's Tag to the project's sort-order change for the current type.
    ''' The project then re-sorts and FillList renumbers SortOrder from the new row order.
    ''' </summary>
    Private Sub ListItems_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListItems.DragDrop

        If HighlightedItem <> Nothing Then
            ListItems.Invalidate(HighlightedItem)
        End If

        If e.Effect <> DragDropEffects.Move Then
            Exit Sub
        End If

        ' This is the String array of record IDs that ListItems_ItemDrag packed into the
        ' DataObject.
        Dim sDroppedString As String() = e.Data.GetData(DataFormats.StringFormat)
        If sDroppedString.Length = 0 Then
            Exit Sub
        End If

        ' Drag coordinates are in screen space and must be converted before hit-testing a row.
        Dim ptTarget As System.Drawing.Point = ListItems.PointToClient(New Point(e.X, e.Y))
        Dim liTarget As ListViewItem = ListItems.GetItemAt(ptTarget.X, ptTarget.Y)
        ' Dropping below the last row or on empty space cancels the move.
        If liTarget Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ListItems.FocusedItem = liTarget

        Dim NewSortOrder As Integer = CInt(liTarget.Tag)


        Dim i As Integer
        ' Dragged IDs are applied in the order they sat in SelectedItems.
        For i = 0 To sDroppedString.Length - 1
            Dim id As Integer = CInt(sDroppedString(i))

            If eType = eRecord.eCharacter Then
                cProject.ChangeCharSortOrder(id, NewSortOrder)
            ElseIf eType = eRecord.eLocation Then
                cProject.ChangeLocationSortOrder(id, NewSortOrder)
            ElseIf eType = eRecord.eItem Then
                cProject.ChangeItemSortOrder(id, NewSortOrder)
            End If
        Next i

        ' Re-sorting comes before FillList so the refill reads records in their new order.
        If eType = eRecord.eCharacter Then
            cProject.ResortCharacters()
        ElseIf eType = eRecord.eLocation Then
            cProject.ResortLocations()
        ElseIf eType = eRecord.eItem Then
            cProject.ResortItems()
        End If

        FillList()
    End Sub

    ''' <summary>
    ''' Repaints the last highlighted row when the drag leaves the list, so no drop marker is left
    ''' behind.
    ''' </summary>
    Private Sub ListItems_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItems.DragLeave
        If HighlightedItem <> Nothing Then
            ListItems.Invalidate(HighlightedItem)
        End If
    End Sub

    ''' <summary>
    ''' Any string payload is offered a Move effect, and the row under the cursor is highlighted on
    ''' every DragOver event.
    ''' </summary>
    Private Sub ListItems_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListItems.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move

            Dim clh As New clsListItemHighlight
            clh.HighlightTarget(e, ListItems, HighlightedItem)
        End If
    End Sub

    ''' <summary>
    ''' Only left-button drags start a move. The array has one slot per selected row: rows with Tags
    ''' 4 and 9 give {"4", "9"}.
    ''' </summary>
    Private Sub ListItems_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListItems.ItemDrag
        If e.Button = MouseButtons.Left Then
            Dim a(ListItems.SelectedItems.Count - 1) As String
            Dim i As Integer = 0
            For Each lvi As ListViewItem In ListItems.SelectedItems
                a(i) = CStr(lvi.Tag)
                i += 1
            Next
            DoDragDrop(New DataObject(DataFormats.StringFormat, a), DragDropEffects.Move)

        End If

    End Sub

    Private Sub ListItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItems.SelectedIndexChanged

        If SuppressChange Then Exit Sub

        If ListItems.FocusedItem Is Nothing Then Exit Sub

        Dim aIndexSaved As Integer = ListItems.FocusedItem.Index


    End Sub

    ''' <summary>
    ''' Stores window placement under "ItemList" and the column layout under the key of the type
    ''' shown at close time.
    ''' </summary>
    Private Sub SaveFormSettings()

        cSettings.StoreWindowSettings("ItemList", Me)
        cSettings.StoreColumnSettings("ShowList" & CStr(eType), ListItems)

    End Sub

    ''' <summary>
    ''' Prints the project's full list for the current type. Progress text goes to the status bar
    ''' through the PrintProgress handler.
    ''' </summary>
    Private Sub tsbPrintList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintList.Click
        ' Print the current list
        If eType = eRecord.eCharacter Then
            cPrChar.PrintCharList(cProject)
        ElseIf eType = eRecord.eLocation Then
            cPrLoc.PrintLocationList(cProject)
        ElseIf eType = eRecord.eItem Then
            cPrItem.PrintItemList(cProject)
        End If
    End Sub

    ''' <summary>
    ''' All nine add, remove and save events go to one handler, so any change to characters, items
    ''' or locations refills the list, whichever type is shown.
    ''' </summary>
    Private Sub AddProjectHandlers()
        ' Add event handling for project changes
        On Error GoTo ErrHandler

        AddHandler cProject.AddedNewChar, AddressOf cProject_Updated
        AddHandler cProject.AddedNewItem, AddressOf cProject_Updated
        AddHandler cProject.AddedNewLocation, AddressOf cProject_Updated

        AddHandler cProject.RemovedChar, AddressOf cProject_Updated
        AddHandler cProject.RemovedItem, AddressOf cProject_Updated
        AddHandler cProject.RemovedLocation, AddressOf cProject_Updated

        AddHandler cProject.SavedChar, AddressOf cProject_Updated
        AddHandler cProject.SavedItem, AddressOf cProject_Updated
        AddHandler cProject.SavedLocation, AddressOf cProject_Updated

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ''' <summary>
    ''' The ID is ignored and the whole list is rebuilt. During a bulk delete FillList returns at
    ''' once because SuspendRedraw is set.
    ''' </summary>
    Private Sub cProject_Updated(ByVal ID As Integer)
        FillList()
    End Sub

    ''' <summary>
    ''' Must mirror AddProjectHandlers event for event. RemoveHandler with AddressOf removes the
    ''' matching delegate the form added.
    ''' </summary>
    Private Sub RemoveProjectHandlers()
        ' Remove added event handlers for project changes

        On Error GoTo ErrHandler

        RemoveHandler cProject.AddedNewChar, AddressOf cProject_Updated
        RemoveHandler cProject.AddedNewItem, AddressOf cProject_Updated
        RemoveHandler cProject.AddedNewLocation, AddressOf cProject_Updated

        RemoveHandler cProject.RemovedChar, AddressOf cProject_Updated
        RemoveHandler cProject.RemovedItem, AddressOf cProject_Updated
        RemoveHandler cProject.RemovedLocation, AddressOf cProject_Updated

        RemoveHandler cProject.SavedChar, AddressOf cProject_Updated
        RemoveHandler cProject.SavedItem, AddressOf cProject_Updated
        RemoveHandler cProject.SavedLocation, AddressOf cProject_Updated

        Exit Sub

ErrHandler:

        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)

        Resume Next
    End Sub

    ''' <summary>
    ''' One handler serves all three print helpers, and each progress message replaces the status
    ''' text.
    ''' </summary>
    Private Sub cPrChar_PrintProgress(ByVal ProgressString As String) Handles cPrLoc.PrintProgress, cPrItem.PrintProgress, cPrChar.PrintProgress
        ' Update status bar with print progress
        tssStatus.Text = ProgressString
    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp.Click
        MsgBox("Drag and drop characters/items/locations to rearrange the order. Note that minor characters are always listed after major ones.")
    End Sub

    ''' <summary>
    ''' Characters are sorted only after the user confirms, while locations and items are sorted at
    ''' once. FillList then writes the new order into SortOrder.
    ''' </summary>
    Private Sub SortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortToolStripMenuItem.Click
        If eType = eRecord.eCharacter Then
            Dim Msg As String = "Sort alphabetically? (Major characters will always appear before minor ones)"
            If MsgBox(Msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                cProject.SortCharAlpha()
                FillList()
            End If
        ElseIf eType = eRecord.eLocation Then
            cProject.Locations.AlphaSort()
            FillList()
        ElseIf eType = eRecord.eItem Then
            cProject.Items.AlphaSort()
            FillList()
        End If

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' Clears the search text and moves focus to the first row. On an empty list Items(0) throws,
    ''' and the exception is caught and ignored.
    ''' </summary>
    Private Sub tsbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClear.Click
        tsmTB.Clear()
        Try
            ListItems.SelectedItems.Clear()
            ListItems.FocusedItem = ListItems.Items(0)
            ListItems.FocusedItem.EnsureVisible()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search of each row's Text, starting just after the focused row
    ''' and wrapping once to the top. With five rows and focus on index 2, it checks 3 and 4, then 0
    ''' through 4. With empty search text, Contains always returns True, so the next row is matched.
    ''' </summary>
    Private Sub tsbFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFind.Click

        Dim li As ListViewItem
        Dim i As Integer
        Dim pass As Integer
        Dim found As Boolean
        Dim passFromTop As Boolean

        Try

            passFromTop = True

            If ListItems.FocusedItem Is Nothing Then
                ListItems.FocusedItem = ListItems.Items(0)
                i = 0
            Else
                ' Starting after the focused row lets repeated Find clicks step through successive
                ' matches.
                i = ListItems.FocusedItem.Index + 1
            End If

            ListItems.SelectedItems.Clear()

Pass_StartFromTop:


            For pass = i To ListItems.Items.Count - 1
                li = ListItems.Items(pass)
                If li.Text.ToLower.Contains(tsmTB.Text.ToLower) Then
                    ListItems.FocusedItem = li
                    li.Selected = True
                    li.EnsureVisible()
                    found = True
                    Exit For
                End If
            Next

            ' The wrap happens only once, and only when the search did not already start at row 0,
            ' so a full miss ends without looping.
            If passFromTop And Not found Then
                passFromTop = False
                If i > 0 Then
                    ListItems.FocusedItem = ListItems.Items(0)
                    i = 0
                    GoTo Pass_StartFromTop
                End If
            End If


        Catch ex As Exception

        End Try

    End Sub
End Class
End Namespace
