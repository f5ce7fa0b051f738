Public Class puzzle
  Dim pbs As New List(Of PictureBox)
  Dim pheight As Integer
  Dim pwidth As Integer
  ''' <summary>
  ''' Ticks is a Long. Taking it modulo Integer.MaxValue keeps the seed between 0 and
  ''' Integer.MaxValue - 1, so the conversion to Integer cannot overflow.
  ''' </summary>
  Dim objRandom As New System.Random(CType(DateTime.Now.Ticks Mod Integer.MaxValue, Integer))
  Dim Offset As Point
  Public pimg As String = "pclock"
  Private Sub pbMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' Stores the negated grab point so the same spot of the piece stays under the cursor. For
    ' example, a piece grabbed at (30, 20) with the cursor at (200, 150) moves to (170, 130).
    Offset = New Point(-e.X, -e.Y)
    ' Contains also matches grandchildren, so a tray piece inside its slot Panel counts as part of
    ' tblpieces. Moving it to the form leaves that Panel empty, and an empty Panel marks a free
    ' tray slot.
    If (Me.table.Contains(CType(sender, PictureBox))) Then

      'yes, so remove it from the table layout panel
      Me.table.Controls.Remove(CType(sender, PictureBox))

      ' add it back to the form temporarily
      Me.Controls.Add(CType(sender, PictureBox))

      ' make sure it is on top of all the other controls
      CType(sender, PictureBox).BringToFront()
      CType(sender, PictureBox).BackColor = Me.tblpieces.BackColor
    Else
      'the control is part of the tblpieces table layout so lets move it
      'temporarily to the form
      If (Me.tblpieces.Contains(CType(sender, PictureBox))) Then

        ' add it back to the form temporarily
        Me.Controls.Add(CType(sender, PictureBox))

        ' remove it from the tblpieces table
        Me.tblpieces.Controls.Remove(CType(sender, PictureBox))

        ' make sure it is on top of all the other controls
        CType(sender, PictureBox).BringToFront()
      End If
    End If
  End Sub
  Private Sub pbMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left Then
      'determine point being dragged
      'set new location of picture box
      'relative to form
      Dim pnt As Point = PointToClient(Control.MousePosition)
      'adjust to origin of picture box
      'so it isn't jumping around
      pnt.Offset(Offset.X, Offset.Y)
      CType(sender, PictureBox).Location = pnt
    End If
  End Sub
  Private Function rndmize() As Boolean
    Dim list As New List(Of PictureBox)
    list.AddRange(Me.pbs)
    Dim rndmized As New List(Of PictureBox)
    ' Assumes splitit produced exactly six pieces. Each pick is removed from the list, so every
    ' piece lands in the tray exactly once.
    For i As Integer = 1 To 6
      Dim index As Integer = objRandom.Next(0, list.Count)
      Dim pbx As PictureBox = list.Item(index)
      Dim pbxBritePanel As New Panel
      pbxBritePanel.Size = pbx.Size
      pbxBritePanel.Name = "pnl" & pbx.Name
      pbxBritePanel.Padding = New Padding(0)
      pbxBritePanel.Margin = New Padding(0)
      ' Each piece sits in its own Panel, so a tray cell keeps its slot when the piece leaves.
      ' pbMouseUp relies on every tray cell holding such a Panel.
      pbxBritePanel.Controls.Add(pbx)
      pbxBritePanel.Location = New Point(0, 0)
      ' Given its cell explicitly: Mono's GetControlFromPosition finds only controls placed at a cell.
      Me.tblpieces.Controls.Add(pbxBritePanel, i - 1, 0)
      list.RemoveAt(index)
    Next
    list = Nothing
    Return True
  End Function
  Sub splitit()
    ' PictureBox1.Image must already hold the picture. Form1_Load sets it from the resource named
    ' by pimg, and if no resource matches, bm is Nothing here.
    Dim bm As Bitmap = CType(Me.PictureBox1.Image, Bitmap)
    Dim widths As Integer = 2
    Dim heights As Integer = 3
    ' Integer division drops the remainder. A 401 x 302 picture gives 200 x 100 pieces, leaving
    ' out its last pixel column and last two rows. A picture under 2 x 3 pixels gives a zero size,
    ' which Bitmap rejects.
    Dim mpfx As New Size(bm.Width \ widths, bm.Height \ heights)
    pheight = mpfx.Height
    pwidth = mpfx.Width

    '=========================================================================
    ' USED TO CREATE IMAGE MUL MAESTRA /tabla/ FROM IMAGE ORIGINAL picture1
    '=========================================================================
    'Create the new bitmap and associated graphics object
    Dim pbx As Bitmap
    Dim index As Integer = 0

    ' Columns run in the outer loop and rows in the inner one, so piece n comes from column n \ 3
    ' and row n Mod 3. The completion check in pbMouseUp depends on this order.
    For ix As Single = 0 To CType(((bm.Width \ mpfx.Width) * mpfx.Width) - 1, Single) Step mpfx.Width

      For iy As Single = 0 To CType(((bm.Height \ mpfx.Height) * mpfx.Height) - 1, Single) Step mpfx.Height
        Dim r As New RectangleF(ix, iy, mpfx.Width, mpfx.Height)
        Dim rDest As New RectangleF(0, 0, mpfx.Width, mpfx.Height)

        pbx = New Bitmap(mpfx.Width, mpfx.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(pbx)

        g.DrawImage(bm, rDest, r, GraphicsUnit.Pixel)

        '=================================================
        '               CREAR EL CONTROL IMAGEBOX /ADD
        '=================================================

        Dim pb As New PictureBox
        ' The name is the only record of a piece's home cell, and every replacement PictureBox
        ' copies it.
        pb.Name = "Image" & CType(index, String)
        pb.Size = New Size(mpfx.Width, mpfx.Height)
        pb.Image = CType(pbx, Drawing.Bitmap)
        pb.Margin = New Padding(0)
        pb.BackColor = tblpieces.BackColor
        Dim index2 As String = "Image" & CType(CType((index - 1), String), String)
        Me.pbs.Add(pb)
        index = index + 1
        g.Dispose()
        pb.BringToFront()
        AddHandler pb.MouseDown, AddressOf Me.pbMouseDown
        AddHandler pb.MouseMove, AddressOf Me.pbMouseMove
        AddHandler pb.MouseUp, AddressOf Me.pbMouseUp
      Next
    Next

    '=========add pbs to tblpieces TableLayoutPanel
    Dim tbl As TableLayoutPanel = Me.tblpieces
    tbl.CellBorderStyle = TableLayoutPanelCellBorderStyle.[Single]
    tbl.Padding = New Padding(0)
    tbl.RowCount = 1
    tbl.ColumnCount = 6

    For Each pb In Me.pbs
      'add row styles for each pb
      tbl.RowStyles.Add(New RowStyle(SizeType.Absolute, CType(pb.Height, Single)))

      'add columns
      tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, CType(pb.Width, Single)))

    Next
    tbl = Nothing
    rndmize()
  End Sub
  Private Sub puzzle_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' The backdrop is still in its Load, which shows this puzzle: its DialogResult ends it once Load
    ' returns (Mono ignores a Close there and throws from ShowDialog for a form disposed there).
    puzzback.DialogResult = DialogResult.Cancel
    Dispose()
  End Sub
  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.PictureBox1.Image = My.Resources.ResourceManager.GetObject(pimg)
    splitit()
    Dim rowstyles As TableLayoutRowStyleCollection = Me.table.RowStyles
    Dim colstyles As TableLayoutColumnStyleCollection = Me.table.ColumnStyles

    Me.table.RowCount = 3
    Me.table.ColumnCount = 2


    ' Each of the 3 x 2 cells is sized to exactly one piece, and pbMouseUp hit-tests drops against
    ' these sizes.
    For Each rs As RowStyle In rowstyles
      rs.SizeType = SizeType.Absolute
      rs.Height = CType(pheight, Single)
    Next
    For Each cls As ColumnStyle In colstyles
      cls.SizeType = SizeType.Absolute
      cls.Width = CType(pwidth, Single)
    Next

    ' Offsets by PictureBox1's padding of 5 so the grid lies over the area where the solved
    ' picture appears.
    Me.table.Location = New System.Drawing.Point(PictureBox1.Left + 5, PictureBox1.Top + 5)

    ' Must run after splitit so the auto-sized tray already spans its six columns. This leaves 20
    ' pixels on each side of it.
    Me.ClientSize = New System.Drawing.Size(tblpieces.Width + 40, Me.ClientSize.Height)
    Me.tblpieces.Location = New Point(CType((Me.ClientSize.Width / 2) - (Me.tblpieces.Width / 2), Integer), tblpieces.Top)
    Me.Panel1.Location = New Point(CType((Me.DisplayRectangle.Width / 2) - (Me.Panel1.Width / 2), Integer), Panel1.Top)

    ' Otherwise ControlBox stays off from the designer, and the unlocked close button is the only
    ' way out.
    If Me.Owner Is My.Forms.m_createalarm Then
      Me.ControlBox = True
      Me.lblxbttn.Location = New Point(Me.ClientSize.Width - Me.lblxbttn.Width, 0)
      Me.lblxbttn.Visible = True
    End If
  End Sub
  Private Sub pbMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' if the mouse is released on one of the cells, then place the control
    ' in that cell and remove any control that's already there
    Dim found As Boolean
    Dim row As Integer = 0
    Dim col As Integer = 0
    Dim rowHts() As Integer = Me.table.GetRowHeights()
    Dim ht As Integer
    Dim top As Integer = 0
    Dim left As Integer = 0

    Dim cellBounds As Rectangle
    For Each ht In rowHts
      left = 0
      col = 0
      Dim wd As Integer
      Dim colWidths() As Integer = Me.table.GetColumnWidths()
      For Each wd In colWidths
        cellBounds = New Rectangle(left, top, wd, ht)
        ' Uses the cursor because e is relative to the dragged piece, not to the table.
        If cellBounds.Contains(Me.table.PointToClient(Cursor.Position)) Then
          Dim pieceToRemove As Control = Me.table.GetControlFromPosition(col, row)
          Dim pb As PictureBox
          If Not IsNothing(pieceToRemove) Then

            Me.table.Controls.Remove(pieceToRemove)
            ' The occupant is rebuilt with the same name and image and sent to the first free tray
            ' slot.
            Dim newControl As New PictureBox()
            newControl.BackColor = Me.tblpieces.BackColor
            newControl.AutoSize = True
            newControl.Margin = New Padding(0)
            newControl.Name = CType(pieceToRemove, PictureBox).Name
            newControl.Image = CType(pieceToRemove, PictureBox).Image
            AddHandler newControl.MouseDown, AddressOf Me.pbMouseDown
            AddHandler newControl.MouseMove, AddressOf Me.pbMouseMove
            ' Add handler for the mouse up event
            AddHandler newControl.MouseUp, AddressOf Me.pbMouseUp


            ' get rid of the control being moved
            pieceToRemove.Dispose()

            ' Six pieces share six slot Panels, so whenever a piece is outside the tray at least
            ' one Panel is empty.
            For i As Integer = 0 To 5
              If CType(Me.tblpieces.GetControlFromPosition(i, 0), Panel).Controls.Count = 0 Then
                CType(Me.tblpieces.GetControlFromPosition(i, 0), Panel).Controls.Add(newControl)
                Exit For
              End If
            Next
          End If

          pb = CType(sender, PictureBox)
          '  Add the new user control to the cell under the mouse
          Dim newControl1 As New PictureBox()
          newControl1.BackColor = Me.table.BackColor
          newControl1.AutoSize = True
          newControl1.Margin = New Padding(0)
          newControl1.Name = pb.Name
          newControl1.Image = pb.Image
          AddHandler newControl1.MouseDown, AddressOf Me.pbMouseDown
          AddHandler newControl1.MouseMove, AddressOf Me.pbMouseMove
          ' Add handler for the mouse up event
          AddHandler newControl1.MouseUp, AddressOf Me.pbMouseUp
          ' Add takes the column first, then the row.
          Me.table.Controls.Add(newControl1, col, row)
          ' get rid of the control being moved
          pb.Dispose()

          found = True
          Exit For
        End If
        left += wd
        col = col + 1
      Next
      If found = True Then
        Exit For
      End If
      top += ht
      row = row + 1
    Next

    ' A drop outside the grid goes to the first free slot, not necessarily the one it came from.
    If Not found Then
      ' didn't find a cell - put it back on the form
      Dim pb As PictureBox = CType(sender, PictureBox)
      For i As Integer = 0 To 5
        If CType(Me.tblpieces.GetControlFromPosition(i, 0), Panel).Controls.Count = 0 Then
          CType(Me.tblpieces.GetControlFromPosition(i, 0), Panel).Controls.Add(pb)
          pb.Location = New System.Drawing.Point(0, 0)
          pb.BringToFront()
          Exit For
        End If
      Next

    End If

    'check to see if table completed correctly

    ' The solved check runs only once all six grid cells are filled.
    If table.Controls.Count <> 6 Then Exit Sub
    With Me.table
      ' Solved only when all six pieces are in the grid and each name sits at its home cell.
      If .Controls.Count = 6 AndAlso .GetCellPosition(.Controls.Item("Image0")) = New TableLayoutPanelCellPosition(0, 0) And .GetCellPosition(.Controls.Item("Image1")) = New TableLayoutPanelCellPosition(0, 1) And .GetCellPosition(.Controls.Item("Image2")) = New TableLayoutPanelCellPosition(0, 2) And .GetCellPosition(.Controls.Item("Image3")) = New TableLayoutPanelCellPosition(1, 0) And .GetCellPosition(.Controls.Item("Image4")) = New TableLayoutPanelCellPosition(1, 1) And .GetCellPosition(.Controls.Item("Image5")) = New TableLayoutPanelCellPosition(1, 2) Then
        table.Visible = False
        Me.PictureBox1.Visible = True

        bttnclose.Enabled = True
        Me.bttnclose.Image = My.Resources.pcheck
        Me.Label1.Visible = False
        Me.Label2.Visible = True

        With Me.hpnl1
          ' Two pixels taller above and below so the tray's border is covered.
          .Height = tblpieces.Height + 4
          .Width = tblpieces.Width
          .Top = tblpieces.Top - 2
          .Visible = True
        End With
        With Me.hpnl2
          .Height = tblpieces.Height + 4
          .Width = tblpieces.Width
          .Top = tblpieces.Top - 2
          .Visible = True

        End With
        hpnl1.Left = tblpieces.Left - hpnl1.Width
        hpnl2.Left = tblpieces.Right

        Timer1.Start()
        Timer2.Start()

      End If
    End With
  End Sub
  Dim clocksparkle As Integer
  Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' Static keeps one clean copy of the solved picture across ticks. Each frame overlays onto
    ' that copy, and the last tick restores it.
    Static Pict As New Bitmap(Me.PictureBox1.Image)
    ' At 200 ms per tick, sparkle1 shows on the first tick, sparkle2 on the second, and the plain
    ' picture on the third.
    If clocksparkle = 0 Then
      Dim wr As New Bitmap(My.Resources.sparkle1)
      Dim prez As New Bitmap(Me.PictureBox1.Image.Width, Me.PictureBox1.Image.Height)

      Dim G As Graphics = Graphics.FromImage(prez)

      G.DrawImage(Pict, 0, 0)
      G.DrawImage(wr, 0, 0)

      Me.PictureBox1.Image = prez

      G.Dispose()


    ElseIf clocksparkle = 1 Then

      Dim wr As New Bitmap(My.Resources.sparkle2)
      Dim prez As New Bitmap(Me.PictureBox1.Image.Width, Me.PictureBox1.Image.Height)

      Dim G As Graphics = Graphics.FromImage(prez)

      G.DrawImage(Pict, 0, 0)
      G.DrawImage(wr, 0, 0)

      Me.PictureBox1.Image = prez

      G.Dispose()

    Else
      Me.PictureBox1.Image = Pict
      Timer1.Stop()
      Timer1.Dispose()
    End If
    clocksparkle += 1
  End Sub
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnclose.Click
    Me.Close()
    Me.Dispose()
  End Sub
  Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
    ' Each tick moves both panels 60 pixels toward each other. Once they overlap, the tray is
    ' hidden and the timer stops.
    hpnl1.Left += 60
    hpnl2.Left -= 60
    If hpnl1.Right > hpnl2.Left Then
      Me.tblpieces.Visible = False
      Me.Timer2.Stop()
      Me.Timer2.Dispose()
    End If
  End Sub
  Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
    Try
      System.Diagnostics.Process.Start("http://www.visualpharm.com")
    Catch ex As Exception
      MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.visualpharm.com.""", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
    End Try
  End Sub
End Class
