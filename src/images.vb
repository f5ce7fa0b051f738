' A chooser of background pictures, where each radio button in Panel1 carries one picture as its
' BackgroundImage and its index in Panel1.Controls is the number kept in bgimg. On load it finds
' the main window's panel for the current mode and hooks every button's mouse events. Hovering
' paints that picture on the panel and shows a snapshot of the main window in picprev beside the
' cursor. A click either applies and saves the choice or passes its index to options. Closing
' without OK restores the opening picture.
Imports System.IO
Imports System.Net

Public Class images
    Public frommenu As Boolean
    Dim pnl As Panel
    Dim oidx As Integer
    ''' <summary>
    ''' Cancel, or the close box, puts back the picture shown on opening. It is done here, before
    ''' Dispose: Mono closes the dialog as soon as the Cancel button sets DialogResult, before the
    ''' button's Click runs.
    ''' </summary>
    Private Sub images_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> Windows.Forms.DialogResult.OK Then pnl.BackgroundImage = Panel1.Controls(oidx).BackgroundImage
        Dispose()
    End Sub

    Private Sub images_Load(sender As Object, e As EventArgs) Handles Me.Load
        Panel1.VerticalScroll.SmallChange = 30
        ' Kept because hovering overwrites pnl's picture, and both Cancel and the options path put
        ' back the picture at this index.
        oidx = My.Settings.bgimg
        With ctimermain
            Select My.Settings.mode
                Case "countdown"
                    pnl = .pnlct
                Case "alarmclock"
                    pnl = .pnlac
                Case "stopwatch"
                    pnl = .pnlsw
            End Select
        End With
        ' Every control in Panel1 must be a RadioButton, or this loop's cast throws.
        For Each rbtn As RadioButton In Panel1.Controls
            AddHandler rbtn.MouseHover, AddressOf rbttn_mousehover
            AddHandler rbtn.MouseMove, AddressOf rbttn_mousemove
            AddHandler rbtn.MouseLeave, AddressOf rbttn_mouseleave
            AddHandler rbtn.MouseClick, AddressOf rbttn_mouseclick
        Next
        CType(Panel1.Controls(My.Settings.bgimg), RadioButton).Checked = True
    End Sub

    Private Sub rbttn_mouseclick(sender As Object, e As MouseEventArgs)
        ' From the menu the choice takes effect on all three panels and is saved at once.
        ' Otherwise only the index is handed to options and the live panel is restored, so nothing
        ' changes until options acts on it.
        If frommenu Then
            My.Settings.usebgimg = True
            With ctimermain
                .pnlct.BackgroundImage = CType(sender, RadioButton).BackgroundImage
                .pnlac.BackgroundImage = CType(sender, RadioButton).BackgroundImage
                .pnlsw.BackgroundImage = CType(sender, RadioButton).BackgroundImage
                ' The clicked button is found by reference, so its position in Panel1.Controls
                ' becomes the stored index.
                For idx As Integer = 0 To Panel1.Controls.Count - 1
                    If CType(sender, RadioButton) Is CType(Panel1.Controls(idx), RadioButton) Then
                        My.Settings.bgimg = idx
                        My.Settings.Save()
                        Exit For
                    End If
                Next
            End With
        Else
            For idx As Integer = 0 To Panel1.Controls.Count - 1
                If CType(sender, RadioButton) Is CType(Panel1.Controls(idx), RadioButton) Then
                    options.newbgimg = idx
                    pnl.BackgroundImage = Panel1.Controls(oidx).BackgroundImage
                    Exit For
                End If
            Next
        End If
        ' Reset so the next opening takes the options path unless the caller sets it again.
        frommenu = False
        ' OK is set before Close so FormClosing leaves the panel's picture alone.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
        picprev.Close()
        picprev.Dispose()
    End Sub
    ''' <summary>
    ''' Downloads the bytes, showing the error and returning Nothing on failure. When saveFile is
    ''' set, it writes them to location, replacing any file there, and builds the bitmap from
    ''' memory.
    ''' </summary>
    Function wdi(Url As String, Optional saveFile As Boolean = False, Optional location As String = "C:\") As Image
        Dim client As New WebClient()
        Dim data() As Byte
        Try
            data = client.DownloadData(Url)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
        Dim m As New MemoryStream(data)
        If saveFile = True Then
            My.Computer.FileSystem.WriteAllBytes(location, data, False)
        End If
        Return New Bitmap(m)
    End Function

    Private Sub rbttn_mousehover(sender As Object, e As EventArgs)
        With picprev
            ' The preview is 24 pixels larger than the main window each way, with pb sized to the
            ' window and centred in the client area.
            .Width = ctimermain.Width + 24
            .Height = ctimermain.Height + 24
            .pb.Width = ctimermain.Width
            .pb.Height = ctimermain.Height
            .pb.Left = .ClientSize.Width / 2 - .pb.Width / 2
            .pb.Top = .ClientSize.Height / 2 - .pb.Height / 2
        End With
        ' Painted before prev so the snapshot shows the hovered picture.
        pnl.BackgroundImage = CType(sender, RadioButton).BackgroundImage
        prev()
        CType(sender, RadioButton).Cursor = Cursors.Hand
        TopMost = False
        With picprev
            ' The preview goes 10 pixels right of or below the cursor when it is larger than the
            ' cursor's coordinate, else 10 pixels left or above. Width 424 and X 300 give 310; X
            ' 900 gives 900 − 424 − 10 = 466.
            Dim newX As Integer = If(.Width > Cursor.Position.X, Cursor.Position.X + 10, Cursor.Position.X - .Width - 10)
            Dim newY As Integer = If(.Height > Cursor.Position.Y, Cursor.Position.Y + 10, Cursor.Position.Y - .Height - 10)
            Dim loc As New Point(newX, newY)
            .Location = loc

            If Not .Visible Then .Show()
        End With
    End Sub

    Private Sub rbttn_mouseleave(sender As Object, e As EventArgs)
        ' Closing and disposing here means each hover rebuilds and shows the preview afresh.
        picprev.Close()
        picprev.Dispose()
    End Sub

    Private Sub rbttn_mousemove(sender As Object, e As MouseEventArgs)
        CType(sender, RadioButton).Cursor = Cursors.Hand
        TopMost = False
        With picprev
            Dim newX As Integer = If(.Width > Cursor.Position.X, Cursor.Position.X + 10, Cursor.Position.X - .Width - 10)
            Dim newY As Integer = If(.Height > Cursor.Position.Y, Cursor.Position.Y + 10, Cursor.Position.Y - .Height - 10)
            Dim loc As New Point(newX, newY)
            .Location = loc
            If .Visible Then

            End If
        End With
    End Sub

    Private Sub prev()
        Dim w As Integer = ctimermain.Width
        Dim h As Integer = ctimermain.Height
        Dim img As New Bitmap(w, h)
        ctimermain.DrawToBitmap(img, New Rectangle(0, 0, w, h))
        drawchildren(ctimermain, img)
        picprev.pb.Image = img
    End Sub

    ' Mono's DrawToBitmap paints a control without its children, so they are painted over it,
    ' back to front, each where it sits in the window.
    Private Sub drawchildren(ByVal c As Control, ByVal img As Bitmap)
        For i As Integer = c.Controls.Count - 1 To 0 Step -1
            Dim ch As Control = c.Controls(i)
            If ch.Visible Then
                ' A child's screen origin minus the window's location is its offset in the
                ' snapshot. A window at (100,50) with a child at screen (120,90) draws it at
                ' (20,40). The recursion follows so grandchildren land on top.
                ch.DrawToBitmap(img, New Rectangle(ch.PointToScreen(Point.Empty) - New Size(ctimermain.Location), ch.Size))
                drawchildren(ch, img)
            End If
        Next
    End Sub

End Class
