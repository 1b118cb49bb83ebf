' Tests of the readers of older project formats: yW3 (003), yW2 (006) and yW4 (007).
Imports yW2Lib
Imports yW3Lib
Imports yW4Lib

Public Class ImportLibTests

    <Fact>
    Public Sub YW3ImportReadsChaptersScenesCharactersLocationsItems()
        Dim p As New clsYW3Project
        ' ImportYW3 returns True only when the whole read succeeds, and every check below depends
        ' on that result.
        Assert.True(p.ImportYW3(DataPath("yw3", "Novel.yw3")))
        Assert.Equal("Small Novel", p.Title)
        Assert.Equal("Tea & cake", p.DescText)
        ' ChapterByIndex is 1-based, so index 2 is the second of the two chapters.
        Assert.Equal(2, p.ChapterCount)
        Assert.Equal("Chapter Two", p.ChapterByIndex(2).Title)
        Assert.Equal(2, p.SceneCount)
        ' SceneByChID(1, 1) takes the first scene listed in chapter 1, so it depends on the
        ' chapter's scene order rather than on scene IDs.
        Dim s1 = p.SceneByChID(1, 1)
        Assert.Equal("Arrival", s1.Title)
        Assert.Equal("{\rtf1 Jane comes home.}", s1.TextRTF)
        Assert.Equal(1, s1.ViewPointID)
        ' Scene links are IDs into the project's character, location and item lists. CharCount 2
        ' means two characters are attached, and Field(1) is the first numbered scene field.
        Assert.Equal(2, s1.CharCount)
        Assert.Equal(3, s1.Field(1))
        Assert.Equal(1, s1.LocationID(1))
        Assert.Equal(1, s1.ItemID(1))
        ' The chapter lists decide where a scene belongs: sc2 says chapter 1 but ch2 lists it.
        Assert.Equal(2, p.SceneByID(2).BelongsToChID)
        Assert.Equal("{\rtf1 Tom leaves.}", p.SceneByID(2).TextRTF)
        Assert.Equal(2, p.CharCount)
        Assert.Equal("Jane Doe", p.CharByID(1).FullName)
        Assert.Equal("Likes <tea>", p.CharByID(2).Bio)
        Assert.Equal("Home", p.LocationByID(1).Title)
        Assert.Equal("Key", p.ItemByID(1).Title)
        ' A scene that cannot be read fails the import rather than leaving the scene out.
        Dim dir = CopySample("yw3")
        ' The value after "Scenes_2=" is empty, so the second scene names no file to read, and the
        ' copy's import must then return False.
        File.WriteAllText(Path.Combine(dir, "Data", "Scenes.dat"), "Scenes_1=sc1.dat" & vbCrLf & "Scenes_2=" & vbCrLf)
        Assert.False(New clsYW3Project().ImportYW3(Path.Combine(dir, "Novel.yw3")))
    End Sub

    <Fact>
    Public Sub YW4ImportReadsProjectWithRtfFolder()
        Dim p As New clsYW4Project
        ' This sample keeps scene text in a separate RTF folder, while the .ywc4 in the next test
        ' embeds it. Both must give the same chapters, scenes and text.
        Assert.True(p.ImportYW4(DataPath("yw4", "Novel.yw4")))
        Assert.Equal("Small Novel", p.Title)
        Assert.Equal("Jane Doe", p.AuthorName)
        Assert.Equal(5000, p.WordTarget)
        Assert.Equal(2, p.ChapterCount)
        Assert.Equal(2, p.SceneCount)
        Dim s1 = p.SceneByChID(1, 1)
        Assert.Equal("Arrival", s1.Title)
        Assert.Equal("{\rtf1 Jane comes home.}", s1.TextRTF)
        Assert.Equal(2, s1.CharCount)
        Assert.Equal(1, s1.LocationID(1))
        Assert.Equal(1, s1.ItemID(1))
        Assert.Equal(3, s1.Field(1))
        ' Reaching the second scene through chapter 2 confirms that the chapter-to-scene mapping
        ' was read.
        Assert.Equal("{\rtf1 Tom leaves.}", p.SceneByChID(2, 1).TextRTF)
        Assert.Equal("Jane Doe", p.CharByID(1).FullName)
        Assert.Equal("Home", p.LocationByID(1).Title)
        Assert.Equal("Key", p.ItemByID(1).Title)
        ' Notes go into p.Notes, which is only checked for this format.
        Assert.Equal("Research", p.Notes.NoteByID(1).Title)
    End Sub

    <Fact>
    Public Sub YW4ImportReadsEmbeddedSceneText()
        Dim p As New clsYW4Project
        ' The scene count is the same as the folder form, but the RTF comes from inside the file
        ' itself.
        Assert.True(p.ImportYW4(DataPath("yw4", "Novel.ywc4")))
        Assert.Equal(2, p.SceneCount)
        Assert.Equal("{\rtf1 Embedded arrival.}", p.SceneByID(1).TextRTF)
        Assert.Equal("{\rtf1 Embedded departure.}", p.SceneByID(2).TextRTF)
        ' A description stored as CDATA ahead of the embedded text does not replace it.
        Dim ywc4 = Path.Combine(CopySample("yw4"), "Novel.ywc4")
        ' Replace only touches elements titled Arrival, so the second scene is left unchanged and
        ' the Desc is inserted ahead of the first scene's embedded text.
        File.WriteAllText(ywc4, File.ReadAllText(ywc4).Replace("<Title>Arrival</Title>", "<Title>Arrival</Title><Desc><![CDATA[Jane arrives]]></Desc>"))
        ' A fresh project makes sure the description and text come only from the edited file.
        p = New clsYW4Project
        Assert.True(p.ImportYW4(ywc4))
        Assert.Equal("Jane arrives", p.SceneByID(1).DescText)
        Assert.Equal("{\rtf1 Embedded arrival.}", p.SceneByID(1).TextRTF)
    End Sub

    <Fact>
    Public Sub YW2SetTextKeepsEachTagInItsOwnScene()
        ' SetText splits the text at <@@@> into summary and body. Each [SCENE] marker starts a new
        ' scene, and its bracket tags set that scene's fields.
        Dim t As New clsYW2Text(SJVars.clsShared.cLog)
        t.SetText("Sum<@@@>Intro [SCENE][COL:3][ACTOR: bob ][DESC:d1][F1:5][DAY:2]Body one" &
                  "[SCENE][ACTOR:amy][DESC:d2][F1:4][STATUS:3][F2:7][LMIN:30]Body two", True)
        Assert.Equal("Sum", t.Summary)
        Assert.Equal(2, t.SceneCount)
        With t.Scene(1)
            Assert.Equal(3, .Col)
            ' Actor values are trimmed and upper-cased, so " bob " becomes "BOB".
            Assert.Equal("BOB", .Actor)
            Assert.Equal("d1", .Desc)
            ' Scene 1 has no STATUS, F2 or LMIN tag, so it gets 2, 1 and 0. The values in scene
            ' 2's tags must not leak back into it.
            Assert.Equal(2, .Status)
            Assert.Equal(5, .Field1)
            Assert.Equal(1, .Field2)
            Assert.Equal(2, .Day_Renamed)
            Assert.Equal(0, .LastsMinutes)
            ' Text before the first [SCENE] ("Intro ") joins the first scene's body, giving "Intro
            ' Body one".
            Assert.Equal("Intro Body one", .Content)
        End With
        With t.Scene(2)
            Assert.Equal("AMY", .Actor)
            Assert.Equal("d2", .Desc)
            Assert.Equal(3, .Status)
            Assert.Equal(4, .Field1)
            Assert.Equal(7, .Field2)
            Assert.Equal(30, .LastsMinutes)
            Assert.Equal("Body two", .Content)
        End With
        ' Only body words are counted: Intro, Body, one, Body, two = 5. The summary and tag values
        ' are left out.
        Assert.Equal(5, t.TotalWordCount)
    End Sub

    <Fact>
    Public Sub YW2LoadProjectReadsChapterAndCharacterFiles()
        Dim p As New clsYW2Project(SJVars.clsShared.cLog)
        ' LoadProject returns nothing to check, so success is judged by the fields read
        ' afterwards.
        p.LoadProject(DataPath("yw2", "Novel.yw2"))
        Assert.Equal("Small Novel", p.ProjectTitle)
        Assert.Equal("Jane Doe", p.AuthorName)
        Assert.Equal(50000, p.WordTarget)
        Assert.Equal(1, p.ChapterCount)
        Assert.Equal("Chapter One", p.Chapter(1).ChapterTitle)
        Assert.Equal(2, p.Chapter(1).SceneCount)
        Assert.Equal("Tom goes out.", p.Chapter(1).Scene(2).Content)
        ' Jane and Tom come from the scenes, Bob only from Characters\Charlist.dat.
        Assert.Equal(3, p.ActorCount)
        ' ActorNum returns a positive index when the name is found. The lookups here use both
        ' mixed case and upper case.
        Assert.True(p.ActorNum("Bob") > 0)
        Dim jane = p.Actor(p.ActorNum("JANE"))
        Assert.Equal("Jane Doe", jane.FullName)
        Assert.Equal("JD", jane.AlternateNames)
        Assert.Equal("Born in Leeds.", jane.Bio)
    End Sub

End Class
