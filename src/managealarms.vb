' Shows the alarms saved in My.Settings.acalarms in lvalarms and offers add, edit, clone and
' delete. Each dialog action sets createalarm's editing, cloning or editidx fields, shows
' createalarm modally, then calls managealarms_Load again to rebuild the list from settings. A
' row's position is used as the index into acalarms.alarms, because rows are added in that
' collection's order. Alarms with a positive tempidx are paired with tempalarms entries that have
' the same tempidx.
Imports System.Threading
Imports CoreAudioApi

Public Class managealarms
    Private Sub managealarms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing first lets this handler also serve as a refresh after a dialog closes, without
        ' duplicating rows.
        lvalarms.Items.Clear()

        If Not IsNothing(My.Settings.acalarms) Then
            For Each alm As ctalarm In My.Settings.acalarms.alarms
                Dim itm = lvalarms.Items.Add(alm.name)

                If alm.enabled Then
                    itm.SubItems.Add("Yes")
                Else
                    itm.SubItems.Add("No")
                End If

                ' Each tempalarms entry with the same tempidx adds a dark red time sub-item such
                ' as "7:00 AM (7:10 AM)". If no entry matches, the row gets no time column at all.
                If alm.tempidx > 0 Then
                    For Each tma As ctalarm In My.Settings.tempalarms.alarms
                        If alm.tempidx = tma.tempidx Then
                            Dim stm As New ListViewItem.ListViewSubItem()
                            stm.Text = alm.time.ToShortTimeString & " (" & tma.time.ToShortTimeString & ")"
                            stm.ForeColor = Drawing.Color.DarkRed
                            itm.SubItems.Add(stm)
                        End If
                    Next
                Else
                    itm.SubItems.Add(alm.time.ToShortTimeString)
                End If


                Dim sb As New Text.StringBuilder

                For Each wkd As String In alm.days
                    sb.Append(wkd & ",")
                Next

                ' Drops the trailing comma, so days Mon and Tue give "Mon,Tue," and then
                ' "Mon,Tue".
                sb.Remove(sb.ToString.LastIndexOf(","c), 1)

                itm.SubItems.Add(sb.ToString)
            Next
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If lvalarms.Items.Count = 0 Or lvalarms.SelectedIndices.Count = 0 Then Exit Sub

        createalarm.editing = True
        ' The selected row index addresses acalarms.alarms directly, which relies on the list
        ' order matching settings.
        createalarm.editidx = lvalarms.SelectedIndices(0)
        createalarm.ShowDialog()

        ' Reloads so that the list shows whatever createalarm saved.
        managealarms_Load(Me, New System.EventArgs)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If lvalarms.Items.Count = 0 Or lvalarms.SelectedIndices.Count = 0 Then Exit Sub

        If MessageBox.Show("Are you sure you want to delete this alarm?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        ' Only the first temp entry sharing the alarm's tempidx is removed. Exit For stops the
        ' enumeration right after the collection is modified.
        If Not IsNothing(My.Settings.tempalarms) AndAlso My.Settings.tempalarms.alarms.Count > 0 Then
            For Each tma As ctalarm In My.Settings.tempalarms.alarms
                If My.Settings.acalarms.alarms(lvalarms.SelectedItems(0).Index).tempidx = tma.tempidx Then
                    My.Settings.tempalarms.alarms.Remove(tma)
                    Exit For
                End If
            Next
        End If

        ' The settings entry is removed before the list row, so the selected index is still valid
        ' for both calls.
        My.Settings.acalarms.alarms.RemoveAt(lvalarms.SelectedItems(0).Index)
        lvalarms.Items.RemoveAt(lvalarms.SelectedItems(0).Index)
        My.Settings.Save()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Adding is allowed only while the list is empty. Otherwise the ctddlg message is shown
        ' instead.
        If lvalarms.Items.Count >= 1 Then
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows setting 1 alarm. To set unlimited alarms and take advantage of many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
        Else
            createalarm.ShowDialog()
            managealarms_Load(Me, New System.EventArgs)
        End If
    End Sub
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        My.Settings.Save()
        Close()
    End Sub

    ''' <summary>
    ''' Double-clicking a row does the same as the edit button.
    ''' </summary>
    Private Sub lvalarms_DoubleClick(sender As Object, e As EventArgs) Handles lvalarms.DoubleClick
        If lvalarms.Items.Count = 0 Or lvalarms.SelectedIndices.Count = 0 Then Exit Sub

        createalarm.editing = True
        createalarm.editidx = lvalarms.SelectedIndices(0)
        createalarm.ShowDialog()

        managealarms_Load(Me, New System.EventArgs)

    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        If lvalarms.Items.Count = 0 Or lvalarms.SelectedIndices.Count = 0 Then Exit Sub

        ' Cloning proceeds only when exactly one alarm exists, because the guard above already
        ' requires at least one row.
        If lvalarms.Items.Count >= 2 Then
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows setting 2 alarms. To set unlimited alarms and take advantage of many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
        Else
            createalarm.cloning = True
            createalarm.editidx = lvalarms.SelectedIndices(0)
            createalarm.ShowDialog()
            managealarms_Load(Me, New System.EventArgs)
        End If
    End Sub
End Class
