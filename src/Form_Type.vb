''' <summary>
''' A dialog where the user picks one category with radio buttons, then presses Select to have Form1
''' select the items of the matching numeric type code before the dialog closes. Codes 1 to 7 cover
''' the DFF choices, 8 to 14 the TXD choices, and 15 and 16 cover COL and Other.
''' </summary>
Public Class Form_Type

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' All buttons are in GroupBox1, so one at most is checked. With none checked, nothing is
        ' selected.
        If radDFFAll.Checked = True Then
            Dim i As Integer
            ' Calls SelectItemByType once for each code 1 to 7, which covers every single DFF
            ' choice, Unk included.
            For i = 1 To 7
                Form1.SelectItemByType(i)
            Next
        ElseIf radDFF30III.Checked = True Then
            ' The codes do not follow button order: 30III maps to 2 and 32III maps to 1. The TXD
            ' branches repeat this swap with 9 and 8.
            Form1.SelectItemByType(2)
        ElseIf radDFF32III.Checked = True Then
            Form1.SelectItemByType(1)

        ElseIf radDFF31III.Checked = True Then
            Form1.SelectItemByType(3)
        ElseIf radDFF33VC.Checked = True Then
            Form1.SelectItemByType(4)
        ElseIf radDFF34VC.Checked = True Then
            Form1.SelectItemByType(5)
        ElseIf radDFF36SA.Checked = True Then
            Form1.SelectItemByType(6)
        ElseIf radDFFUnk.Checked = True Then
            Form1.SelectItemByType(7)
        ElseIf radTXDAll.Checked = True Then
            Dim i As Integer
            For i = 8 To 14
                Form1.SelectItemByType(i)
            Next
        ElseIf radTXD30III.Checked = True Then
            Form1.SelectItemByType(9)
        ElseIf radTXD32III.Checked = True Then
            Form1.SelectItemByType(8)
        ElseIf radTXD31III.Checked = True Then
            Form1.SelectItemByType(10)
        ElseIf radTXD33VC.Checked = True Then
            Form1.SelectItemByType(11)
        ElseIf radTXD34VC.Checked = True Then
            Form1.SelectItemByType(12)
        ElseIf radTXD36SA.Checked = True Then
            Form1.SelectItemByType(13)
        ElseIf radTXDUnk.Checked = True Then
            Form1.SelectItemByType(14)
        ElseIf radCOL.Checked = True Then
            Form1.SelectItemByType(15)
        ElseIf radOther.Checked = True Then
            Form1.SelectItemByType(16)

        End If

        ' Runs on every path, so the dialog closes even when nothing was selected.
        Me.Close()

    End Sub

End Class
