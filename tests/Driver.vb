Imports IMG_Editor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's default Form1 through its menus and answers the modal dialogs it opens.
''' </summary>
Module Driver

    ' runs a test on a UI thread of its own, which gets its own default Form1, in a fresh folder
    Sub RunOnUI(ByVal body As Action(Of Form1, String))
        Dim failure As Exception = Nothing
        Dim folder As String = Path.Combine(Path.GetTempPath(), "imgeditor-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ui As New Threading.Thread(Sub()
                                           Dim main As Form1 = Global.IMG_Editor.My.MyProject.Forms.Form1
                                           main.Show()
                                           Application.DoEvents()
                                           Try
                                               body(main, folder)
                                           Catch ex As Exception
                                               failure = ex
                                           Finally
                                               main.Close()
                                           End Try
                                       End Sub)
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        ui.Join()
        Directory.Delete(folder, True)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' clicks a menu item; each modal dialog it opens is handed, in turn, to the next answer
    Sub Click(ByVal item As ToolStripMenuItem, ByVal ParamArray answers() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim seen As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick, Sub()
                                    For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If pending.Count > 0 AndAlso dialog.Modal AndAlso dialog.Visible AndAlso Not seen.Contains(dialog) Then
                                            seen.Add(dialog)
                                            Try
                                                pending.Dequeue()(dialog)
                                            Catch ex As Exception
                                                ' close the dialog rather than hang in its modal loop
                                                failure = ex
                                                dialog.Close()
                                            End Try
                                        End If
                                    Next
                                End Sub
        ticker.Start()
        item.PerformClick()
        ticker.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.Empty(pending)
    End Sub

    ' an answer that clicks the dialog's button with this text
    Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(dialog) FindButton(dialog, text).PerformClick()
    End Function

    ' an answer that checks the dialog's title, then clicks its button
    Function Press(ByVal text As String, ByVal title As String) As Action(Of Form)
        Return Sub(dialog)
                   Assert.Equal(title, dialog.Text)
                   Press(text)(dialog)
               End Sub
    End Function

    ' an answer that types a path in a file dialog's editable "File name:" box, then clicks Open
    Function TypeFileName(ByVal path As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox).Single(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Press("Open")(dialog)
               End Sub
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return child
            Dim found As Button = FindButton(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Sub OpenArchive(ByVal main As Form1, ByVal img As String)
        main.openIMG.FileName = img
        Click(main.tsmOpen, Press("Open"))
    End Sub

    ' entry data: whole sectors of one byte, with the version word at byte 8
    Function EntryData(ByVal sectors As Integer, ByVal fill As Byte, Optional ByVal version As UInteger = 0) As Byte()
        Dim data(sectors * 2048 - 1) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = fill
        Next
        BitConverter.GetBytes(version).CopyTo(data, 8)
        Return data
    End Function

    ' writes folder/test.img (or the name given) with the entries back to back and its .dir with their records
    Function MakeArchive(ByVal folder As String, ByVal names() As String, ByVal datas()() As Byte, Optional ByVal archive As String = "test.img") As String
        Dim img As String = Path.Combine(folder, archive)
        Using imgStream As FileStream = File.Create(img), dirStream As FileStream = File.Create(Path.ChangeExtension(img, ".dir"))
            For k As Integer = 0 To names.Length - 1
                dirStream.Write(Record(imgStream.Position \ 2048, datas(k).Length \ 2048, names(k)), 0, 32)
                imgStream.Write(datas(k), 0, datas(k).Length)
            Next
        End Using
        Return img
    End Function

    Function Record(ByVal sector As Integer, ByVal sectors As Integer, ByVal name As String) As Byte()
        Dim bytes(31) As Byte
        BitConverter.GetBytes(sector).CopyTo(bytes, 0)
        BitConverter.GetBytes(sectors).CopyTo(bytes, 4)
        Text.Encoding.ASCII.GetBytes(name).CopyTo(bytes, 8)
        Return bytes
    End Function

    ' the .dir's records, 32 bytes each
    Function Records(ByVal img As String) As Byte()()
        Dim bytes As Byte() = File.ReadAllBytes(Path.ChangeExtension(img, ".dir"))
        Return Enumerable.Range(0, bytes.Length \ 32).Select(Function(k) bytes.Skip(k * 32).Take(32).ToArray()).ToArray()
    End Function

    Function Slice(ByVal bytes As Byte(), ByVal start As Integer, ByVal length As Integer) As Byte()
        Return bytes.Skip(start).Take(length).ToArray()
    End Function

    ' the list's rows as DIR ID, name, size, offset and type
    Function Rows(ByVal main As Form1) As String()()
        Return main.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text.TrimEnd(ChrW(0))).ToArray()).ToArray()
    End Function

    Function SelectedNames(ByVal main As Form1) As String()
        Return main.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(row) row.SubItems(1).Text.TrimEnd(ChrW(0))).OrderBy(Function(name) name).ToArray()
    End Function

    ' a click on a column header, as the list view raises it
    Sub ClickHeader(ByVal main As Form1, ByVal column As Integer)
        GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.ListView1, {New ColumnClickEventArgs(column)})
    End Sub

End Module
