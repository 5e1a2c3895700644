Imports Jalribex.DifferenceEngine

<Collection("App")>
Public Class CompareTests

    ''' <summary>
    ''' The parent folder is created first so that names such as sub\deep.txt work. The write time
    ''' is set after the text is written, because writing would move it again.
    ''' </summary>
    Private Shared Sub Write(ByVal folder As String, ByVal name As String, ByVal text As String, ByVal time As Date)
        Dim file1 As String = Path.Combine(folder, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file1))
        File.WriteAllText(file1, text)
        File.SetLastWriteTimeUtc(file1, time)
    End Sub

    ''' <summary>
    ''' Two folders holding a file only in each, an identical file, files that differ with either
    ''' side newer or at the same time, and an identical file in a subfolder.
    ''' </summary>
    Private Shared Sub MakeFolders()
        sFolder = AppFixture.NewFolder()
        dFolder = AppFixture.NewFolder()
        ' The two times are one day apart. From the expected states: same.txt is Identical even
        ' though its second copy is later, so equal content outweighs time. newer1.txt is later in
        ' the first folder, giving NewerFolder1, and newer2.txt is later in the second, giving
        ' NewerFolder2. both.txt differs at the same time, giving InBothFolders.
        Dim early As New Date(2020, 1, 1, 0, 0, 0, DateTimeKind.Utc), late As Date = early.AddDays(1)
        Write(sFolder, "only1.txt", "a", early)
        Write(dFolder, "only2.txt", "a", early)
        Write(sFolder, "same.txt", "same", early)
        Write(dFolder, "same.txt", "same", late)
        Write(sFolder, "newer1.txt", "one" & vbLf & "two" & vbLf & "three" & vbLf, late)
        Write(dFolder, "newer1.txt", "one" & vbLf & "2" & vbLf & "three" & vbLf & "four" & vbLf, early)
        Write(sFolder, "newer2.txt", "x", early)
        Write(dFolder, "newer2.txt", "y", late)
        Write(sFolder, "both.txt", "x", early)
        Write(dFolder, "both.txt", "yy", early)
        Write(sFolder, Path.Combine("sub", "deep.txt"), "d", early)
        Write(dFolder, Path.Combine("sub", "deep.txt"), "d", early)
    End Sub

    Private Shared Function States() As String()
        ' The expected names are relative to the compared folders, so one leading character is cut
        ' from each FileName. Sorting makes the check independent of the order the comparison
        ' produced.
        Return mFolderFileList.Select(Function(f) f.FileName.Substring(1) & "=" & f.FileState.ToString).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub ComparedFoldersGiveEachFileItsState()
        MakeFolders()
        BlnIncludeSubFolder_Diff = True
        blnCanceled = False
        CompareDirectories()
        Assert.Equal({"both.txt=InBothFolders", "newer1.txt=NewerFolder1", "newer2.txt=NewerFolder2", "only1.txt=InFolder1", "only2.txt=InFolder2", "same.txt=Identical",
                      "sub" & Path.DirectorySeparatorChar & "deep.txt=Identical"}, States())
        ' Seven rows, one per file, because subfolders are included; sub\deep.txt is the seventh.
        Dim rows As ListView.ListViewItemCollection = MDIJalribex.m_outputWindow.ListView1.Items
        Assert.Equal(7, rows.Count)
        Dim newer As ListViewItem = rows.Cast(Of ListViewItem).First(Function(r) r.Text.EndsWith("newer1.txt"))
        ' newer1.txt is later in the first folder, so its row names that folder and is coloured
        ' red.
        Assert.Equal("Different (" & sFolder & " is more recent)", newer.SubItems(1).Text)
        Assert.Equal(Color.Red, newer.BackColor)
        ' The auto-hidden Output window slides out with its list filling it.
        Dim list As ListView = MDIJalribex.m_outputWindow.ListView1
        ' PlainAutoHideWindow gives the active pane the whole displaying rectangle. The list must
        ' therefore span the panel's width and more than an eighth of its height; its size is the
        ' message when the check fails.
        Assert.Same(MDIJalribex.m_outputWindow, MDIJalribex.dockPanel.ActiveAutoHideContent)
        Assert.True(list.Visible AndAlso list.Width = MDIJalribex.dockPanel.Width AndAlso list.Height > MDIJalribex.dockPanel.Height \ 8, list.Size.ToString)

        BlnIncludeSubFolder_Diff = False
        ' The comparison is run again without subfolders, so only sub\deep.txt drops out, leaving
        ' 6.
        CompareDirectories()
        Assert.Equal(6, mFolderFileList.Count)
    End Sub

    ''' <summary>
    ''' The row is found by the end of its text. The form opened by the double-click is the last
    ''' open frmDiffResults. It is closed at once, so the next call's form is again the last one;
    ''' its rows are read from the returned object.
    ''' </summary>
    Private Shared Function DiffWindowOfRow(ByVal name As String) As frmDiffResults
        Dim list As ListView = MDIJalribex.m_outputWindow.ListView1
        Dim row As Integer = list.Items.Cast(Of ListViewItem).ToList().FindIndex(Function(r) r.Text.EndsWith(name))
        ViewerTests.DoubleClickRow(MDIJalribex.m_outputWindow, list, row)
        Dim frm As frmDiffResults = Application.OpenForms.OfType(Of frmDiffResults).Last()
        frm.Close()
        Return frm
    End Function

    <Fact>
    Public Sub DoubleClickShowsTextOrBinaryDifferences()
        MakeFolders()
        BlnIncludeSubFolder_Diff = True
        blnCanceled = False
        CompareDirectories()
        ' The rows expected below are those the Slow level gives.
        tDifflevel = DiffEngineLevel.Slow

        BlnBinary = False
        Dim text As frmDiffResults = DiffWindowOfRow("newer1.txt")
        Assert.Equal({"1|one|1|one|NoChange", "2|two|2|2|Replace", "3|three|3|three|NoChange", "||4|four|AddDestination"},
                     text.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)) & "|" & r.Tag.ToString).ToArray())
        Assert.Equal(Color.LightGreen, text.ListView1.Items(3).BackColor)

        BlnBinary = True
        Dim binary As frmDiffResults = DiffWindowOfRow("both.txt")
        ' "x" against "yy" gives one Replace row at the first byte and one AddDestination row for
        ' the second byte of "yy". That row has an empty first column, as the source has no byte
        ' there.
        Assert.Equal({"0|0|1|Replace", "|1|1|AddDestination"}, binary.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray())
        ' Reset because the flag is shared state, and the next row opened by this or any other
        ' test would otherwise be compared as binary.
        BlnBinary = False
    End Sub

    ''' <summary>
    ''' Applies the edit script to the source and counts the items it changes.
    ''' </summary>
    Private Shared Function Apply(ByVal source As String, ByVal dest As String, ByVal spans As List(Of DiffResultSpan), ByRef changes As Integer) As String
        ' The destination is rebuilt from the spans. NoChange copies from the source after
        ' checking the destination holds the same text. DeleteSource adds nothing. Replace and the
        ' add status copy from the destination.
        Dim result As New Text.StringBuilder
        changes = 0
        For Each span As DiffResultSpan In spans
            Select Case span.Status
                Case DiffResultSpanStatus.NoChange
                    result.Append(source.Substring(span.SourceIndex, span.Length))
                    Assert.Equal(source.Substring(span.SourceIndex, span.Length), dest.Substring(span.DestIndex, span.Length))
                Case DiffResultSpanStatus.DeleteSource
                    changes += span.Length
                Case Else
                    result.Append(dest.Substring(span.DestIndex, span.Length))
                    ' A Replace counts twice, as a deletion plus an addition. For "abcdef" to
                    ' "bcdefa", deleting "a" and adding "a" gives the 2 that Slow must reach.
                    changes += span.Length * If(span.Status = DiffResultSpanStatus.Replace, 2, 1)
            End Select
        Next
        Return result.ToString
    End Function

    <Fact>
    Public Sub EveryLevelGivesACorrectEditScriptAndSlowTheFewestChanges()
        ' A fixed seed keeps the 40 random pairs the same on every run.
        Dim random As New Random(7)
        Dim cases As New List(Of String()) From {New String() {"abcdef", "bcdefa"}, New String() {"", "abc"}, New String() {"abc", ""}, New String() {"same", "same"}}
        For i As Integer = 1 To 40
            ' Each side is 0 to 14 characters drawn from "abc", so empty sides and many repeats
            ' occur.
            cases.Add(New String() {New String(Enumerable.Range(0, random.Next(15)).Select(Function(n) "abc"(random.Next(3))).ToArray()),
                                    New String(Enumerable.Range(0, random.Next(15)).Select(Function(n) "abc"(random.Next(3))).ToArray())})
        Next
        For Each pair As String() In cases
            Dim counts As New List(Of Integer)
            For Each level As DiffEngineLevel In {DiffEngineLevel.Fast, DiffEngineLevel.Medium, DiffEngineLevel.Slow}
                Dim changes As Integer
                ' Whatever the level, applying its script must give exactly the destination.
                Assert.Equal(pair(1), Apply(pair(0), pair(1), DiffEngine.ProcessDiff(pair(0).ToCharArray(), pair(1).ToCharArray(), level), changes))
                counts.Add(changes)
            Next
            ' Slow must need no more changes than Fast or Medium. The failing pair is shown in the
            ' message.
            Assert.True(counts(2) <= counts(0) AndAlso counts(2) <= counts(1), String.Join(",", pair))
        Next
        Dim fast, slow As Integer
        Apply("abcdef", "bcdefa", DiffEngine.ProcessDiff("abcdef".ToCharArray(), "bcdefa".ToCharArray(), DiffEngineLevel.Fast), fast)
        Apply("abcdef", "bcdefa", DiffEngine.ProcessDiff("abcdef".ToCharArray(), "bcdefa".ToCharArray(), DiffEngineLevel.Slow), slow)
        Assert.Equal(2, slow)
        Assert.True(fast > slow)
    End Sub
End Class
