Public Class addrules

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer
        For i = 0 To ListBox1.Items.Count - 1 Step 1
            ' When Form1.addtext reads "0" the rules go to ListBox1 and 清理垃圾.txt, otherwise to
            ' ListBox2 and 清理痕迹.txt. Each pass appends its rule to the file, so the rules saved
            ' before stay. With no rules nothing is written.
            If (Form1.addtext.Text = "0") Then
                Form1.ListBox1.Items.Add(ListBox1.Items.Item(i))
                My.Computer.FileSystem.WriteAllText("清理垃圾.txt", ListBox1.Items.Item(i) & vbCrLf, True)
            Else
                Form1.ListBox2.Items.Add(ListBox1.Items.Item(i))
                My.Computer.FileSystem.WriteAllText("清理痕迹.txt", ListBox1.Items.Item(i) & vbCrLf, True)
            End If
        Next
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only an empty box is ignored; spaces-only text and duplicates are still added.
        If (TextBox1.Text = "") Then
            Exit Sub
        End If
        ListBox1.Items.Add(TextBox1.Text)
        TextBox1.Text = ""

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' With nothing selected SelectedIndex is -1 and RemoveAt throws; the error is swallowed,
        ' so the click does nothing.
        On Error Resume Next
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        ListBox1.Refresh()


    End Sub
End Class
