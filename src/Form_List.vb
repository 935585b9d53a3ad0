Public Class Form_List

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' select the first entry that starts with each line
        For Each Line As String In txtList.Lines
            Form1.SelectItemByName(Line)
        Next

        ' close when done
        Me.Close()

    End Sub

End Class
