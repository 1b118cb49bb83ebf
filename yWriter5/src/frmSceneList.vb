' Shows every scene of the project as one list row, in chapter order, and lets the user change the
' status of selected scenes, open a scene for editing, print the list as a report and reorder
' scenes by dragging. The project passed to the constructor is the shared state, and its
' SavedScene, SavedChar, AddedNewChapter and AddedNewScene events keep rows current through
' UpdateItem or a full FillList rebuild. SceneToItem alone maps scene fields to the fixed column
' layout and names the status and viewpoint subitems so other handlers can find them by key. A
' user close only hides the form, so the instance and its handlers stay alive. A drag carries an
' array of scene ID strings from DragStart to ListScenes_DragDrop, gated by the DraggingScenes
' flag.
Option Strict Off
Option Explicit On

Namespace yWriter5
Friend Class frmSceneList
	Inherits System.Windows.Forms.Form
	
	Event ClosedForm()
	Event MovedScenes()
	''' <summary>
	''' Raised on double-click with tab 0, so the listener chooses how to open the scene.
	''' </summary>
	Event EditScene(ByVal ScID As Integer, ByVal WhichTab As Integer)
	
	''' <summary>
	''' Set only by the constructor that takes a project; Load, FillList and every handler read it.
	''' </summary>
	Private cProject As yW5Lib.clsProject

	''' <summary>
	''' Chains to the parameterless constructor before subscribing; no RemoveHandler appears in this
	''' class, so the subscriptions last as long as the form.
	''' </summary>
	Public Sub New(ByVal Project As yW5Lib.clsProject)
		Me.New()
		cProject = Project
		AddHandler cProject.SavedScene, AddressOf cProject_SavedScene
		AddHandler cProject.SavedChar, AddressOf cProject_SavedChar
		AddHandler cProject.AddedNewChapter, AddressOf cProject_AddedNewChapter
		AddHandler cProject.AddedNewScene, AddressOf cProject_AddedNewScene
	End Sub
	
	'Column names
	Private Const nameStatus As String = "STATUS"
	''' <summary>
	''' Both keys are assigned as subitem Names in SceneToItem, so SubItems(name) lookups elsewhere
	''' work only on rows that SceneToItem has filled.
	''' </summary>
	Private Const nameVPTitle As String = "VPTITLE"
	
	'Drag/drop handling
	Private DraggingScenes As Boolean
	''' <summary>
	''' Filled by clsListItemHighlight during DragOver and invalidated on drop or leave to erase the
	''' highlight; Rectangle.Empty means there is nothing to erase.
	''' </summary>
	Private HighlightedScene As Rectangle
	
	Private Sub cmdChangeSelected_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChangeSelected.Click
		On Error GoTo LogError
		
		Dim i As Integer
		Dim lvi As ListViewItem
		Dim cScene As yW5Lib.clsScene
		Dim ScID As Integer
		Dim NewStatus As Integer
		
		' Load fills the combo from StatusNames(1) onward, so adding one maps the combo index back
		' to a status number, e.g. the third entry, index 2, gives status 3.
		NewStatus = cmbStatus.SelectedIndex + 1
		
		For Each lvi In ListScenes.SelectedItems
			' Compares the displayed text, so rows already showing the chosen status are skipped
			' and not saved again.
			If lvi.SubItems(nameStatus).Text <> cmbStatus.Text Then
				
				ScID = CType(lvi.Tag, Integer)
				cScene = cProject.SceneByID(ScID)
				cScene.Status = NewStatus
				lvi.SubItems(nameStatus).Text = cmbStatus.Text
				
				'Just change status - don't update last changed date
				cScene.TriggerSaveEvent()
			End If
		Next lvi
		
		Exit Sub
' Resume Next continues at the statement after the failure, so an error on one row is logged and
' the remaining rows are still processed.
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		' Hides instead of closing so the same instance can be shown again.
		Me.Hide()
		Lorbeto.cDelay.DoEvents()
	End Sub
	
	Private Sub frmSceneList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo LogError
		
		Dim n As Integer
		
		Me.Icon = My.Resources.yWriter5_Ico
		
		' Uses the same "SceneList" key that FormClosing stores under, so layout and column widths
		' survive between sessions.
		SJVars.clsShared.cSettings.ReadWindowSettings("SceneList", Me, True)
		SJVars.clsShared.cSettings.ReadColumnSettings("SceneList", ListScenes)
		
		If SJVars.clsShared.cLang.CurrentLanguage <> "English" Then
			SJVars.clsShared.cLang.TranslateForm(Me)
		End If
		
		SJVars.clsShared.cFormFont.SetFormFont(Me, SJVars.clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), SJVars.clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
		
		' Starts at 1, skipping StatusNames(0); scene status values are used directly as indexes
		' into StatusNames in SceneToItem.
		For n = 1 To StatusNames.Length - 1
			cmbStatus.Items.Add(SJVars.clsShared.cLang.GetTranslation(StatusNames(n)))
		Next n
		
		cmbStatus.SelectedIndex = 0
		
		FillList()
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	Private Sub frmSceneList_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Only user closes are cancelled and turned into a hide; any other close reason lets the
		' form close normally without storing settings.
		If eventArgs.CloseReason = CloseReason.UserClosing Then
			eventArgs.Cancel = True
			SJVars.clsShared.cSettings.StoreColumnSettings("SceneList", ListScenes)
			SJVars.clsShared.cSettings.StoreWindowSettings("SceneList", Me)
			
			RaiseEvent ClosedForm()
			
			Me.Hide()
			Lorbeto.cDelay.DoEvents()
		End If
	End Sub
	
	Private Sub ListView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListScenes.DoubleClick
		On Error GoTo LogError
		
		Dim ScID As Integer
		
		If ListScenes.FocusedItem Is Nothing Then Exit Sub
		
		' The Tag holds the scene ID as a string, set in SceneToItem, so it is converted back to
		' an integer here.
		ScID = CType(ListScenes.FocusedItem.Tag, Integer)
		
		RaiseEvent EditScene(ScID, 0)
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	Public Sub FillList()
		On Error GoTo LogError
		
		Dim cChapter As yW5Lib.clsChapter
		Dim cScene As yW5Lib.clsScene
		Dim i As Integer
		Dim lvi As ListViewItem
		Dim StoredID As String
		
		' The focused scene's ID is captured before Clear so focus can be restored to the same
		' scene after the rebuild.
		If ListScenes.FocusedItem IsNot Nothing Then
			StoredID = CType(ListScenes.FocusedItem.Tag, String)
		Else
			StoredID = ""
		End If
		
		ListScenes.BeginUpdate()
		ListScenes.Items.Clear()
		
		For Each cChapter In cProject.AllChapters
			' Scenes are fetched by chapter ID and 1-based position, so row order follows each
			' chapter's own scene order.
			For i = 1 To cChapter.SceneCount
				cScene = cProject.SceneByChID(cChapter.ID, i)
				' The item key is the scene ID string, which UpdateItem and the focus restore
				' below look up by.
				lvi = ListScenes.Items.Add(CStr(cScene.ID), "", "")
				SceneToItem(lvi, cScene)
			Next i
		Next cChapter
		
		If ListScenes.Items.Count > 0 Then
			' If the previously focused scene no longer exists, the focus restore is skipped.
			If Not (ListScenes.Items.ContainsKey(StoredID)) Then StoredID = ""
			ListScenes.Items.Item(0).Selected = False
			If StoredID <> "" Then
				ListScenes.FocusedItem = ListScenes.Items(StoredID)
				' Scrolling to the last row first means the second call scrolls upward to reach
				' the focused row.
				ListScenes.EnsureVisible(ListScenes.Items.Count - 1)
				ListScenes.FocusedItem.EnsureVisible()
			End If
		End If
		
		ListScenes.EndUpdate()
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	''' <summary>
	''' Refreshes a single row found by its ID key; an ID with no row is ignored.
	''' </summary>
	Public Sub UpdateItem(ByVal ScID As Integer)
		On Error GoTo LogError
		
		Dim lvi As ListViewItem
		lvi = ListScenes.Items.Item(CStr(ScID))
		If lvi IsNot Nothing Then
			SceneToItem(lvi, cProject.SceneByID(ScID))
		End If
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	Private Sub SceneToItem(ByRef Item As ListViewItem, ByVal cScene As yW5Lib.clsScene)
		On Error GoTo LogError
		
		Dim i As Integer
		Dim cCharacter As yW5Lib.clsCharacter
		
		cCharacter = cProject.CharByID(cScene.ViewPointID)
		
		Item.Text = cProject.ChapterByID(cScene.BelongsToChID).Title
		
		' Pads a new row to the column count so the fixed indexes 1 to 12 below exist; this layout
		' assumes at least 13 columns.
		While Item.SubItems.Count < ListScenes.Columns.Count
			Item.SubItems.Add("")
		End While
		
		' Status is used as a direct index into both StatusNames and StatusColours.
		Item.SubItems(1).Text = SJVars.clsShared.cLang.GetTranslation(StatusNames(cScene.Status))
		Item.SubItems(1).ForeColor = StatusColours(cScene.Status)
		Item.SubItems(1).Name = nameStatus
		
		If cScene.ReactionScene Then
			Item.SubItems(2).Text = "R"
		Else
			Item.SubItems(2).Text = "A"
		End If
		
		Item.SubItems(3).Text = CStr(cScene.Wordcount)
		
		' In specific-date mode, column 4 holds the date, column 5 the HH:mm time, and column 6 is
		' left blank; otherwise columns 4 to 6 hold the day, hour and minute counters.
		If cScene.SpecificDateMode Then
			Item.SubItems(4).Text = CStr(cScene.SpecificDateTime.Date)
			Item.SubItems(5).Text = Format(cScene.SpecificDateTime, "HH:mm")
			Item.SubItems(6).Text = ""
		Else
			Item.SubItems(4).Text = CStr(cScene.Day_Renamed)
			Item.SubItems(5).Text = CStr(cScene.Hour_Renamed)
			Item.SubItems(6).Text = CStr(cScene.Minute_Renamed)
		End If
		
		Item.SubItems(7).Text = cCharacter.Title
		Item.SubItems(7).Name = nameVPTitle
		
		Item.SubItems(8).Text = cScene.Title
		If cScene.Unused Then
			Item.SubItems(8).ForeColor = Lorbeto.cColours.GreyInk
		Else
			Item.SubItems(8).ForeColor = SystemColors.WindowText
		End If
		
		Item.SubItems(9).Text = CStr(cScene.LastsDays)
		Item.SubItems(10).Text = CStr(cScene.LastsHours)
		Item.SubItems(11).Text = CStr(cScene.LastsMinutes)
		Item.SubItems(12).Text = SJVars.clsShared.cFile.FileOnly(cScene.RTFFilename)
		
		' Stored as a string; readers convert it back with CType or CStr.
		Item.Tag = CStr(cScene.ID)
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	Private Sub cProject_SavedScene(ByVal ID As Integer)
		UpdateItem(ID)
	End Sub
	
	''' <summary>
	''' Renames the viewpoint column in every row whose scene has this character as viewpoint,
	''' finding the cell by the nameVPTitle key.
	''' </summary>
	Private Sub cProject_SavedChar(ByVal ID As Integer)
		On Error GoTo LogError
		
		Dim lvi As ListViewItem
		Dim CharName As String
		Dim ScID As Integer
		Dim ViewPointID As Integer
		
		ListScenes.BeginUpdate()
		
		CharName = cProject.CharByID(ID).Title
		
		For Each lvi In ListScenes.Items
			ScID = CType(lvi.Tag, Integer)
			ViewPointID = cProject.SceneByID(ScID).ViewPointID
			If ViewPointID = ID Then
				lvi.SubItems(nameVPTitle).Text = CharName
			End If
		Next lvi
		ListScenes.EndUpdate()
		
		Exit Sub
LogError: 
		SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
		Resume Next
	End Sub
	
	''' <summary>
	''' A new chapter or scene can shift row order, so the whole list is rebuilt instead of updating
	''' one row.
	''' </summary>
	Private Sub cProject_AddedNewChapter(ByVal ID As Integer)
		FillList()
	End Sub
	
	Private Sub cProject_AddedNewScene(ByVal ID As Integer)
		FillList()
	End Sub
	
	''' <summary>
	''' Builds a report table from the list's current columns and rows in displayed order; the busy
	''' cursor is restored after the Try whether or not it failed.
	''' </summary>
	Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
		Dim lvi As ListViewItem
		Dim cReport As Lorbeto.clsReport
		Dim i As Integer
		Dim j As Integer
		
		SJVars.clsShared.cSubs.BusyBGmouse()
		
		Try
			tssStatus.Text = ""
			cReport = New Lorbeto.clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Scene List")
			cReport.AddTitle()
			cReport.AddCentered(cProject.Title & " by " & cProject.AuthorName)
			cReport.AddBR(2)
			
			cReport.SetTableBorder(1)
			cReport.SetTablePercentWidth(100)
			cReport.OpenTable("cellpadding=5")
			
			cReport.OpenRow("")
			For j = 0 To ListScenes.Columns.Count - 1
				cReport.AddCell("<b>" & ListScenes.Columns.Item(j).Text & "</b>", cReport.Class_Header)
			Next j
			cReport.CloseRow()
			
			i = 0
			For Each lvi In ListScenes.Items
				i = i + 1
				
				tssStatus.Text = "Printing scene " & i
				
				cReport.OpenRow("")
				' Rows were padded to the column count in SceneToItem, so each row's cells line up
				' with the header cells.
				For j = 0 To lvi.SubItems.Count - 1
					cReport.AddCell(lvi.SubItems.Item(j).Text, "")
				Next j
				cReport.CloseRow()
			Next lvi
			
			
			cReport.CloseTable()
			
			cReport.AddFooter(Lorbeto.App.Title)
			cReport.Show()
			
			tssStatus.Text = "Printing Complete"
		Catch excep As Exception
			SJVars.clsShared.cLog.AddAction(excep, Reflection.MethodBase.GetCurrentMethod)
		End Try
		
		SJVars.clsShared.cSubs.NormalMouse()
	End Sub
	
	Private Sub ListScenes_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListScenes.DragDrop
		Dim pt As Point
		Dim lvi As ListViewItem
		
		Dim k As Integer
		Dim i As Integer
		
		Dim vwScenes() As String
		
		Dim DestID As Integer
		Dim DestChID As Integer
		Dim OriginID As Integer
		
		Try
			' The highlight is erased first, even when the drop is then ignored.
			If HighlightedScene <> Rectangle.Empty Then ListScenes.Invalidate(HighlightedScene)
			
			' Ignores drops that were not started by DragStart in this list.
			If Not (DraggingScenes) Then Exit Sub
			
			If e.Effect = System.Windows.Forms.DragDropEffects.Move Then
				DraggingScenes = False
				
				vwScenes = CType(e.Data.GetData(DataFormats.StringFormat), String())
				
				If vwScenes.Length = 0 Then Exit Sub
				
				' Drag coordinates are in screen space and must be converted to client space
				' before hit-testing.
				pt = ListScenes.PointToClient(New Point(e.X, e.Y))
				
				lvi = ListScenes.GetItemAt(pt.X, pt.Y)
				
				If lvi Is Nothing Then
					e.Effect = DragDropEffects.None
					Exit Sub
				End If
				
				DestID = CType(lvi.Tag, Integer)
				
				cProject.SceneByID(DestID).MarkUpdated(Now())
				
				DestChID = cProject.SceneByID(DestID).BelongsToChID
				
				If DestID > 0 Then
					' Each dragged scene is removed from its own chapter, which is saved, then
					' inserted before the target; dragging scenes 5 and 7 onto 3 inserts 5 before
					' 3 and then 7 before 3, giving 5, 7, 3.
					For k = 0 To vwScenes.Length - 1
						OriginID = CInt(vwScenes(k))
						i = cProject.SceneByID(OriginID).BelongsToChID
						
						cProject.ChapterByID(i).RemoveSceneByID(OriginID)
						cProject.ChapterByID(i).Save()
						
						cProject.ChapterByID(DestChID).InsertSceneBeforeID(OriginID, DestID)
						
						cProject.SceneByID(OriginID).MarkUpdated(Now())
					Next k
					
					' After the loop, i holds the chapter of the last dragged scene, and that
					' chapter is saved along with the destination chapter.
					cProject.ChapterByID(DestChID).Save()
					cProject.ChapterByID(i).Save()
					
					' FillList restores focus to the focused item's ID, so setting it to the top
					' item keeps the view near its current scroll position.
					ListScenes.FocusedItem = ListScenes.TopItem
					
					FillList()
				End If
			End If
		Catch excep As Exception
			SJVars.clsShared.cLog.AddAction(excep, Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub
	
	Private Sub ListScenes_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListScenes.DragLeave
		Try
			If HighlightedScene <> Rectangle.Empty Then ListScenes.Invalidate(HighlightedScene)
			
			' Clearing the flag makes a later drop onto this list be ignored until a new drag
			' starts.
			DraggingScenes = False
		Catch excep As Exception
			SJVars.clsShared.cLog.AddAction(excep, Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub
	
	Private Sub ListScenes_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListScenes.DragOver
		Dim cHiLiter As Lorbeto.clsListItemHighlight
		
		If Not (DraggingScenes) Then
			e.Effect = DragDropEffects.None
			Exit Sub
		End If
		
		e.Effect = DragDropEffects.Move
		' The highlight is drawn only when the payload is string data, the format DragStart sends.
		If e.Data.GetDataPresent(DataFormats.StringFormat, False) = True Then
			cHiLiter = New Lorbeto.clsListItemHighlight
			e.Effect = DragDropEffects.Move
			
			cHiLiter.HighlightTarget(e, ListScenes, HighlightedScene)
		End If
	End Sub
	
	Private Sub ListScenes_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListScenes.ItemDrag
		' Reordering changes chapter membership, so it is refused while any scene is locked by an
		' editor.
		If cProject.AnyScenesLocked Then
			MsgBox("You can't move scenes around unless all editor windows are closed (including external)")
		Else
			DragStart()
		End If
	End Sub
	
	Private Sub DragStart(Optional ByVal Effect As System.Windows.Forms.DragDropEffects = System.Windows.Forms.DragDropEffects.Move)
		Dim i As Integer
		Dim lvi As System.Windows.Forms.ListViewItem
		Dim vwScenes(), IDstring As String
		
		Try
			' Sized to the selection; an empty selection yields a zero-length array, which
			' ListScenes_DragDrop exits on.
			ReDim vwScenes(ListScenes.SelectedItems.Count - 1)
			
			i = 0
			For Each lvi In ListScenes.SelectedItems
				IDstring = CStr(lvi.Tag)
				vwScenes(i) = IDstring
				i = i + 1
			Next lvi
			
			' Set before DoDragDrop because that call blocks until the drop ends, and DragOver and
			' DragDrop check this flag while it runs.
			DraggingScenes = True
			Me.DoDragDrop(New DataObject(DataFormats.StringFormat, vwScenes), Effect)
		Catch excep As Exception
			SJVars.clsShared.cLog.AddAction(excep, Reflection.MethodBase.GetCurrentMethod())
		End Try
	End Sub
	
	Private Sub ListScenes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListScenes.SelectedIndexChanged
		
	End Sub
End Class
End Namespace
