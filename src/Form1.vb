' Renumbers team IDs in a kit folder tree. A chosen root is scanned for numbered team folders,
' which fill the grid with an old and a new ID per row, and for .dds textures, whose paths go into
' TextureList. BtnChange_Click checks the edited new IDs and then starts BW, whose ProsesUtama
' renames the matching textures, rewrites and renames each team folder's .bin configs, and renames
' the folder. CFG_FOLDER and TextureList are filled by ReLoad through AddID and GetTexFiles, and
' they must be filled before a run. When BW ends, ReLoad rescans so the grid shows the new folder
' names.
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Full paths of every .dds file in the texture folder, filled by GetTexFiles and read by
    ''' ProsesUtama; renames do not update it, so ReLoad refills it after each run.
    ''' </summary>
    Dim TextureList As New List(Of String)
    ''' <summary>
    ''' Team folder path set by AddID; ProsesUtama joins each old ID onto it, so it holds the folder
    ''' of the last scanned root.
    ''' </summary>
    Dim CFG_FOLDER As String

    ''' <summary>
    ''' Empties the grid and the texture list first, so a rescan does not add to stale rows.
    ''' </summary>
    Sub ReLoad()
        DGV1.Rows.Clear()
        TextureList.Clear()

        AddID(TxtPath.Text)
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BtnBrowse_Click(sender As Object, e As EventArgs) Handles BtnBrowse.Click
        Dim FBD As New FolderBrowserDialog
        FBD.ShowNewFolderButton = False
        FBD.Description = "Select folder that contains PES 2017 Kits"

        If FBD.ShowDialog = DialogResult.OK Then
            TxtPath.Text = FBD.SelectedPath
            ReLoad()
        End If

    End Sub

    Sub AddID(RootPath As String)

        CFG_FOLDER = RootPath & "\common\character0\model\character\uniform\team"

        If Directory.Exists(CFG_FOLDER) Then
            Dim scanFolder As String() = Directory.GetDirectories(CFG_FOLDER)
            For Each data As String In scanFolder
                ' Val reads leading digits, so a folder named "123x" gives 123 and a non-numeric
                ' name gives 0 and is left out; both columns start with the folder name, so an
                ' untouched row has equal IDs and ProsesUtama skips it.
                If Val(Path.GetFileName(data)) > 0 Then

                    DGV1.Rows.Add(Path.GetFileName(data), Path.GetFileName(data))
                End If
            Next

            GetTexFiles()
        Else
            MessageBox.Show("PES2017 KITS NOT FOUND", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DGV1.Rows.Clear()
            TextureList.Clear()
            TxtPath.Text = "Hello..."
        End If
    End Sub

    Sub GetTexFiles()
        ' The texture folder sits beside the team folder under the same root; Directory.GetFiles
        ' throws if it is absent, and then BtnChange is not enabled.
        Dim TexPath As String = TxtPath.Text & "\common\character0\model\character\uniform\texture"
        Dim getFiles As String() = Directory.GetFiles(TexPath, "*.dds")

        For Each file As String In getFiles
            TextureList.Add(file)
        Next

        ADD_LOG("Files Loaded.")
        BtnChange.Enabled = True
    End Sub
    Sub RenTexFiles(old_id As String, new_id As String)
        Dim TexFile As String
        For i = 0 To (TextureList.Count - 1)
            TexFile = TextureList(i)

        Next

    End Sub
    Sub EditBIN(file_ As String, oID As String, nID As String)

    End Sub

    Sub RenameFILE(str As String, nName As String)
        My.Computer.FileSystem.RenameFile(str, nName)
    End Sub
    Sub RenameFOLDER(str As String, nName As String)
        My.Computer.FileSystem.RenameDirectory(str, nName)
    End Sub
    Sub ProsesUtama()

        For i = 0 To (DGV1.Rows.Count - 1)
            ' This runs on BW's thread, so the grid and the bar are read and written on the form's thread.
            Dim row_index As Integer = i
            Dim old_id As String = Invoke(Function() DGV1.Rows(row_index).Cells("OldID").Value)
            Dim new_id As String = Invoke(Function() DGV1.Rows(row_index).Cells("NewID").Value)

            ' One progress step is taken per row, skipped rows included, which matches the Maximum
            ' set in BtnChange_Click.
            Invoke(Sub() PB1.Value += 1)

            ' A row is processed only when its new ID differs and Val reads it as positive; for
            ' example, old 101 with new 205 is changed, while new "abc" is skipped.
            If Not old_id = new_id And Val(new_id) > 0 Then
                Invoke(Sub() DGV1.Rows(row_index).DefaultCellStyle.BackColor = Color.Lime)

                ADD_LOG("---Changing ID from " & old_id & " to " & new_id & "---")
                ADD_LOG("")

                'RENAME TEXTURE FILES
                ' A file belongs to the team whose ID is the first number in its name, leading zeros
                ' aside, so a longer ID that holds the old one is not matched; only that number is replaced.
                Dim SIPattern As String = "^(\D*0*)" & Regex.Escape(old_id) & "(?!\d)"
                ' With old 101 and new 205, "u0101p1.dds" matches as "u0" plus "101" followed by
                ' "p" and becomes "u0205p1.dds", while "u1010p1.dds" fails because a digit follows
                ' the 101.
                For ii = 0 To (TextureList.Count - 1)
                    Dim SIDefault = Path.GetFileName(TextureList(ii))

                    If Regex.IsMatch(SIDefault, SIPattern) Then

                        Dim SINew As String = Regex.Replace(SIDefault, SIPattern, "${1}" & new_id)
                        RenameFILE(TextureList(ii), SINew)
                        ADD_LOG("[rename dds_tex] " & SIDefault & " --> " & SINew)
                        Threading.Thread.Sleep(50)

                    End If
                Next

                '###############
                Dim o_path As String = CFG_FOLDER & "\" & old_id

                ' Configs are handled while the folder still has its old name, since o_path is
                ' built from it; the folder is renamed only after this loop.
                For Each filename As String In Directory.GetFiles(o_path, "*.bin")
                    Dim data As Byte() = File.ReadAllBytes(filename)
                    Dim data_oldid As Byte() = System.Text.Encoding.ASCII.GetBytes(old_id)
                    Dim data_newid As Byte() = System.Text.Encoding.ASCII.GetBytes(new_id)

                    ' Every ASCII occurrence of the old ID in the bytes is replaced, even inside
                    ' longer numbers, so with old 101 and new 205 the bytes "1010" become "2050";
                    ' a new ID of another length changes the file size.
                    Dim fix = replace_byte.ByteReplace(data, data_oldid, data_newid)
                    Threading.Thread.Sleep(100)
                    File.WriteAllBytes(filename, fix)
                    Threading.Thread.Sleep(100)

                    ADD_LOG("[Rewrite Config] " & Path.GetFileName(filename))

                    ' The config name follows the same leading-number rule as the textures.
                    Dim SINew As String = Regex.Replace(Path.GetFileName(filename), SIPattern, "${1}" & new_id)


                    RenameFILE(filename, SINew)


                    ADD_LOG("[Rename  Config] " & Path.GetFileName(filename) & " --> " & SINew)


                Next

                ' The folder takes the new ID as its whole name.
                RenameFOLDER(o_path, new_id)

                ADD_LOG("[Rename  Folder] " & Path.GetFileName(o_path) & " --> " & new_id)
                ADD_LOG("")
            Else
                ADD_LOG("###### SKIP " & old_id & " ######")
                ADD_LOG("")
            End If


        Next


    End Sub

    Private Sub BtnChange_Click(sender As Object, e As EventArgs) Handles BtnChange.Click
        ResetBC()

        Dim is_duplicate As Boolean = False
        ' Each row is compared with every other row, so both rows of a pair that share a new ID
        ' turn red.
        For i = 0 To (DGV1.Rows.Count - 1)
            Dim dv = DGV1.Rows(i).Cells("NewID").Value.ToString
            For ii = 0 To (DGV1.Rows.Count - 1)
                Dim nv = DGV1.Rows(ii).Cells("NewID").Value.ToString
                If Not i = ii Then
                    If dv = nv Then
                        is_duplicate = True
                        DGV1.Rows(i).DefaultCellStyle.BackColor = Color.Red
                    End If
                End If
            Next
        Next

        Dim is_different As Boolean = False
        ' Rows whose new ID has a different number of characters from the old one turn yellow,
        ' which paints over any red.
        For i = 0 To (DGV1.Rows.Count - 1)

            If Not DGV1.Rows(i).Cells("OldID").Value = DGV1.Rows(i).Cells("NewID").Value Then

                Dim length1 As Integer = DGV1.Rows(i).Cells("OldID").Value.ToString.Length
                Dim length2 As Integer = DGV1.Rows(i).Cells("NewID").Value.ToString.Length

                If Not length1 = length2 Then
                    is_different = True
                    DGV1.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                End If


            End If

        Next

        ' The length prompt comes before the duplicate error, so a run the user confirms can still
        ' be refused for a duplicate.
        If is_different = True Then
            Dim ask As DialogResult = Nothing
            ask = MessageBox.Show("Found different ID length," & vbCrLf & "force to change ID?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ask = DialogResult.No Then
                Exit Sub
            End If
        End If

        If is_duplicate = True Then
            MessageBox.Show("Duplicate ID detected", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If


        PB1.Value = 0
        PB1.Maximum = DGV1.Rows.Count
        ' A second run cannot start on the busy BW; ReLoad enables the button again when it ends.
        BtnChange.Enabled = False
        BW.RunWorkerAsync()
    End Sub

    Private Sub ADD_LOG(m As String)
        ' ProsesUtama logs from BW's thread; the text box is written on the form's thread.
        If InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf ADD_LOG), m)
        Else
            ' Each new line goes above the older ones, so the newest entry is at the top.
            TxtLog.Text = m & vbCrLf & TxtLog.Text
        End If
    End Sub

    Private Sub BW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        ProsesUtama()
    End Sub

    Private Sub BW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        ' An error stops ProsesUtama half-way; it is logged in place of DONE.
        ADD_LOG(If(e.Error Is Nothing, "+++ DONE +++", "+++ STOPPED: " & e.Error.Message & " +++"))
        ' The rescan picks up the renamed folders and textures and rebuilds TextureList, which
        ' still holds the paths from before the run.
        ReLoad()
    End Sub

    ''' <summary>
    ''' Clears the red and yellow marks of the previous check before BtnChange_Click checks again.
    ''' </summary>
    Sub ResetBC()
        For i = 0 To (DGV1.Rows.Count - 1)
            DGV1.Rows(i).DefaultCellStyle.BackColor = Color.White
        Next
    End Sub
End Class

Module replace_byte
    ''' <summary>
    ''' Builds a new array by walking the input: where the needle's bytes start at the current
    ''' index, the replacer is added and the index jumps past the needle; otherwise one byte is
    ''' copied. For example, hay 1 2 3 2 3 with needle 2 3 and replacer 9 gives 1 9 9. Matches do
    ''' not overlap, and a needle cut short by the end of the input is copied as it is.
    ''' </summary>
    Public Function ByteReplace(arrayHay() As Byte, arrayNeedle() As Byte, arrayReplacer() As Byte) As Byte()
        Dim oList As New List(Of Byte)

        For iCount = 0 To arrayHay.Length - 1
            If iCount + 1 > arrayHay.Length Then Exit For

            Dim arrayTaker As IEnumerable(Of Byte) = arrayHay.Skip(iCount).Take(arrayNeedle.Length)

            If arrayTaker.SequenceEqual(arrayNeedle) Then
                iCount += arrayNeedle.Length - 1
                oList.AddRange(arrayReplacer)
            Else
                oList.Add(arrayHay(iCount))
            End If
        Next

        Return oList.ToArray
    End Function

End Module
