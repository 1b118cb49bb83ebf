' Fills ListView controls with a project's characters, locations and items, either the whole
' project's set or only those linked to one scene. Each fill method clears the list and checks the
' list's column count to decide whether to add a full-name sub-item and an AKA sub-item. It also
' points the list at this form's ImageList2, so rows can pick an icon by key. Every row is added
' with its object ID as both key and Tag, which lets a selected row be mapped back to its project
' object. An error inside the loop is logged through the shared log, and any rows already added
' stay in the list.
Option Strict Off
Option Explicit On
Namespace yWriter5
Friend Class frmFillList
    Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Lists characters with major ones first. With MajorOnly set, only one pass runs and it
        ''' adds majors only. With MajorOnly cleared, a second pass follows and adds the non-major
        ''' characters, so a project holding Bob (minor) then Ann (major) lists Ann, then Bob.
        ''' </summary>
        Public Sub FillAllCharList(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal MajorOnly As Boolean)
            Dim I As Integer
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim aChar As yW5Lib.clsCharacter
            Dim AddAKA As Boolean
            Dim AddFullName As Boolean
            Dim iMin As Integer
            Dim ChID As Integer
            Dim LastChID As Integer

            ' iMin is the number of passes made over cProject.Chars, not a minimum value.
            If MajorOnly Then
                iMin = 1
            Else
                iMin = 2
            End If

            aList.Items.Clear()
            ' A second column receives the full name and a third column the AKA; a one-column list
            ' shows only the title.
            If aList.Columns.Count > 1 Then
                AddFullName = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If

            ' Row icons are chosen later by key from this image list.
            aList.SmallImageList = Me.ImageList2

            LastChID = -1
            ChID = 0

            Try
                For I = 1 To iMin

                    For Each aChar In cProject.Chars

                        ' And binds tighter than Or, so this reads as (pass 1 and major) or (pass
                        ' 2 and not major), and each character therefore matches exactly one pass.
                        If I = 1 And aChar.Major Or I = 2 And Not aChar.Major Then
                            ' The image key is left empty here and set just below from Major.
                            aItem = aList.Items.Add(CStr(aChar.ID), aChar.Title, "")
                            aItem.Tag = CStr(aChar.ID)
                            If AddFullName Then
                                aItem.SubItems.Add(aChar.FullName)
                            End If
                            If AddAKA Then
                                ' An AKA failure is swallowed, so the row is kept without that
                                ' column.
                                Try
                                    aItem.SubItems.Add(aChar.AKA)
                                Catch e As Exception

                                End Try
                            End If
                            If aChar.Major Then
                                aItem.ImageKey = "viewpoint"
                            Else
                                aItem.ImageKey = "character"
                            End If
                            ChID = ChID + 1

                        End If

                    Next aChar

                    LastChID = ChID
                Next I
                ' Clears the selection on the first row after refilling; an empty list skips this
                ' because Items(0) would throw.
                If aList.Items.Count > 0 Then
                    aList.Items(0).Selected = False
                End If
            Catch e As Exception
                ' The error is logged together with the current method; rows added before the
                ' error remain in the list.
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Lists the characters assigned to scene ScID in the scene's own slot order, using 1-based
        ''' CharID indexes, and optionally keeps only major characters.
        ''' </summary>
        Public Sub FillCharInScene(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer, ByVal MajorOnly As Boolean)

            Dim I As Integer
            Dim ChID As Integer
            Dim aChar As yW5Lib.clsCharacter
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim AddAKA As Boolean
            Dim AddFullname As Boolean

            If aList.Columns.Count > 1 Then
                AddFullname = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If
            aList.Items.Clear()
            ' Stores the scene ID, as text, on the list itself.
            aList.Tag = CStr(ScID)
            aList.SmallImageList = Me.ImageList2

            Try

                For I = 1 To cProject.SceneByID(ScID).CharCount

                    ChID = cProject.SceneByID(ScID).CharID(I)

                    ' A slot holding 0 adds no row, and a character titled "N/A" is also left out.
                    If ChID <> 0 Then

                        aChar = cProject.CharByID(ChID)

                        If aChar.Title <> "N/A" Then

                            ' Not binds tighter than And, which binds tighter than Or, so this is
                            ' (Not MajorOnly) Or (MajorOnly And Major). That keeps every character
                            ' when unfiltered and only majors when filtered.
                            If Not MajorOnly Or MajorOnly And aChar.Major Then
                                aItem = aList.Items.Add(CStr(ChID), aChar.Title, "")
                                aItem.Tag = CStr(ChID)
                                If AddFullname Then
                                    aItem.SubItems.Add(aChar.FullName)
                                End If
                                If AddAKA Then
                                    Try
                                        aItem.SubItems.Add(aChar.AKA)
                                    Catch e As Exception

                                    End Try
                                End If
                                ' The viewpoint icon follows slot position, not Major, so the
                                ' character in slot 1 gets it. With MajorOnly set and a minor
                                ' character in slot 1, that slot is filtered out and every
                                ' remaining row gets the plain character icon.
                                If I = 1 Then
                                    aItem.ImageKey = "viewpoint"
                                Else
                                    aItem.ImageKey = "character"
                                End If
                            End If
                        End If
                    End If

                Next I
                If aList.Items.Count > 0 Then
                    aList.Items(0).Selected = False
                End If
            Catch e As Exception
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Lists the locations of scene ScID in slot order, each with the "location" icon. Unlike
        ''' the character fill, it filters no IDs and does not deselect the first row.
        ''' </summary>
        Public Sub FillLocationsInScene(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer)
            Dim I As Integer
            Dim strID As String
            Dim aLoc As yW5Lib.clsLocation
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim AddAKA As Boolean
            Dim AddFullName As Boolean
            Dim aScene As yW5Lib.clsScene

            If aList.Columns.Count > 1 Then
                AddFullName = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If
            aList.Items.Clear()
            aList.Tag = CStr(ScID)
            aList.SmallImageList = Me.ImageList2

            ' The scene is looked up once here, though the ID text below is read through a second
            ' SceneByID call.
            aScene = cProject.SceneByID(ScID)

            Try
                For I = 1 To aScene.LocationCount
                    strID = CStr(cProject.SceneByID(ScID).LocationID(I))
                    aLoc = cProject.LocationByID(aScene.LocationID(I))
                    aItem = aList.Items.Add(strID, aLoc.Title, "location")
                    ' The full-name column is filled with an empty string so that the AKA still
                    ' lands in the third column.
                    If AddFullName Then
                        aItem.SubItems.Add("")
                    End If
                    If AddAKA Then
                        Try
                            aItem.SubItems.Add(aLoc.AKA)
                        Catch e As Exception
                        End Try
                    End If
                    ' The Tag repeats the key text so handlers can read the ID from either.
                    aItem.Tag = strID
                Next
            Catch e As Exception
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

        End Sub

        ''' <summary>
        ''' Follows the same flow as FillLocationsInScene, but runs over the scene's item slots and
        ''' uses the "item" icon. ItemCount and ItemID are fetched through SceneByID on each use.
        ''' </summary>
        Public Sub FillItemsInScene(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer)
            Dim I As Integer
            Dim strID As String
            Dim anItem As yW5Lib.clsItem
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim AddAKA As Boolean
            Dim AddFullName As Boolean

            If aList.Columns.Count > 1 Then
                AddFullName = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If
            aList.Items.Clear()
            aList.Tag = CStr(ScID)
            aList.SmallImageList = Me.ImageList2

            Try
                For I = 1 To cProject.SceneByID(ScID).ItemCount
                    strID = CStr(cProject.SceneByID(ScID).ItemID(I))
                    anItem = cProject.ItemByID(cProject.SceneByID(ScID).ItemID(I))
                    aItem = aList.Items.Add(strID, anItem.Title, "item")
                    If AddFullName Then
                        ' A blank second column keeps the AKA in the third column, matching the
                        ' character lists' layout.
                        aItem.SubItems.Add("")
                    End If
                    If AddAKA Then
                        Try
                            aItem.SubItems.Add(anItem.AKA)
                        Catch e As Exception

                        End Try
                    End If
                    aItem.Tag = strID
                Next
            Catch e As Exception
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Lists every project location in the order of cProject.Locations, each with the
        ''' "location" icon and its ID as key and Tag.
        ''' </summary>
        Public Sub FillAllLocations(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView)
            Dim aLocation As yW5Lib.clsLocation
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim AddAKA As Boolean
            Dim AddFullName As Boolean

            If aList.Columns.Count > 1 Then
                AddFullName = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If
            aList.Items.Clear()
            aList.SmallImageList = Me.ImageList2

            Try
                For Each aLocation In cProject.Locations
                    aItem = aList.Items.Add(CStr(aLocation.ID), aLocation.Title, "location")
                    If AddFullName Then
                        aItem.SubItems.Add("")
                    End If
                    If AddAKA Then
                        Try
                            aItem.SubItems.Add(aLocation.AKA)
                        Catch e As Exception

                        End Try
                    End If
                    aItem.Tag = CStr(aLocation.ID)
                Next aLocation

                ' Leaves the first row unselected after the refill; an empty project skips this
                ' step.
                If aList.Items.Count > 0 Then
                    aList.Items(0).Selected = False
                End If
            Catch e As Exception
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>
        ''' Lists every project item in collection order with the "item" icon, mirroring
        ''' FillAllLocations column for column.
        ''' </summary>
        Public Sub FillAllItems(ByRef cProject As yW5Lib.clsProject, ByRef aList As System.Windows.Forms.ListView)
            Dim anItem As yW5Lib.clsItem
            Dim aItem As System.Windows.Forms.ListViewItem
            Dim AddAKA As Boolean
            Dim AddFullName As Boolean

            If aList.Columns.Count > 1 Then
                AddFullName = True
            End If
            If aList.Columns.Count > 2 Then
                AddAKA = True
            End If
            aList.Items.Clear()
            aList.SmallImageList = Me.ImageList2

            Try
                For Each anItem In cProject.Items
                    aItem = aList.Items.Add(CStr(anItem.ID), anItem.Title, "item")
                    If AddFullName Then
                        ' An empty second column keeps the AKA aligned under the third column.
                        aItem.SubItems.Add("")
                    End If
                    If AddAKA Then
                        Try
                            aItem.SubItems.Add(anItem.AKA)
                        Catch e As Exception

                        End Try
                    End If
                    aItem.Tag = CStr(anItem.ID)
                Next anItem

                ' Deselects the first row only when at least one item was added.
                If aList.Items.Count > 0 Then
                    aList.Items(0).Selected = False
                End If
            Catch e As Exception
                SJVars.clsShared.cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub


End Class
End Namespace
