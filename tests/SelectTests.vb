Imports IMG_Editor

''' <summary>
''' Edit > Select > By List and By Type, through their dialogs.
''' </summary>
Public Class SelectTests

    Private Shared ReadOnly Names() As String = {"a.dff", "b.dff", "c.txd", "d.col"}
    Private Shared ReadOnly Datas()() As Byte = {EntryData(1, 1, 201523199), EntryData(1, 2, 402915327), EntryData(1, 3, 201523199), EntryData(1, 4)}

    Private Shared Function ByList(ByVal text As String) As Action(Of Form)
        Return Sub(dialog)
                   CType(dialog, Form_List).txtList.Text = text
                   CType(dialog, Form_List).btnSelect.PerformClick()
               End Sub
    End Function

    Private Shared Function ByType(ByVal choose As Func(Of Form_Type, RadioButton)) As Action(Of Form)
        Return Sub(dialog)
                   choose(CType(dialog, Form_Type)).Checked = True
                   CType(dialog, Form_Type).btnSelect.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ByList_SelectsEachNamedLineAndNothingForUnknownNames()
        RunOnUI(Sub(main, folder)
                    OpenArchive(main, MakeArchive(folder, Names, Datas))
                    Click(main.tsmSelList, ByList("b.dff" & vbCrLf & vbCrLf & "d.col"))
                    Assert.Equal({"b.dff", "d.col"}, SelectedNames(main))
                    Click(main.tsmSelList, ByList("e.dff"))
                    Assert.Empty(SelectedNames(main))
                End Sub)
    End Sub

    <Fact>
    Public Sub ByType_SelectsOnlyTheLatestChoice()
        RunOnUI(Sub(main, folder)
                    OpenArchive(main, MakeArchive(folder, Names, Datas))
                    Click(main.ByTypeToolStripMenuItem, ByType(Function(form) form.radDFFAll))
                    Assert.Equal({"a.dff", "b.dff"}, SelectedNames(main))
                    Click(main.ByTypeToolStripMenuItem, ByType(Function(form) form.radDFF36SA))
                    Assert.Equal({"b.dff"}, SelectedNames(main))
                    Click(main.ByTypeToolStripMenuItem, ByType(Function(form) form.radTXDAll))
                    Assert.Equal({"c.txd"}, SelectedNames(main))
                    Click(main.ByTypeToolStripMenuItem, ByType(Function(form) form.radCOL))
                    Assert.Equal({"d.col"}, SelectedNames(main))
                End Sub)
    End Sub

End Class
