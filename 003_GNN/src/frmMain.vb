' Shows the network nodes returned by a range-search dialog in a list view, and lets the user
' export or copy them. The search handler opens frmRangeDialog and, on OK, replaces every list row
' with one row per returned node. The CSV export and the two copy handlers read back whatever the
' list currently holds, so they depend on the column order that search writes. A right-click on
' the list opens the copy menu.
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' Kept for the life of the form, so one dialog instance is reused between searches; search
    ''' recreates it only when it is Nothing or already disposed.
    ''' </summary>
    Dim searchForm As New frmRangeDialog

    Private Sub lvList_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvList.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' e.Location is relative to lvList, so the menu appears at the click point.
            cmCopyMenu.Show(lvList, e.Location)
        End If
    End Sub

    Private Sub search()
        If IsNothing(searchForm) Then
            searchForm = New frmRangeDialog
        End If
        If searchForm.IsDisposed Then
            searchForm = New frmRangeDialog
        End If

        ' r starts as Nothing, so the dialog must fill it before returning OK or r.Length below
        ' throws.
        Dim r As clsSearch.NodeInfo() = Nothing
        If searchForm.ShowDialog(r) = Windows.Forms.DialogResult.OK Then
            ToolStripStatusLabel1.Text = r.Length.ToString & "個の端末が見つかりました"
            lvList.Items.Clear()
            For Each n As clsSearch.NodeInfo In r
                ' This subitem order fixes the column indexes: 0 is the IP and 1 is the MAC, which
                ' the copy handlers read by index.
                Dim li As New ListViewItem(n.IP.ToString)
                li.SubItems.Add(n.MAC)
                li.SubItems.Add(n.MAC_Vendor)
                li.SubItems.Add(n.HostName)
                li.SubItems.Add(n.NbtComputerName)
                li.SubItems.Add(n.NbtWorkgroup)
                li.SubItems.Add(n.NbtOS)
                lvList.Items.Add(li)
            Next
        End If
    End Sub

    Private Sub 検索ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem.Click
        search()
    End Sub

    Private Sub CSV出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSV出力ToolStripMenuItem.Click
        Using saveFileDialog As New SaveFileDialog
            saveFileDialog.Filter = "*.csv|*.csv|*.*|*.*"
            If saveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Using stWriter As New StreamWriter(saveFileDialog.FileName)
                    Dim strList As New List(Of String)

                    For Each ch As ColumnHeader In lvList.Columns
                        ' In the header row each column text is wrapped in double quotes and
                        ' joined with commas, so columns IP and MAC give "IP","MAC".
                        strList.Add(""""c & ch.Text & """"c)
                    Next
                    stWriter.WriteLine(Join(strList.ToArray, ","))

                    For Each li As ListViewItem In lvList.Items
                        Dim itemList As New List(Of String)
                        ' SubItems includes the item's own text, so each data row starts with the
                        ' IP in the same quoted form.
                        For Each si As ListViewItem.ListViewSubItem In li.SubItems
                            itemList.Add(""""c & si.Text & """"c)
                        Next
                        stWriter.WriteLine(Join(itemList.ToArray, ","))
                    Next
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' End stops the program at once, so form closing events do not run.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        End
    End Sub

    Private Sub 情報ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 情報ToolStripMenuItem.Click
        Using info As New InfoForm
            info.ShowDialog()
        End Using
    End Sub

    Private Sub IPをコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IPをコピーToolStripMenuItem.Click
        ' Only the first selected item is copied, and with no selection the clipboard is left
        ' untouched.
        If lvList.SelectedItems.Count = 0 Then
            Return
        End If
        Clipboard.Clear()
        basClipboard.SetClipboardText(lvList.SelectedItems(0).SubItems(0).Text)

    End Sub

    Private Sub MACをコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MACをコピーToolStripMenuItem.Click
        If lvList.SelectedItems.Count = 0 Then
            Return
        End If
        Clipboard.Clear()
        basClipboard.SetClipboardText(lvList.SelectedItems(0).SubItems(1).Text)
    End Sub
End Class
