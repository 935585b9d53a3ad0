''' <summary>
''' Lists, extracts, adds, deletes and repacks the entries of an archive whose index is a separate
''' .dir file of 32-byte records, each holding a 2048-byte sector offset, a sector count and a
''' 24-byte name. Open parses the .dir into DirEntry values and stores one in each ListView1 row's
''' Tag. Every later handler reads those Tags rather than the .dir, so rows must stay in ID order
''' while a handler walks or appends to them. Add appends data after the last entry, Delete rewrites
''' only the .dir through a .tmpd file, and Rebuild packs the data into a .tmpi copy and swaps both
''' files. The shared type and version counters feed the ListView2 summary, and SelectItemByName and
''' SelectItemByType mark rows by name prefix or type code.
''' </summary>
Public Class Form1

    '============================================================

#Region "Variables and Structures"

    ' used for child forms (see the Select procedures)
    Dim ListForm As New Form_List
    ''' <summary>
    ''' Each child form is created once along with Form1 and reused by every ShowDialog call in the
    ''' List and By Type handlers, rather than being recreated.
    ''' </summary>
    Dim TypeForm As New Form_Type

    ' dir entry structure
    Structure DirEntry
        ''' <summary>
        ''' Position of the entry in the .dir, where record n starts at byte n * 32; Open and Add
        ''' set it from the row index.
        ''' </summary>
        Dim InternalID As ULong
        ''' <summary>
        ''' Byte offset of the entry's data in the archive, stored in the .dir as a count of
        ''' 2048-byte sectors, so a stored 10 becomes 20480 here.
        ''' </summary>
        Dim ArchiveOffset As ULong
        ''' <summary>
        ''' Size in kilobytes, stored in the .dir as a sector count, so 3 sectors become 6 here and
        ''' 6 * 1024 = 6144 bytes whenever data is copied.
        ''' </summary>
        Dim FileSize As ULong
        ''' <summary>
        ''' Name as decoded from the record's 24 bytes, trailing nulls included; Add appends one
        ''' extra null, and Extract cuts the name at its first null.
        ''' </summary>
        Dim FileName As String
        ''' <summary>
        ''' Type code set by Open and Add: 1 to 7 for the .dff versions, 8 to 14 for the same .txd
        ''' versions, 15 for .col and 16 for anything else; SelectItemByType matches on it.
        ''' </summary>
        Dim FileType As Byte
    End Structure
    ''' <summary>
    ''' Parsed entries indexed by ID and filled only by Open; each row's Tag holds its own copy of
    ''' the same structure, and the Tags are what the other handlers read.
    ''' </summary>
    Dim DirEntries() As DirEntry

    ' for closing archive
    Dim LastFileOffset As Integer = 0
    Dim LastFileCount As Integer = 0

#End Region

#Region "Declarations and Functions"

    ' DIR entry size declaration (each entry is 32 bytes long)
    Public Const SizeofDirEntry As Integer = 32

    ' listview sorter
    Public PrimitiveComparer As System.Collections.IComparer = Nothing

    ' DFF/TXD count variables
    Public DFF3200Count As Integer = 0
    ''' <summary>
    ''' Per-version counters for .dff entries, reset by Open and raised by Open and Add according to
    ''' the 4-byte version word found 8 bytes into each entry's data.
    ''' </summary>
    Public DFF3003Count As Integer = 0
    Public DFF3100Count As Integer = 0
    Public DFF3302Count As Integer = 0
    Public DFF3403Count As Integer = 0
    Public DFF3603Count As Integer = 0
    Public DFFUnkCount As Integer = 0

    ''' <summary>
    ''' The .txd counterparts, driven by the same version words as the .dff counters above.
    ''' </summary>
    Public TXD3200Count As Integer = 0
    Public TXD3003Count As Integer = 0
    Public TXD3100Count As Integer = 0
    Public TXD3302Count As Integer = 0
    Public TXD3403Count As Integer = 0
    Public TXD3603Count As Integer = 0
    Public TXDUnkCount As Integer = 0

    ''' <summary>
    ''' FileCount is the number of 32-byte records Open found in the .dir, and Add raises it by one
    ''' per added file; the four counts below split entries by name extension.
    ''' </summary>
    Public FileCount As Integer = 0
    Public DFFCount As Integer = 0
    Public TXDCount As Integer = 0
    Public COLCount As Integer = 0
    Public OtherCount As Integer = 0


#End Region

    '============================================================

#Region "Dynamic Functions"

    ' Open
    Private Sub OpenArchiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOpen.Click
        ' open archive
        Dim DirFile, ArchiveName As String
        ' Loads the chosen archive: reads the whole .dir into memory, turns each 32-byte record
        ' into a DirEntry and a ListView1 row, and reads into the archive data of .dff and .txd
        ' entries to classify their version. Controls stay disabled while this runs, and the
        ' user's column sort is put back at the end.
        Dim AllFile, VersionBytes As Byte()
        Dim DirInfo As IO.FileInfo
        Dim DirStream, ArchiveStream As IO.FileStream
        Dim DirReader As IO.BinaryReader
        Dim ConvEnc As System.Text.ASCIIEncoding
        Dim TempEntry As DirEntry
        Dim i As Integer
        Dim AdvProg As Integer
        Dim VersionWord As ULong

        ' have the user select the archive and make sure it's a valid file
        ArchiveName = openIMG.FileName
        ' ArchiveName keeps the previous path so the missing-.dir branch can restore it, because
        ' every other handler takes the archive path from openIMG.FileName.
        If openIMG.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The directory file is the archive path with its extension changed to ".dir", e.g.
            ' gta3.img → gta3.dir and GTA3.IMG → GTA3.dir. New, Add, Delete and Rebuild derive it
            ' the same way.
            DirFile = IO.Path.ChangeExtension(openIMG.FileName, ".dir")
            ' Checked before any state is reset, so a failed open leaves the current list and
            ' counters as they were.
            If My.Computer.FileSystem.GetFileInfo(DirFile).Exists = False Then
                ' keep the loaded archive, which the list still shows
                openIMG.FileName = ArchiveName
                MessageBox.Show("There is no .DIR directory file associated with this archive.  The archive failed to load.", "Load Failed", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                ' disable controls
                ListView1.Enabled = False
                ' Disabled so the user cannot extract, select all or open again while the rows are
                ' being rebuilt.
                tsmAll.Enabled = False
                tsmExtract.Enabled = False
                tsmOpen.Enabled = False

                ' reset variables
                LastFileOffset = 0
                LastFileCount = 0

                ' clear previous listview info
                ListView1.Items.Clear()
                ' ListView2 rows 0 to 4 hold the file, DFF, TXD, COL and other totals, filled
                ' again at the end of this handler.
                ListView2.Items(0).SubItems(1).Text = 0
                ListView2.Items(1).SubItems(1).Text = 0
                ListView2.Items(2).SubItems(1).Text = 0
                ListView2.Items(3).SubItems(1).Text = 0
                ListView2.Items(4).SubItems(1).Text = 0
                ProgressMain.Value = 0
                lblFileCount.Text = "Loading archive..."

                ' reset total count variables
                DFF3200Count = 0
                DFF3003Count = 0
                DFF3100Count = 0
                DFF3302Count = 0
                DFF3403Count = 0
                DFF3603Count = 0
                DFFUnkCount = 0
                TXD3200Count = 0
                TXD3003Count = 0
                TXD3100Count = 0
                TXD3302Count = 0
                TXD3403Count = 0
                TXD3603Count = 0
                TXDUnkCount = 0
                DFFCount = 0
                TXDCount = 0
                COLCount = 0
                OtherCount = 0

                ' retrieve file stats
                DirInfo = My.Computer.FileSystem.GetFileInfo(DirFile)
                ' One entry per 32 bytes, so a 6400-byte .dir gives 200 entries; assigning the
                ' division result to an Integer rounds any fraction.
                FileCount = DirInfo.Length / SizeofDirEntry

                ' resize DirEntry array
                ReDim Preserve DirEntries(FileCount)

                ' setup progress bar
                ProgressMain.Maximum = FileCount
                ProgressMain.Minimum = 0
                ProgressMain.Step = 1

                ' write dir file to a byte variable
                DirStream = New IO.FileStream(DirFile, IO.FileMode.Open, IO.FileAccess.Read)
                ' The whole .dir is read in one call and the reader closed, so parsing works from
                ' AllFile alone.
                DirReader = New IO.BinaryReader(DirStream)
                AllFile = DirReader.ReadBytes(DirInfo.Length)
                DirReader.Close()

                ' setup variables
                ListView1.BeginUpdate()
                TempEntry = New DirEntry
                ' i serves as both the row index and the entry ID; it starts at 0 and rises by one
                ' per record.
                i = 0
                ConvEnc = New System.Text.ASCIIEncoding

                ' begin iterating through byte array
                lblFileCount.Text = "Loading the archive..."
                ' Refresh repaints the status strip now, because the loop below runs on the UI
                ' thread without returning to the message loop.
                StatusStrip1.Refresh()

                ' open archive to check the file types
                ArchiveStream = New IO.FileStream(openIMG.FileName, IO.FileMode.Open, IO.FileAccess.Read)

                ' clear listview
                ListView1.Items.Clear()
                ' keep DIR ID order while rows are added, so Items(i) is the new row
                ListView1.ListViewItemSorter = New ListViewItemComparerNum(0)

                ' process
                For AdvProg = 0 To (DirInfo.Length - 1) Step SizeofDirEntry
                    ' Each record holds the sector offset in bytes 0-3, the sector count in bytes
                    ' 4-7 and the name in bytes 8-31. Offset 10 and count 3 give ArchiveOffset
                    ' 20480 and FileSize 6 (KB).
                    TempEntry.ArchiveOffset = BitConverter.ToUInt32(AllFile, AdvProg) * 2048
                    TempEntry.FileSize = BitConverter.ToUInt32(AllFile, AdvProg + 4) * 2
                    ' All 24 name bytes are decoded, trailing nulls included; Extract trims at the
                    ' first null, and Delete and Rebuild pad the name back to 24 when writing it.
                    TempEntry.FileName = ConvEnc.GetString(AllFile, AdvProg + 8, 24)
                    TempEntry.InternalID = i

                    ' file size notation
                    Dim fileSizeNotation As String = Nothing
                    ' FileSize is in KB, so the two thresholds are 1 GB and 1 MB expressed in KB.
                    ' 2048 becomes "2 MB", 1572864 becomes "2 GB" after 1.5 rounds to even, and 6
                    ' stays "6 KB".
                    If TempEntry.FileSize >= 1048576 Then
                        fileSizeNotation = Math.Round(TempEntry.FileSize / 1048576, 0).ToString & " GB"
                    ElseIf TempEntry.FileSize >= 1024 Then
                        fileSizeNotation = Math.Round(TempEntry.FileSize / 1024, 2).ToString & " MB"
                    Else
                        fileSizeNotation = TempEntry.FileSize.ToString & " KB"
                    End If

                    ' process
                    ListView1.Items.Add(i)
                    ' Each row is added at index i and reached as Items(i) right away, which holds
                    ' because of the ID sorter set above. The columns are ID, name, size text,
                    ' byte offset, and then the type text added below.
                    ListView1.Items(i).SubItems.Add(TempEntry.FileName)
                    ListView1.Items(i).SubItems.Add(fileSizeNotation)
                    ListView1.Items(i).SubItems.Add(TempEntry.ArchiveOffset)

                    ' type
                    If TempEntry.FileName.ToLower.IndexOf(".dff") <> -1 Then
                        ' The type comes from the name containing .dff anywhere, ignoring case,
                        ' not only at its end. The version word is read into a freshly zeroed
                        ' buffer, so a short read near the end of the archive leaves zeros and
                        ' falls to the unknown case.
                        DFFCount += 1
                        ArchiveStream.Seek(TempEntry.ArchiveOffset + 8, IO.SeekOrigin.Begin)
                        VersionBytes = New Byte() {0, 0, 0, 0, 0}
                        ArchiveStream.Read(VersionBytes, 0, 4)
                        VersionWord = BitConverter.ToUInt32(VersionBytes, 0)

                        ' Each known version word maps to a counter, a FileType code from 1 to 6
                        ' and a label; any other word counts as unknown with code 7.
                        Select Case VersionWord
                            Case 134283263 ' 3.2
                                DFF3200Count += 1
                                TempEntry.FileType = 1
                                ListView1.Items(i).SubItems.Add("DFF 3.2 (GTA:III)")
                            Case 262143 ' 3.0
                                DFF3003Count += 1
                                TempEntry.FileType = 2
                                ListView1.Items(i).SubItems.Add("DFF 3.0 (GTA:III)")
                            Case 784 ' 3.1
                                DFF3100Count += 1
                                TempEntry.FileType = 3
                                ListView1.Items(i).SubItems.Add("DFF 3.1 (GTA:III)")
                            Case 201523199 ' 3.3
                                DFF3302Count += 1
                                TempEntry.FileType = 4
                                ListView1.Items(i).SubItems.Add("DFF 3.3 (GTA:VC)")
                            Case 268697599 ' 3.4
                                DFF3403Count += 1
                                TempEntry.FileType = 5
                                ListView1.Items(i).SubItems.Add("DFF 3.4 (GTA:VC)")
                            Case 402915327 ' 3.6
                                DFF3603Count += 1
                                TempEntry.FileType = 6
                                ListView1.Items(i).SubItems.Add("DFF 3.6 (GTA:SA)")
                            Case Else
                                DFFUnkCount += 1
                                TempEntry.FileType = 7
                                ListView1.Items(i).SubItems.Add("DFF (UNK)")
                        End Select

                        ' .txd
                    ElseIf TempEntry.FileName.ToLower.IndexOf(".txd") <> -1 Then
                        ' Same version check as for .dff, giving codes 8 to 14. A name containing
                        ' both .dff and .txd counts only as .dff, because that test runs first.
                        TXDCount += 1
                        ArchiveStream.Seek(TempEntry.ArchiveOffset + 8, IO.SeekOrigin.Begin)
                        VersionBytes = New Byte() {0, 0, 0, 0, 0}
                        ArchiveStream.Read(VersionBytes, 0, 4)
                        VersionWord = BitConverter.ToUInt32(VersionBytes, 0)

                        Select Case VersionWord
                            Case 134283263 ' 3.2
                                TXD3200Count += 1
                                TempEntry.FileType = 8
                                ListView1.Items(i).SubItems.Add("TXD 3.2 (GTA:III)")
                            Case 262143 ' 3.0
                                TXD3003Count += 1
                                TempEntry.FileType = 9
                                ListView1.Items(i).SubItems.Add("TXD 3.0 (GTA:III)")
                            Case 784 ' 3.1
                                TXD3100Count += 1
                                TempEntry.FileType = 10
                                ListView1.Items(i).SubItems.Add("TXD 3.1 (GTA:III)")
                            Case 201523199 ' 3.3
                                TXD3302Count += 1
                                TempEntry.FileType = 11
                                ListView1.Items(i).SubItems.Add("TXD 3.3 (GTA:VC)")
                            Case 268697599 ' 3.4
                                TXD3403Count += 1
                                TempEntry.FileType = 12
                                ListView1.Items(i).SubItems.Add("TXD 3.4 (GTA:VC)")
                            Case 402915327 ' 3.6
                                TXD3603Count += 1
                                TempEntry.FileType = 13
                                ListView1.Items(i).SubItems.Add("TXD 3.6 (GTA:SA)")
                            Case Else
                                TXDUnkCount += 1
                                TempEntry.FileType = 14
                                ListView1.Items(i).SubItems.Add("TXD (UNK)")
                        End Select

                        ' .col
                    ElseIf TempEntry.FileName.ToLower.IndexOf(".col") <> -1 Then
                        ' Collision entries are not read from the archive; the name alone gives
                        ' code 15.
                        COLCount += 1
                        TempEntry.FileType = 15
                        ListView1.Items(i).SubItems.Add("COL File")

                        ' anything else
                    Else
                        ' Code 16 covers every name without .dff, .txd or .col, including a name
                        ' made only of nulls.
                        OtherCount += 1
                        TempEntry.FileType = 16
                        ListView1.Items(i).SubItems.Add("Other File")
                    End If

                    ' increment progress bar
                    ProgressMain.Increment(1)

                    ' load variables
                    DirEntries(i) = TempEntry
                    ' TempEntry is a structure, so each assignment copies it. DirEntries(i) and
                    ' the row's Tag hold separate values, and TempEntry can be reused for the next
                    ' record. FileType is already set at this point.
                    ListView1.Items(i).Tag = DirEntries(i)

                    ' increment iterator variables
                    i += 1
                Next

                ' done, close archive stream
                ArchiveStream.Close()

                ' prepare variables for close operation
                LastFileOffset = TempEntry.FileSize + TempEntry.ArchiveOffset
                ' After the loop TempEntry holds the last record parsed, so these two fields take
                ' their values from it; an empty .dir leaves them at 0.
                LastFileCount = TempEntry.InternalID

                ' update total counts
                ListView2.Items(0).SubItems(1).Text = FileCount
                ListView2.Items(1).SubItems(1).Text = DFFCount
                ListView2.Items(2).SubItems(1).Text = TXDCount
                ListView2.Items(3).SubItems(1).Text = COLCount
                ListView2.Items(4).SubItems(1).Text = OtherCount
                ListView2.Items(8).SubItems(1).Text = DFF3200Count
                ListView2.Items(6).SubItems(1).Text = DFF3003Count
                ListView2.Items(7).SubItems(1).Text = DFF3100Count
                ListView2.Items(9).SubItems(1).Text = DFF3302Count
                ListView2.Items(10).SubItems(1).Text = DFF3403Count
                ListView2.Items(11).SubItems(1).Text = DFF3603Count
                ListView2.Items(12).SubItems(1).Text = DFFUnkCount
                ListView2.Items(16).SubItems(1).Text = TXD3200Count
                ListView2.Items(14).SubItems(1).Text = TXD3003Count
                ListView2.Items(15).SubItems(1).Text = TXD3100Count
                ListView2.Items(17).SubItems(1).Text = TXD3302Count
                ListView2.Items(18).SubItems(1).Text = TXD3403Count
                ListView2.Items(19).SubItems(1).Text = TXD3603Count
                ListView2.Items(20).SubItems(1).Text = TXDUnkCount
                lblFileCount.Text = "Archive loaded successfully."

                ' enable controls
                ListView1.ListViewItemSorter = PrimitiveComparer
                ' The user's last column sort, or Nothing if no column was clicked, is restored
                ' only after every row exists; EndUpdate then repaints the list once.
                ListView1.EndUpdate()
                ListView1.Enabled = True
                tsmAll.Enabled = True
                tsmExtract.Enabled = True
                tsmOpen.Enabled = True
            End If
        End If
    End Sub

    ' Extract
    Private Sub ExtractFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExtract.Click
        ' extract files
        Dim ArchivesName, ExtractFileName As String
        ' Copies each selected entry's data from the archive into the chosen folder under its
        ' stored name. The archive is reopened for each entry, the byte count is FileSize * 1024,
        ' and an entry whose cleaned name resolves outside the folder is skipped but still counted
        ' in the progress text.
        Dim ArchiveStream, ExtractStream As IO.FileStream
        Dim ArchiveReader As IO.BinaryReader
        Dim TempItem As ListViewItem
        Dim TempEntry As DirEntry
        Dim AllFile As Byte()
        Dim iterator, extracted As Integer

        ' check if something is even selected
        If ListView1.SelectedItems.Count = 0 Then
            ' Checked before the folder dialog, so the user is not asked for a folder when nothing
            ' would be written.
            MessageBox.Show("You must select at least one file to extract!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        End If

        ' have the user to select where to extract files to
        If saveExtract.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' setup progress bar
            ProgressMain.Maximum = ListView1.SelectedItems.Count
            ProgressMain.Minimum = 0
            ProgressMain.Step = 1
            ProgressMain.Value = 0

            ' setup variables and start iterating through selection
            ListView1.Enabled = False
            tsmAll.Enabled = False
            tsmExtract.Enabled = False
            TempItem = Nothing
            ' iterator is 1-based so the text names the entry being worked on; entry 3 of 4 shows
            ' 75%.
            iterator = 1
            For Each TempItem In ListView1.SelectedItems
                lblFileCount.Text = "Extracting file " & iterator & " out of " & ListView1.SelectedItems.Count & " (" & Math.Truncate(((iterator * 100) / ListView1.SelectedItems.Count)) & "%)..."
                ProgressMain.Increment(1)
                StatusStrip1.Refresh()

                ' retrieve current item
                TempEntry = TempItem.Tag

                ' open archive in binary
                ArchivesName = openIMG.FileName
                ' The archive path is the one Open loaded, and the entry comes from the row's Tag,
                ' so the .dir is not read here.
                ArchiveStream = New IO.FileStream(ArchivesName, IO.FileMode.Open, IO.FileAccess.Read)
                ArchiveStream.Seek(TempEntry.ArchiveOffset, IO.SeekOrigin.Begin)
                ArchiveReader = New IO.BinaryReader(ArchiveStream)

                ' transfer binary info from archive to buffer
                AllFile = New Byte((TempEntry.FileSize * 1024)) {}
                ' Reads FileSize KB starting at ArchiveOffset, so a 6 KB entry reads 6144 bytes.
                ' Read may return fewer bytes near the end of the archive, and the unread tail of
                ' the buffer stays zero and is written as well.
                ArchiveReader.Read(AllFile, 0, TempEntry.FileSize * 1024)
                ArchiveReader.Close()
                ArchiveStream.Close()

                ' remove illegal characters from the filename
                ExtractFileName = saveExtract.SelectedPath & "\" & TempEntry.FileName & vbNullChar
                ' the name ends at its first null
                ExtractFileName = ExtractFileName.Substring(0, ExtractFileName.IndexOf(vbNullChar))
                ' Backslashes become forward slashes, which GetFullPath below turns back into
                ' directory separators on Windows; tabs, double quotes and apostrophes are
                ' dropped.
                ExtractFileName = ExtractFileName.Replace("\", "/")
                ExtractFileName = ExtractFileName.Replace(vbTab, "")
                ExtractFileName = ExtractFileName.Replace(Chr(34), "")
                ExtractFileName = ExtractFileName.Replace("'", "")
                ' Any other characters the platform rejects in paths are removed one by one.
                For Each c As Char In System.IO.Path.GetInvalidPathChars
                    ExtractFileName = ExtractFileName.Replace(c, "")
                Next

                ' make sure the entry stays inside the chosen folder
                Dim ExtractTarget As String = IO.Path.GetFullPath(ExtractFileName)
                ' The base gets exactly one trailing separator, so a folder named out does not
                ' also admit a sibling named out2. A name such as ..\a.dff resolves outside the
                ' folder and is skipped.
                Dim ExtractBase As String = IO.Path.GetFullPath(saveExtract.SelectedPath).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
                If Not ExtractTarget.StartsWith(ExtractBase, StringComparison.OrdinalIgnoreCase) Then
                    ' A skipped entry still advances the counter, so the percentage includes it.
                    iterator += 1
                    Continue For
                End If

                ' process
                ExtractStream = New IO.FileStream(ExtractTarget, IO.FileMode.Create)
                ' FileMode.Create replaces a file of the same name already in the folder, and the
                ' full padded length is written rather than the length of the original data.
                ExtractStream.Write(AllFile, 0, TempEntry.FileSize * 1024)
                ExtractStream.Close()
                ' extracted counts only files actually written, so the final message leaves out
                ' skipped entries.
                extracted += 1

                ' increment iterator
                iterator += 1
            Next

            ' done
            lblFileCount.Text = extracted & " file(s) have been successfully extracted!"
            StatusStrip1.Refresh()
            ListView1.Enabled = True
            tsmAll.Enabled = True
            tsmExtract.Enabled = True
            ' The selection is cleared at the end, so another extract needs a new selection.
            ListView1.SelectedItems.Clear()
        End If
    End Sub

    ' All
    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAll.Click
        ' select all files
        Dim iterator As Integer

        ' Marks each row selected in turn; an empty list leaves nothing for the loop to do.
        For iterator = 0 To ListView1.Items.Count - 1
            ListView1.Items(iterator).Selected = True
        Next
    End Sub

    ' Load
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' allow cross-thread operations
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    ' Close
    Private Sub Form1_Close(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    ' Column Header Click Event Refresh
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Column 0 holds the numeric entry ID and is compared as a number, while other columns
        ' compare as text. The chosen comparer is kept in PrimitiveComparer because Open, Add,
        ' Delete and Rebuild sort by ID for a while and put this one back when done.
        If e.Column = 0 Then
            ' sort things by numbers
            ListView1.ListViewItemSorter = New ListViewItemComparerNum(e.Column)
        Else
            ' sort everything else as strings
            ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column)
        End If

        ' save this progress in the sorter variable
        PrimitiveComparer = ListView1.ListViewItemSorter
    End Sub

#End Region

    '============================================================

#Region "Add & Delete Control Function"

    ' New
    Private Sub tsmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNew.Click
        ' Creates an empty archive and an empty .dir beside it, replacing any existing files of
        ' those names. The new archive is not loaded, so the list still shows whatever Open loaded
        ' last.
        Dim DirName As String

        ' create a new archive
        If saveNew.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DirName = IO.Path.ChangeExtension(saveNew.FileName, ".dir")
            IO.File.Create(saveNew.FileName).Close()
            IO.File.Create(DirName).Close()
            lblFileCount.Text = "Archive has been successfully created."
        End If
    End Sub

    ' Add
    Private Sub AddFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesToolStripMenuItem.Click
        ' Appends each chosen file after the last row's data. It pads the file to whole 2048-byte
        ' sectors, writes it into the archive at the next offset, writes a 32-byte record at the
        ' next .dir position and adds a row. The archive and .dir are those of the last Open, and
        ' rows must be in ID order so that the last row is the last record of the .dir.
        Dim SelectedCount As Integer
        Dim NewEntry, TempEntry As DirEntry
        Dim TempHeader, TempID, TempOffset, TempSize As Byte()     ' section header
        Dim FileData As Byte()
        Dim ConvEnc As New System.Text.ASCIIEncoding
        Dim TempName, ArchiveName, DirName As String
        Dim TempInt As Long
        Dim ArchiveStream, NewStream, ExtCheckStream As IO.FileStream
        Dim VersionBytes As Byte()
        Dim VersionWord As ULong
        Dim SectorMult As Single

        ' let user choose file(s)
        lblFileCount.Text = "Waiting for user's response..."
        If openAdd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' count the selected files
            SelectedCount = openAdd.FileNames.Length
            ProgressMain.Maximum = SelectedCount
            ProgressMain.Step = 1
            ProgressMain.Value = 0
            ListView1.BeginUpdate()
            ' Sorting by ID during the loop keeps Items(Count - 1) as the last record and lets
            ' each new row be reached as Items(TempInt2).
            ListView1.ListViewItemSorter = New ListViewItemComparerNum(0)

            ' for every file, adjust to the byte boundary of the sector size (2048 bytes).
            For Each TempName In openAdd.FileNames
                ' retrieve the file size and determine how many sectors the file takes
                Dim FileLength As Long = My.Computer.FileSystem.GetFileInfo(TempName).Length
                ' The sector count is rounded up: 5000 bytes gives 2.44 and then 3 sectors, 4096
                ' bytes stays at 2, and an empty file gives 0 sectors.
                SectorMult = FileLength / 2048.0F
                If SectorMult <> Math.Truncate(SectorMult) Then
                    SectorMult = Math.Truncate(SectorMult) + 1
                End If
                ' TempInt2 is the current row count, which becomes the new entry's ID and its
                ' record position in the .dir.
                Dim TempInt2 As Integer = ListView1.Items.Count

                ' process
                NewEntry = New DirEntry
                TempEntry = New DirEntry
                ' The name is cut to 24 characters and gets a trailing null, so FileName can hold
                ' 25 characters; ASCIIEncoding later writes any non-ASCII character as a question
                ' mark.
                NewEntry.FileName = Strings.Left(IO.Path.GetFileName(TempName), 24) & vbNullChar
                ' FileSize in KB is two per sector, so 3 sectors give 6.
                NewEntry.FileSize = SectorMult * 2
                NewEntry.InternalID = TempInt2
                If TempInt2 > 0 Then
                    TempEntry = ListView1.Items(TempInt2 - 1).Tag
                End If
                ' The new data starts where the last row's data ends: an entry at 20480 of 6 KB
                ' gives 20480 + 6144 = 26624. The first entry of an empty list goes to offset 0.
                NewEntry.ArchiveOffset = IIf(TempInt2 = 0, 0, TempEntry.ArchiveOffset + TempEntry.FileSize * 1024)

                ' write the file to the archive
                ArchiveName = openIMG.FileName
                DirName = IO.Path.ChangeExtension(openIMG.FileName, ".dir")

                ' read the file from the computer
                NewStream = New IO.FileStream(TempName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim NewReader As IO.BinaryReader = New IO.BinaryReader(NewStream)
                ' The file is read whole, then ReDim Preserve extends the buffer with zeros to the
                ' padded length, so 5000 bytes of data become 6144 written bytes with zeros after
                ' the data.
                FileData = NewReader.ReadBytes(My.Computer.FileSystem.GetFileInfo(TempName).Length)
                ReDim Preserve FileData(NewEntry.FileSize * 1024)
                NewReader.Close()
                NewStream.Close()

                ' write the contents of that file to the archive
                ArchiveStream = New IO.FileStream(ArchiveName, IO.FileMode.OpenOrCreate)
                ' OpenOrCreate keeps the existing archive contents, and the write lands at the new
                ' offset, extending the archive when that offset is at or past its end.
                ArchiveStream.Seek(NewEntry.ArchiveOffset, IO.SeekOrigin.Begin)
                ArchiveStream.Write(FileData, 0, NewEntry.FileSize * 1024)
                ArchiveStream.Close()

                ' write to the archives
                TempInt = NewEntry.ArchiveOffset / 2048
                ' The record stores sectors again: 26624 / 2048 = 13 and 6 / 2 = 3. BitConverter
                ' gives 8 bytes for each Long, so the copies below must run in this order, with
                ' the size at index 4 overwriting the offset's upper four bytes and the name at
                ' index 8 overwriting the size's.
                TempOffset = BitConverter.GetBytes(TempInt)
                TempInt = NewEntry.FileSize / 2
                TempSize = BitConverter.GetBytes(TempInt)
                ' The name is padded to 24 bytes. It was cut to 24 characters above, so with the
                ' appended null it fits the 33-byte header from index 8, and only 24 bytes reach
                ' the file.
                TempID = ConvEnc.GetBytes(NewEntry.FileName.PadRight(24, vbNullChar))
                TempHeader = New Byte(32) {}

                ' copy ID, Offset and size to the header byte array
                TempOffset.CopyTo(TempHeader, 0)
                TempSize.CopyTo(TempHeader, 4)
                TempID.CopyTo(TempHeader, 8)

                ' write it to the dir file
                ArchiveStream = New IO.FileStream(DirName, IO.FileMode.OpenOrCreate)
                ' Record n is written at byte n * 32 of the .dir, overwriting whatever was there
                ' or extending the file.
                ArchiveStream.Seek(TempInt2 * SizeofDirEntry, IO.SeekOrigin.Begin)
                ArchiveStream.Write(TempHeader, 0, SizeofDirEntry)
                ArchiveStream.Close()

                ' file size notation
                Dim fileSizeNotation As String = Nothing
                ' TempInt now holds the sector count, so TempInt * 2 is the size in KB and the
                ' same thresholds as in Open apply.
                If TempInt * 2 >= 1048576 Then
                    fileSizeNotation = Math.Round((TempInt * 2) / 1048576, 0).ToString & " GB"
                ElseIf TempInt * 2 >= 1024 Then
                    fileSizeNotation = Math.Round((TempInt * 2) / 1024, 2).ToString & " MB"
                Else
                    fileSizeNotation = (TempInt * 2).ToString & " KB"
                End If

                ' add item to listview
                ListView1.Items.Add(TempInt2)
                ListView1.Items(TempInt2).SubItems.Add(NewEntry.FileName)
                ListView1.Items(TempInt2).SubItems.Add(fileSizeNotation)
                ListView1.Items(TempInt2).SubItems.Add(NewEntry.ArchiveOffset)
                ' Stored now so the row has its entry before the type is known. NewEntry is copied
                ' into the Tag, so the Tag is stored again after FileType is set.
                ListView1.Items(TempInt2).Tag = NewEntry

                ' increment progress bar
                ProgressMain.PerformStep()
                lblFileCount.Text = "Currently added " & ProgressMain.Value & " / " & SelectedCount & " file(s)."
                StatusStrip1.Refresh()

                ' get the file type
                ExtCheckStream = New IO.FileStream(openIMG.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                ' The type check reads back the bytes just written to the archive, so it has to
                ' come after the archive write above; the version word sits 8 bytes into the new
                ' entry's data.
                FileCount += 1
                If NewEntry.FileName.ToLower.IndexOf(".dff") <> -1 Then
                    DFFCount += 1
                    ExtCheckStream.Seek(NewEntry.ArchiveOffset + 8, IO.SeekOrigin.Begin)
                    VersionBytes = New Byte() {0, 0, 0, 0, 0}
                    ExtCheckStream.Read(VersionBytes, 0, 4)
                    VersionWord = BitConverter.ToUInt32(VersionBytes, 0)

                    ' Same mapping as in Open: codes 1 to 7 for .dff, 8 to 14 for .txd, 15 for
                    ' .col and 16 for everything else.
                    Select Case VersionWord
                        Case 134283263 ' 3.2
                            DFF3200Count += 1
                            NewEntry.FileType = 1
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.2 (GTA:III)")
                        Case 262143 ' 3.0
                            DFF3003Count += 1
                            NewEntry.FileType = 2
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.0 (GTA:III)")
                        Case 784 ' 3.1
                            DFF3100Count += 1
                            NewEntry.FileType = 3
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.1 (GTA:III)")
                        Case 201523199 ' 3.3
                            DFF3302Count += 1
                            NewEntry.FileType = 4
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.3 (GTA:VC)")
                        Case 268697599 ' 3.4
                            DFF3403Count += 1
                            NewEntry.FileType = 5
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.4 (GTA:VC)")
                        Case 402915327 ' 3.6
                            DFF3603Count += 1
                            NewEntry.FileType = 6
                            ListView1.Items(TempInt2).SubItems.Add("DFF 3.6 (GTA:SA)")
                        Case Else
                            DFFUnkCount += 1
                            NewEntry.FileType = 7
                            ListView1.Items(TempInt2).SubItems.Add("DFF (UNK)")
                    End Select
                ElseIf NewEntry.FileName.ToLower.IndexOf(".txd") <> -1 Then
                    TXDCount += 1
                    ExtCheckStream.Seek(NewEntry.ArchiveOffset + 8, IO.SeekOrigin.Begin)
                    VersionBytes = New Byte() {0, 0, 0, 0, 0}
                    ExtCheckStream.Read(VersionBytes, 0, 4)
                    VersionWord = BitConverter.ToUInt32(VersionBytes, 0)

                    Select Case VersionWord
                        Case 134283263 ' 3.2
                            TXD3200Count += 1
                            NewEntry.FileType = 8
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.2 (GTA:III)")
                        Case 262143 ' 3.0
                            TXD3003Count += 1
                            NewEntry.FileType = 9
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.0 (GTA:III)")
                        Case 784 ' 3.1
                            TXD3100Count += 1
                            NewEntry.FileType = 10
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.1 (GTA:III)")
                        Case 201523199 ' 3.3
                            TXD3302Count += 1
                            NewEntry.FileType = 11
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.3 (GTA:VC)")
                        Case 268697599 ' 3.4
                            TXD3403Count += 1
                            NewEntry.FileType = 12
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.4 (GTA:VC)")
                        Case 402915327 ' 3.6
                            TXD3603Count += 1
                            NewEntry.FileType = 13
                            ListView1.Items(TempInt2).SubItems.Add("TXD 3.6 (GTA:SA)")
                        Case Else
                            TXDUnkCount += 1
                            NewEntry.FileType = 14
                            ListView1.Items(TempInt2).SubItems.Add("TXD (UNK)")
                    End Select
                ElseIf NewEntry.FileName.ToLower.IndexOf(".col") <> -1 Then
                    COLCount += 1
                    NewEntry.FileType = 15
                    ListView1.Items(TempInt2).SubItems.Add("COL File")
                Else
                    OtherCount += 1
                    NewEntry.FileType = 16
                    ListView1.Items(TempInt2).SubItems.Add("Other File")
                End If
                ExtCheckStream.Close()

                ' store the entry together with its file type
                ListView1.Items(TempInt2).Tag = NewEntry
            Next

            ' update total counts
            ListView2.Items(0).SubItems(1).Text = FileCount
            ' ListView2 uses the same row layout as in Open, with rows 6 to 12 and 14 to 20
            ' holding the versions.
            ListView2.Items(1).SubItems(1).Text = DFFCount
            ListView2.Items(2).SubItems(1).Text = TXDCount
            ListView2.Items(3).SubItems(1).Text = COLCount
            ListView2.Items(4).SubItems(1).Text = OtherCount
            ListView2.Items(8).SubItems(1).Text = DFF3200Count
            ListView2.Items(6).SubItems(1).Text = DFF3003Count
            ListView2.Items(7).SubItems(1).Text = DFF3100Count
            ListView2.Items(9).SubItems(1).Text = DFF3302Count
            ListView2.Items(10).SubItems(1).Text = DFF3403Count
            ListView2.Items(11).SubItems(1).Text = DFF3603Count
            ListView2.Items(12).SubItems(1).Text = DFFUnkCount
            ListView2.Items(16).SubItems(1).Text = TXD3200Count
            ListView2.Items(14).SubItems(1).Text = TXD3003Count
            ListView2.Items(15).SubItems(1).Text = TXD3100Count
            ListView2.Items(17).SubItems(1).Text = TXD3302Count
            ListView2.Items(18).SubItems(1).Text = TXD3403Count
            ListView2.Items(19).SubItems(1).Text = TXD3603Count
            ListView2.Items(20).SubItems(1).Text = TXDUnkCount

            ' reset listview
            ListView1.ListViewItemSorter = PrimitiveComparer
            ' The ID sort is replaced by the user's column sort only after every new row has been
            ' added and addressed by index.
            ListView1.EndUpdate()
        Else
            ' if the user clicks Cancel, let the user know that
            lblFileCount.Text = "Add was cancelled by the user."
        End If
    End Sub

    ' automatic selections
    Sub SelectItemByName(ByVal Item As String)
        ' Selects the first row whose name starts with Item, comparing case-sensitively; at most
        ' one row gets selected, and an empty or Nothing Item does nothing.
        If Item = vbNullString Then Return

        ' process
        Dim TempEntry As New DirEntry
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            TempEntry = ListView1.Items(i).Tag
            ' Only the first Item.Length characters of the stored name are compared, so "car"
            ' matches both "car.dff" and "cart.txd", and whichever comes first in the list wins.
            If String.Compare(Item, 0, TempEntry.FileName, 0, Item.Length) = 0 Then
                ListView1.Items(i).Selected = True
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Selects every row whose FileType equals Item, adding to any existing selection. For an
    ''' Integer, Nothing is 0, so code 0 returns at once; Open and Add assign codes 1 to 16.
    ''' </summary>
    Sub SelectItemByType(ByVal Item As Integer)
        If Item = Nothing Then Return

        ' process
        Dim TempEntry As New DirEntry
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            TempEntry = ListView1.Items(i).Tag
            If TempEntry.FileType = Item Then
                ListView1.Items(i).Selected = True
            End If
        Next
    End Sub

    ' List
    Private Sub tsmSelList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelList.Click
        ' show list of names to select from
        ListView1.SelectedItems.Clear()
        ' The selection is cleared first so that only rows picked through the dialog stay
        ' selected; ShowDialog(Me) makes Form1 the owner and blocks until the dialog closes.
        ListForm.ShowDialog(Me)
    End Sub

    ' By Type
    Private Sub ByTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByTypeToolStripMenuItem.Click
        ' Same pattern as the List handler, using the type dialog.
        ListView1.SelectedItems.Clear()
        TypeForm.ShowDialog(Me)
    End Sub

    ' Delete
    Private Sub DeleteSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectionToolStripMenuItem.Click
        ' Removes the selected entries from the .dir only. Surviving records are written to a
        ' .tmpd file at consecutive positions with their offsets unchanged, and the .dir is
        ' replaced if the .tmpd holds exactly one record per survivor. Archive data is not moved;
        ' Rebuild packs it.
        Dim TempStream As IO.FileStream
        Dim SelectedCount As UInteger
        Dim NewFileCount As Integer
        Dim NewID As Integer

        ' setup
        ProgressMain.Value = 0
        ' Zero selected rows stops the handler here, before any file is touched.
        SelectedCount = ListView1.SelectedItems.Count
        If SelectedCount = 0 Then
            lblFileCount.Text = "Delete from archive operation failed."
            MessageBox.Show("You have no items selected to delete.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return
        End If

        ' get the new file count
        NewFileCount = ListView1.Items.Count - SelectedCount
        ' NewFileCount is the number of records the new .dir should hold, so 10 rows with 3
        ' selected gives 7; it is also the progress range for step 1.
        ProgressMain.Step = 1
        ProgressMain.Maximum = NewFileCount
        lblFileCount.Text = "Waiting for user's response..."

        ' confirm deletion
        If MessageBox.Show("Are you sure that you want to delete the " & SelectedCount & " selected file(s)?", "Delete Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ListView1.BeginUpdate()
            ' Walking Items while they are sorted by ID writes the survivors in their old order.
            ListView1.ListViewItemSorter = New ListViewItemComparerNum(0)


            ' create a temporary file stream which the dir file stream will write to
            TempStream = New IO.FileStream(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"), IO.FileMode.Create)
            ' NewID is the next free record position in the .tmpd and the new ID shown for each
            ' survivor.
            NewID = 0

            Dim HeaderBuffer, OffsetBuffer, IDBuffer, SizeBuffer As Byte()    ' section header
            Dim TestOffset As Long

            ' for every item in listview
            For Each Item As ListViewItem In ListView1.Items
                ' if this item was not selected for deletion
                If Not ListView1.SelectedItems.Contains(Item) Then
                    ' retrieve the entry of this file
                    Dim TempEntry As DirEntry = Item.Tag

                    ' write to the archives
                    Dim ConvEnc As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
                    ' Offset and size go back to sectors as in Add, and the copies below depend on
                    ' the same order, because each Long yields 8 bytes.
                    TestOffset = TempEntry.ArchiveOffset / 2048
                    OffsetBuffer = BitConverter.GetBytes(TestOffset)
                    TestOffset = TempEntry.FileSize / 2
                    SizeBuffer = BitConverter.GetBytes(TestOffset)
                    ' Names read by Open are already 24 characters, so padding leaves them
                    ' unchanged; a name added through Add can carry 25 characters including its
                    ' extra null.
                    IDBuffer = ConvEnc.GetBytes(TempEntry.FileName.PadRight(24, vbNullChar))
                    HeaderBuffer = New Byte(32) {}

                    ' copy ID, Offset and size to the header byte array
                    OffsetBuffer.CopyTo(HeaderBuffer, 0)
                    SizeBuffer.CopyTo(HeaderBuffer, 4)
                    IDBuffer.CopyTo(HeaderBuffer, 8)

                    ' update entry
                    TempEntry.InternalID = NewID
                    ' The row's first column shows the new ID, and the record is placed at that
                    ' ID's position in the .tmpd.
                    Item.SubItems(0).Text = TempEntry.InternalID
                    TempStream.Seek(TempEntry.InternalID * SizeofDirEntry, IO.SeekOrigin.Begin)
                    TempStream.Write(HeaderBuffer, 0, SizeofDirEntry)

                    ' update iterator
                    NewID += 1
                    ProgressMain.Value += 1
                    lblFileCount.Text = NewID & " / " & NewFileCount & " file(s) have been reordered (step 1/2)."
                    StatusStrip1.Refresh()
                End If
            Next

            ' close the temporary dir file
            TempStream.Close()

            ' reset listview
            ListView1.ListViewItemSorter = PrimitiveComparer
            ListView1.EndUpdate()

            ' if all files are reordered and there isn't any holes in between, delete them
            If NewID * SizeofDirEntry = My.Computer.FileSystem.GetFileInfo(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd")).Length Then
                ' just rewrite the whole directory file
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".dir"))
                ' Reaching this point means the .tmpd holds exactly NewID records of 32 bytes
                ' each. It is copied into the place of the deleted .dir and then removed. With
                ' every row selected, NewID is 0, the .tmpd is empty and so is the new .dir.
                My.Computer.FileSystem.CopyFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"), IO.Path.ChangeExtension(openIMG.FileName, ".dir"))
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"))

                ' ...and then delete the list items
                NewID = 0
                ProgressMain.Maximum = 100
                ProgressMain.Value = 0
                ' The step is 100 divided by the selection count and rounded to an Integer, so 3
                ' selected give 33 per step; the bar is set to its maximum after the loop.
                ProgressMain.Step = 100 / ListView1.SelectedItems.Count
                For Each Item As ListViewItem In ListView1.SelectedItems
                    ListView1.Items.Remove(Item)
                    NewID += 1
                    ProgressMain.PerformStep()
                    lblFileCount.Text = NewID & " / " & SelectedCount & " file(s) have been deleted (step 2/2)."
                    StatusStrip1.Refresh()
                Next
                ProgressMain.Value = ProgressMain.Maximum

                ' reset listview
                ListView1.SelectedItems.Clear()
                ListView1.Refresh()
            Else
                ' On a length mismatch only the .tmpd is removed, leaving the .dir and the archive
                ' untouched.
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"))
                lblFileCount.Text = "Delete operation failed."
                MessageBox.Show("Delete was unsuccessful.  The archive has remained unharmed.")
            End If
        Else
            lblFileCount.Text = "Delete was cancelled by the user."
        End If

        ' reset progress bar
        ProgressMain.Maximum = 100
    End Sub

    ' Rebuild
    Private Sub RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RToolStripMenuItem.Click
        ' Repacks the archive. It copies each row's data in ID order into a .tmpi file with no
        ' gaps, writes a matching .tmpd record per row, and replaces the archive and the .dir with
        ' them when the .tmpd length checks out. Space left behind by Delete is dropped, because
        ' offsets are recomputed from the data actually listed.
        Dim TempStream, ImgStream, DirStream As IO.FileStream
        Dim ImgEntry As DirEntry
        Dim ImgOffset, ImgIterator As UInteger
        Dim TempHeader, TempID, TempOffset, TempSize As Byte()     ' section header
        Dim ConvEnc As System.Text.ASCIIEncoding
        Dim Item As ListViewItem
        Dim Iterator As Integer
        Dim TestOffset As Long

        ' Confirm rebuild
        lblFileCount.Text = "Waiting for user's response..."
        If MessageBox.Show("Are you sure that you want to rebuild the archive?", "Rebuild Archive", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ListView1.BeginUpdate()
            ListView1.ListViewItemSorter = New ListViewItemComparerNum(0)

            ' create the new files
            ImgStream = New IO.FileStream(IO.Path.ChangeExtension(openIMG.FileName, ".tmpi"), IO.FileMode.Create)
            DirStream = New IO.FileStream(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"), IO.FileMode.Create)
            ' The original archive is opened read-only as the source, and both targets are created
            ' fresh, replacing any leftover temp files of the same names.
            TempStream = New IO.FileStream(openIMG.FileName, IO.FileMode.Open, IO.FileAccess.Read)

            ' reset variables and begin
            ImgEntry = New DirEntry
            ' ImgOffset is the running write position in bytes and ImgIterator the record
            ' position; both start at 0.
            ImgOffset = 0
            ImgIterator = 0
            ProgressMain.Maximum = ListView1.Items.Count
            ProgressMain.Value = 0
            ProgressMain.Step = 1
            For Each Item In ListView1.Items
                ImgEntry = Item.Tag
                TempStream.Seek(ImgEntry.ArchiveOffset, IO.SeekOrigin.Begin)
                Dim TempBuffer As Byte()
                ' The buffer holds FileSize KB plus one byte; a 6 KB entry copies 6144 bytes, and
                ' any part the Read does not fill is left as zeros.
                ReDim TempBuffer(ImgEntry.FileSize * 1024)
                TempStream.Read(TempBuffer, 0, ImgEntry.FileSize * 1024)

                ' write
                ImgStream.Seek(ImgOffset, IO.SeekOrigin.Begin)
                ImgStream.Write(TempBuffer, 0, ImgEntry.FileSize * 1024)

                ' change offset value and write it to archive
                ImgEntry.ArchiveOffset = ImgOffset
                ' Items(Iterator) is the row being processed only because the ID sort keeps
                ' enumeration order and index order the same; its offset column gets the new byte
                ' offset.
                Iterator = ImgIterator
                ListView1.Items(Iterator).SubItems(3).Text = ImgOffset

                ' write to the archives
                ConvEnc = New System.Text.ASCIIEncoding
                ' Every size is a whole number of 2 KB sectors, so ImgOffset stays a multiple of
                ' 2048 and this division is exact: after entries of 6 KB and 4 KB the third starts
                ' at 10240, which is sector 5.
                TestOffset = ImgOffset / 2048
                TempOffset = BitConverter.GetBytes(TestOffset)
                TestOffset = ImgEntry.FileSize / 2
                TempSize = BitConverter.GetBytes(TestOffset)
                ' Same 8-byte copy order as in Add: the size lands over the offset's upper half,
                ' and the name over the size's.
                TempID = ConvEnc.GetBytes(ImgEntry.FileName.PadRight(24, vbNullChar))
                TempHeader = New Byte(32) {}

                ' copy ID, Offset and size to the header byte array
                TempOffset.CopyTo(TempHeader, 0)
                TempSize.CopyTo(TempHeader, 4)
                TempID.CopyTo(TempHeader, 8)

                ' write it to the archives
                DirStream.Seek(ImgIterator * SizeofDirEntry, IO.SeekOrigin.Begin)
                DirStream.Write(TempHeader, 0, SizeofDirEntry)

                ' place this archive back into the list
                Item.Tag = ImgEntry
                ' ImgEntry is a copy, so the Tag is stored again above; the next entry starts
                ' right after this one's padded data.
                ImgOffset = ImgOffset + ImgEntry.FileSize * 1024

                ' Increment Counters and Progress Bar
                ProgressMain.PerformStep()
                lblFileCount.Text = ProgressMain.Value & " / " & ProgressMain.Maximum & " file(s) have been rebuilt."
                StatusStrip1.Refresh()
                ImgIterator += 1
            Next

            ' Close streams
            ImgStream.Close()
            ' All three streams are closed before the length check and the renames below, which
            ' need the files released.
            TempStream.Close()
            DirStream.Close()

            ' Finish rebuild
            If ImgIterator * SizeofDirEntry = My.Computer.FileSystem.GetFileInfo(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd")).Length Then
                ' The original archive is deleted and the .tmpi renamed to its file name; the .dir
                ' is then swapped with the .tmpd the same way.
                My.Computer.FileSystem.DeleteFile(openIMG.FileName)
                My.Computer.FileSystem.RenameFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpi"), My.Computer.FileSystem.GetFileInfo(openIMG.FileName).Name)
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".dir"))
                My.Computer.FileSystem.RenameFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"), My.Computer.FileSystem.GetFileInfo(IO.Path.ChangeExtension(openIMG.FileName, ".dir")).Name)
                lblFileCount.Text = "The archive has been successfully rebuilt."
            Else
                ' On a mismatch both temp files are removed, and the original archive and .dir
                ' stay as they were.
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpi"))
                My.Computer.FileSystem.DeleteFile(IO.Path.ChangeExtension(openIMG.FileName, ".tmpd"))
                lblFileCount.Text = "Rebuild archive operation failed."
                MessageBox.Show("The rebuild was unsuccessful.  The archive has remained unharmed.")
            End If

            ' reset listview
            ListView1.ListViewItemSorter = PrimitiveComparer
            ' The user's sort is restored whether or not the rebuild succeeded, as in the other
            ' handlers.
            ListView1.EndUpdate()
        Else
            ' cancelled by the user
            lblFileCount.Text = "Rebuild archive was cancelled by the user."
        End If
    End Sub

#End Region

End Class
