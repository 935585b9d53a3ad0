Imports IMG_Editor

''' <summary>
''' Column sorting, and the jobs that must keep DIR ID order underneath it.
''' </summary>
Public Class SortTests

    ' eleven entries named k.col down to a.col, of one or two sectors
    Private Shared ReadOnly Names() As String = Enumerable.Range(0, 11).Select(Function(k) ChrW(AscW("k"c) - k) & ".col").ToArray()
    Private Shared ReadOnly Datas()() As Byte = Enumerable.Range(0, 11).Select(Function(k) EntryData(k Mod 2 + 1, CByte(k + 1))).ToArray()

    Private Shared Function Offset(ByVal k As Integer) As Integer
        Return Datas.Take(k).Sum(Function(data) data.Length)
    End Function

    <Fact>
    Public Sub HeaderClick_SortsNamesAsTextAndDirIdsAsNumbers()
        RunOnUI(Sub(main, folder)
                    OpenArchive(main, MakeArchive(folder, Names, Datas))
                    ClickHeader(main, 1)
                    Assert.Equal(Names.Reverse(), Rows(main).Select(Function(row) row(1)))
                    ClickHeader(main, 0)
                    Assert.Equal(Enumerable.Range(0, 11).Select(Function(k) k.ToString()), Rows(main).Select(Function(row) row(0)))
                End Sub)
    End Sub

    <Fact>
    Public Sub OpenArchive_AfterSortByName_KeepsEachRowsOwnFields()
        RunOnUI(Sub(main, folder)
                    Dim img As String = MakeArchive(folder, Names, Datas)
                    OpenArchive(main, img)
                    ClickHeader(main, 1)
                    OpenArchive(main, img)
                    Dim expected = Enumerable.Range(0, 11).Reverse().Select(Function(k) {k.ToString(), Names(k), (Datas(k).Length \ 1024) & " KB", Offset(k).ToString(), "COL File"})
                    Assert.Equal(expected, Rows(main))
                End Sub)
    End Sub

    <Fact>
    Public Sub AddDeleteRebuild_WhileSortedByName_WriteRecordsInDirIdOrder()
        RunOnUI(Sub(main, folder)
                    Dim img As String = MakeArchive(folder, Names, Datas)
                    OpenArchive(main, img)
                    ClickHeader(main, 1)

                    Dim added As String = Path.Combine(folder, "z.col")
                    File.WriteAllBytes(added, EntryData(1, 99))
                    main.openAdd.FileName = added
                    Click(main.AddFilesToolStripMenuItem, Press("Open"))
                    Assert.Equal(Record(Offset(11) \ 2048, 1, "z.col"), Records(img)(11))
                    Assert.Equal("z.col", Rows(main).Last()(1))

                    main.ListView1.Items.Cast(Of ListViewItem).First(Function(row) row.Text = "0").Selected = True
                    Click(main.DeleteSelectionToolStripMenuItem, Press("Yes"))
                    Dim kept = Enumerable.Range(1, 10).Select(Function(k) Record(Offset(k) \ 2048, Datas(k).Length \ 2048, Names(k))).ToList()
                    kept.Add(Record(Offset(11) \ 2048, 1, "z.col"))
                    Assert.Equal(kept, Records(img))

                    Click(main.RToolStripMenuItem, Press("Yes"))
                    Assert.Equal(Datas.Skip(1).Concat({EntryData(1, 99)}).SelectMany(Function(data) data), File.ReadAllBytes(img))
                    Assert.Equal(Record(0, 2, Names(1)), Records(img)(0))
                    Assert.Equal(Record((Offset(11) - Offset(1)) \ 2048, 1, "z.col"), Records(img)(10))
                End Sub)
    End Sub

End Class
