''' <summary>
''' Runs the kit-renaming form against a folder tree built under the temp directory, with a fresh
''' tree for each test instance. LoadKits writes team folders, configs and textures, points the form
''' at the root and reloads it. SetNewID edits grid rows, then RunChange or a direct ProsesUtama
''' call does the renaming. The tests then check the grid, the log and the files, and Dispose
''' deletes the whole root.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own random root and no two
    ''' tests share files.
    ''' </summary>
    ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly TeamDir As String = Path.Combine(Root, "common", "character0", "model", "character", "uniform", "team")
    ReadOnly TexDir As String = Path.Combine(Root, "common", "character0", "model", "character", "uniform", "texture")

    ' Each team folder holds one config .bin that names its ID twice; each ID has one texture.
    Function LoadKits(ParamArray ids As String()) As Form1
        Directory.CreateDirectory(TexDir)
        For Each id In ids
            Directory.CreateDirectory(Path.Combine(TeamDir, id))
            ' The config text is "cfg<id>-<id>", so reading it back shows whether both copies of
            ' the ID were rewritten: 101 to 111 should give "cfg111-111".
            File.WriteAllText(Path.Combine(TeamDir, id, "u0" & id & "p1.bin"), "cfg" & id & "-" & id)
            File.WriteAllText(Path.Combine(TexDir, "u0" & id & "p1.dds"), "tex")
        Next
        Dim form As New Form1
        form.TxtPath.Text = Root
        ' ReLoad must come after the path is set and the files exist, or the grid would not list
        ' these kits.
        form.ReLoad()
        Return form
    End Function

    Function Grid(form As Form1) As List(Of String)
        Dim rows As New List(Of String)
        For Each row As DataGridViewRow In form.DGV1.Rows
            ' Each row becomes "old>new".
            rows.Add(row.Cells("OldID").Value & ">" & row.Cells("NewID").Value)
        Next
        ' Sorting keeps the asserts independent of folder order, and it sorts as strings, so
        ' "1101>1101" comes before "111>111".
        rows.Sort()
        Return rows
    End Function

    Sub SetNewID(form As Form1, oldId As String, newId As String)
        For Each row As DataGridViewRow In form.DGV1.Rows
            If row.Cells("OldID").Value = oldId Then row.Cells("NewID").Value = newId
        Next
    End Sub

    ' Clicks CHANGE twice, as an impatient user would, and waits until BW has ended and the grid is
    ' loaded again. Handle checks are on, as under a debugger, so a control touched from BW's thread throws.
    Sub RunChange(form As Form1)
        Control.CheckForIllegalCrossThreadCalls = True
        form.Show()
        form.BtnChange.PerformClick()
        ' The second click lands while the first run may still be going.
        form.BtnChange.PerformClick()
        Dim until = Date.Now.AddSeconds(30)
        ' A log that starts with the reload line followed by "+++ " marks the end of a run. The
        ' 30-second cap makes a hung run fail the asserts instead of blocking the test.
        Do Until form.TxtLog.Text.StartsWith("Files Loaded." & vbCrLf & "+++ ") OrElse Date.Now > until
            Application.DoEvents()
        Loop
    End Sub

    <Fact>
    Sub LoadListsPositiveTeamFolders()
        ' The non-numeric "abc" and the zero-named "0" both exist on disk but must stay out of the
        ' grid.
        Directory.CreateDirectory(Path.Combine(TeamDir, "abc"))
        Directory.CreateDirectory(Path.Combine(TeamDir, "0"))
        Using form = LoadKits("101", "202")
            Assert.Equal({"101>101", "202>202"}, Grid(form))
            Assert.True(form.BtnChange.Enabled)
        End Using
    End Sub

    <Fact>
    Sub ChangeRenamesTexturesConfigsAndFolders()
        ' 1101 holds 101, and 1 stands in every name again after the "p".
        Using form = LoadKits("1", "101", "202", "303", "1101")
            SetNewID(form, "1", "5")
            SetNewID(form, "101", "111")
            SetNewID(form, "202", "222")
            RunChange(form)

            Assert.StartsWith("Files Loaded." & vbCrLf & "+++ DONE +++", form.TxtLog.Text)
            Assert.True(form.BtnChange.Enabled)
            ' After the reload, each renamed kit shows its new ID on both sides.
            Assert.Equal({"1101>1101", "111>111", "222>222", "303>303", "5>5"}, Grid(form))
            Assert.Equal({"u01101p1.dds", "u0111p1.dds", "u0222p1.dds", "u0303p1.dds", "u05p1.dds"}, Directory.GetFiles(TexDir).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal("cfg5-5", File.ReadAllText(Path.Combine(TeamDir, "5", "u05p1.bin")))
            Assert.Equal("cfg111-111", File.ReadAllText(Path.Combine(TeamDir, "111", "u0111p1.bin")))
            Assert.Equal("cfg222-222", File.ReadAllText(Path.Combine(TeamDir, "222", "u0222p1.bin")))
            Assert.Equal("cfg303-303", File.ReadAllText(Path.Combine(TeamDir, "303", "u0303p1.bin")))
            Assert.False(Directory.Exists(Path.Combine(TeamDir, "101")))
            Assert.False(Directory.Exists(Path.Combine(TeamDir, "202")))
        End Using
    End Sub

    <Fact>
    Sub ChangeLogsTheErrorThatStopsIt()
        ' Swapped IDs: the first rename finds the other team's texture in its way.
        Using form = LoadKits("101", "202")
            SetNewID(form, "101", "202")
            SetNewID(form, "202", "101")
            RunChange(form)

            ' The log still begins with "Files Loaded.", so the form reloads even after a run
            ' stops on an error.
            Assert.StartsWith("Files Loaded." & vbCrLf & "+++ STOPPED: ", form.TxtLog.Text)
        End Using
    End Sub

    <Fact>
    Sub ChangeSkipsUnchangedEmptiedAndNonPositiveIDs()
        Using form = LoadKits("101", "202", "303")
            SetNewID(form, "202", "")
            SetNewID(form, "303", "-33")
            form.Show()
            ' Calling ProsesUtama directly, on the test's own thread, means every result is ready
            ' as soon as the call returns.
            form.ProsesUtama()

            Assert.Equal({"101", "202", "303"}, Directory.GetDirectories(TeamDir).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal({"u0101p1.dds", "u0202p1.dds", "u0303p1.dds"}, Directory.GetFiles(TexDir).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal("cfg202-202", File.ReadAllText(Path.Combine(TeamDir, "202", "u0202p1.bin")))
            ' Only the negative ID is logged as a skip; the emptied one is left alone without a
            ' log line.
            Assert.Contains("###### SKIP 303 ######", form.TxtLog.Text)
        End Using
    End Sub

    <Fact>
    Sub ByteReplaceReplacesEachMatchLeftToRight()
        Dim run = Function(hay As String, needle As String, replacer As String) Encoding.ASCII.GetString(
            replace_byte.ByteReplace(Encoding.ASCII.GetBytes(hay), Encoding.ASCII.GetBytes(needle), Encoding.ASCII.GetBytes(replacer)))
        ' "1010" holds two separate matches of "10", and both are replaced.
        Assert.Equal("9999", run("1010", "10", "99"))
        ' Bytes after the last match are kept: "100" gives "99" followed by "0".
        Assert.Equal("990", run("100", "10", "99"))
        ' A replacement longer than the needle makes the output longer than the input.
        Assert.Equal("u01111p1", run("u0101p1", "101", "1111"))
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' Deleting recursively removes every folder and file the test made.
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub
End Class
