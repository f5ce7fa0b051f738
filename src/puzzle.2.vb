Public Class puzzle
    'list of picture box objects that hold the individual puzzle pieces
    Private pbs As List(Of PictureBox) = New List(Of PictureBox)
    Private pheight As Integer 'to hold the height of individual pieces
    Private pwidth As Integer 'to hold the width of individual pieces
    ''' <summary>
    ''' Ticks Mod Integer.MaxValue always fits in an Integer, so the conversion cannot overflow.
    ''' </summary>
    Private objRandom As Random = New Random(CType((Date.Now.Ticks Mod Integer.MaxValue), Integer)) 'random object with seed based on time
    Private Offset As Point 'holds offset between cursor and mouse down position on puzzle piece
    Public pimg As String = "pclock" 'default resource image chosen based on alarm type from createalarm.vb

    'this sub is called when a puzzle piece is dragged
    Private Sub pbMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim newPoint As Point = Me.PointToClient(MousePosition) 'figure out new location for puzzle piece
            newPoint.Offset(Offset.X, Offset.Y) 'adjust based on offset
            CType(sender, PictureBox).Location = newPoint 'move piece to cursor position
        End If
    End Sub

    'this function is used to put the puzzle pieces in random order in the available boxes in tblpieces
    Private Function rndmize() As Boolean
        Dim mypb As PictureBox
        Dim pbs2 As List(Of PictureBox) = New List(Of PictureBox)
        pbs2.AddRange(pbs)
        Dim pb2 As New List(Of PictureBox)
        Dim mypnl As Panel

        ' assumes pbs holds exactly six pieces; Next's upper bound is exclusive, and removing each
        ' pick from pbs2 places every piece exactly once.
        For i = 1 To 6
            Dim j As Integer = objRandom.Next(0, pbs2.Count)
            mypb = pbs2.Item(j)
            ' each piece sits in its own panel so its tblpieces cell keeps a slot after the piece
            ' leaves; pbMouseUp returns pieces to the first panel with no controls.
            mypnl = New Panel
            mypnl.Size = mypb.Size
            mypnl.Name = "pnl" & mypb.Name
            mypnl.Padding = New Padding(0)
            mypnl.Margin = New Padding(0)
            mypnl.Controls.Add(mypb)
            mypnl.Location = New System.Drawing.Point(0, 0)
            ' tblpieces has one row and six columns, so panels fill cells left to right in the
            ' order added.
            Me.tblpieces.Controls.Add(mypnl)
            pbs2.RemoveAt(j)
        Next

        pb2 = Nothing
        pbs2 = Nothing
        Return True

    End Function

    'this sub splits the original picture into 6 separate parts, creates 6 separate picture boxes, puts them in tblpieces and randomizes them
    Public Sub splitit()
        'to hold the current density step for the loop that takes the original picture and splits it
        Dim ValCol = 0
        Dim g As Graphics

        Dim bmBigImage As Bitmap = PictureBox1.Image 'assigns the original parent picture to a bitmap variable to use for processing
        ' integer division drops leftover pixels; e.g. a 250x249 image gives 125x83 pieces, and
        ' the loops below start at X 0,125 and Y 0,83,166, making exactly six pieces. The image
        ' must be at least 2 px wide and 3 px tall, or a piece bitmap gets a zero size and its
        ' constructor throws.
        Dim Density As Size = New Drawing.Size(bmBigImage.Width \ 2, bmBigImage.Height \ 3)
        Dim bmSmallImage As System.Drawing.Bitmap  'to hold the individual puzzle pieces
        pheight = Density.Height 'save individual piece height in a module-level variable
        pwidth = Density.Width 'save individual piece width in a module-level variable
        Dim pb As PictureBox  'temporary picture box used when creating the picture boxes that contain the puzzle pieces
        Dim myRect As RectangleF 'rectangle used to contain each piece of the original picture and split it
        Dim myRect2 As RectangleF 'same as above two lines, but used to draw in the new piece boxes

        ' X is the outer loop, so pieces are numbered down each column first: Image0-Image2 are
        ' the left column top to bottom and Image3-Image5 the right column, which is the order the
        ' completion check in pbMouseUp expects.
        For XDensity As Single = 0 To CType((((bmBigImage.Width \ Density.Width) * Density.Width) - 1), Single) Step Density.Width 'loops until 1 pixel shy of an exact division of the image width by the width of a piece
            For YDensity As Single = 0 To CType((((bmBigImage.Height \ Density.Height) * Density.Height) - 1), Single) Step Density.Height 'loops until 1 pixel shy of an exact division of the image height by the width of a piece
                myRect = New RectangleF(XDensity, YDensity, Density.Width, Density.Height) 'creates empty rectangle to hold part of the image
                myRect2 = New RectangleF(0, 0, Density.Width, Density.Height) 'creates empty rectangle to hold part of the image
                bmSmallImage = New System.Drawing.Bitmap(Density.Width, Density.Height, Drawing.Imaging.PixelFormat.Format32bppArgb) 'creates a new bitmap to hold the piece
                g = Graphics.FromImage(bmSmallImage) 'assigns the new bitmap to the graphics object
                g.DrawImage(bmBigImage, myRect2, myRect, Drawing.GraphicsUnit.Pixel) 'draws the new small image
                'create the picture box to hold the piece and populate its properties
                pb = New PictureBox 'creates new Picture box
                ' this name is the piece's identity; every replacement picture box in pbMouseUp
                ' copies it so the completion check can find Image0-Image5 by name.
                pb.Name = "Image" & CStr(ValCol)
                pb.Size = New System.Drawing.Size(Density.Width, Density.Height) 'sets size of box
                pb.Image = bmSmallImage 'sets image contained in box
                pb.Margin = New Padding(0) 'removes margin
                pb.BackColor = Me.tblpieces.BackColor 'set color to background color of tblpieces to make sure dragging and dropping piece to correct location works well
                Dim picturebox1Name = "Image" & CStr(ValCol - 1) 'set name for containing box
                Me.pbs.Add(pb) 'add to list
                ValCol += 1 'increment for next element in list
                g.Dispose()
                pb.BringToFront()

                AddHandler pb.MouseDown, AddressOf pbMouseDown
                AddHandler pb.MouseMove, AddressOf pbMouseMove
                AddHandler pb.MouseUp, AddressOf pbMouseUp

            Next
        Next
        ' one absolute column per piece width keeps each panel flush in its cell.
        With tblpieces
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            .Padding = New Padding(0)
            .RowCount = 1
            .ColumnCount = 6
            For Each pb In pbs
                .RowStyles.Add(New RowStyle(SizeType.Absolute, pb.Height))
                .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, pb.Width))
            Next
        End With
        ' the return value is ignored; rndmize only ever returns True.
        rndmize() 'randomizes the puzzle pieces
    End Sub

    'handles the situation where user closes puzzle without solving when it was called from the journaling section of the main form
    Private Sub puzzle_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        puzzback.Close()
        puzzback.Dispose()
        Me.Dispose()
    End Sub

    'handles loading the form
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' pimg must name an image resource, because splitit reads its width straight away; splitit
        ' must also run before the loops below, since it sets pheight and pwidth.
        PictureBox1.Image = My.Resources.ResourceManager.GetObject(pimg) 'load image based on pimg which was set by createalarm.vb when caled
        splitit() 'split image into pieces for puzzle
        'sets the rows and columns of the game
        Dim styleRow As TableLayoutRowStyleCollection = table.RowStyles
        Dim styleCol As TableLayoutColumnStyleCollection = table.ColumnStyles
        table.RowCount = 3
        table.ColumnCount = 2
        For Each style As RowStyle In styleRow
            style.SizeType = SizeType.Absolute
            style.Height = pheight
        Next
        For Each style As ColumnStyle In styleCol
            style.SizeType = SizeType.Absolute
            style.Width = pwidth
        Next
        ' the +5 matches PictureBox1's 5 px padding, so the grid lies over where the solved image
        ' appears.
        table.Location = New Point(PictureBox1.Left + 5, PictureBox1.Top + 5) 'sets location so it will be right where the PictureBox1 image is shown
        ' 20 px of margin on each side of the row of pieces.
        Me.ClientSize = New System.Drawing.Size((tblpieces.Width + 40), Me.ClientSize.Height) 'set size to show full puzzle
        tblpieces.Location = New Point(CType(Me.ClientSize.Width / 2 - tblpieces.Width / 2, Integer), tblpieces.Top) 'centers tblpieces so that pieces are clear of left edge of form
        Panel1.Location = New Point(CType(Me.DisplayRectangle.Width / 2 - Panel1.Width / 2, Integer), Panel1.Top) 'centers panel1, which holds picturebox and text
        If Me.Owner Is m_createalarm Then 'if called from journaling form, show info at top of form and set controlbox (system menu) as visible
            ' the designer sets ControlBox to False, so in every other case bttnclose is the only
            ' way to close the form.
            Me.ControlBox = True
            lblxbttn.Location = New Point((Me.ClientSize.Width - Me.lblxbttn.Width), 0)
            lblxbttn.Visible = True

        End If
    End Sub

    'this sub is called when a piece is dropped to handle its destination
    Private Sub pbMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim found As Boolean 'local variable used to exit

        'loop through rows in table
        Dim counter As Integer = 0
        Dim prevBottom As Integer = 0
        Dim cellBounds As Rectangle
        Dim height As Integer
        Dim current As Integer = 0
        ' counter is the row index and counter2 the column index; cell rectangles are built from
        ' running row and column sums in the table's client coordinates, hence PointToClient on
        ' the cursor.
        For Each rowheight As Integer In table.GetRowHeights()
            height = rowheight
            'loop through columns in each table for every row
            Dim width As Integer
            Dim counter2 As Integer = 0
            Dim prevWidth As Integer = 0
            For Each colWidth As Integer In table.GetColumnWidths()
                width = colWidth
                cellBounds = New Rectangle(prevWidth, prevBottom, width, height)
                If cellBounds.Contains(Me.table.PointToClient(Cursor.Position)) Then
                    ' GetControlFromPosition takes (column, row).
                    Dim myControl As Control = table.GetControlFromPosition(counter2, counter) 'identify control
                    If Not IsNothing(myControl) Then
                        ' a cell already holding a piece is swapped: its piece goes back to the
                        ' first empty slot in tblpieces.
                        table.Controls.Remove(myControl) 'remove inner control piece
                        'copy and remove inner piece to appropriate place
                        Dim mypb2 As PictureBox = New PictureBox
                        With mypb2
                            .BackColor = Me.tblpieces.BackColor
                            .AutoSize = True
                            .Margin = New Padding(0)
                            .Name = CType(myControl, PictureBox).Name
                            .Image = CType(myControl, PictureBox).Image
                            AddHandler .MouseDown, AddressOf pbMouseDown
                            AddHandler .MouseMove, AddressOf pbMouseMove
                            AddHandler .MouseUp, AddressOf pbMouseUp

                        End With
                        myControl.Dispose()
                        'add removed control back to empty section of tblpieces and set its position
                        For counter3 As Integer = 0 To 5
                            Dim pn As Panel = CType(tblpieces.GetControlFromPosition(counter3, 0), Panel)
                            If pn.Controls.Count = 0 Then
                                pn.Controls.Add(mypb2)
                                Exit For
                            End If
                        Next
                    End If
                    'add new control in that section and give it the drop event
                    Dim mypb As New PictureBox
                    With mypb
                        .BackColor = Me.table.BackColor
                        .AutoSize = True
                        .Margin = New Padding(0)
                        .Name = CType(sender, PictureBox).Name
                        .Image = CType(sender, PictureBox).Image
                        AddHandler .MouseDown, AddressOf pbMouseDown
                        AddHandler .MouseMove, AddressOf pbMouseMove
                        AddHandler .MouseUp, AddressOf pbMouseUp
                    End With
                    table.Controls.Add(mypb, counter2, counter)
                    CType(sender, PictureBox).Dispose()
                    found = True
                    Exit For
                End If
                prevWidth += width
                counter2 += 1
            Next
            If found Then Exit For
            prevBottom += height
            counter += 1
        Next

        ' a drop outside any grid cell sends the piece to the first empty slot, at the slot's
        ' top-left corner.
        If Not found Then
            For counter3 As Integer = 0 To 5
                Dim pn As Panel = CType(tblpieces.GetControlFromPosition(counter3, 0), Panel)
                If pn.Controls.Count = 0 Then
                    pn.Controls.Add(CType(sender, PictureBox))
                    CType(sender, PictureBox).Location = New Point(0, 0)
                    CType(sender, PictureBox).BringToFront()
                    Exit For
                End If
            Next
        End If

        'now see of tables is complete
        Dim tbl As TableLayoutPanel
        tbl = table
        ' the solved check runs only once all six grid cells are filled.
        If tbl.Controls.Count <> 6 Then Exit Sub
        ' TableLayoutPanelCellPosition takes (column, row), so Image0-Image2 belong in column 0,
        ' rows 0-2, matching the split order.
        If tbl.GetCellPosition(tbl.Controls("Image0")) = New TableLayoutPanelCellPosition(0, 0) And _
            tbl.GetCellPosition(tbl.Controls("Image1")) = New TableLayoutPanelCellPosition(0, 1) And _
            tbl.GetCellPosition(tbl.Controls("Image2")) = New TableLayoutPanelCellPosition(0, 2) And _
            tbl.GetCellPosition(tbl.Controls("Image3")) = New TableLayoutPanelCellPosition(1, 0) And _
            tbl.GetCellPosition(tbl.Controls("Image4")) = New TableLayoutPanelCellPosition(1, 1) And _
            tbl.GetCellPosition(tbl.Controls("Image5")) = New TableLayoutPanelCellPosition(1, 2) Then
            table.Visible = False
            PictureBox1.Visible = True
            bttnclose.Enabled = True
            bttnclose.Image = My.Resources.pcheck
            Label1.Visible = False
            Label2.Visible = True

            ' the two panels cover tblpieces plus 2 px above and below and start just outside its
            ' left and right edges.
            With hpnl1
                .Height = tblpieces.Height + 4
                .Width = tblpieces.Width
                .Top = tblpieces.Top - 2
                .Visible = True
            End With
            With hpnl2
                .Height = tblpieces.Height + 4
                .Width = tblpieces.Width
                .Top = tblpieces.Top - 2
                .Visible = True
            End With
            hpnl1.Left = tblpieces.Left - hpnl1.Width
            hpnl2.Left = tblpieces.Right
            Timer1.Start()
        End If

    End Sub

    'this sub creates the sparkle effect after the puzzle is solved
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Static keeps d between ticks: tick 0 shows sparkle1, tick 1 sparkle2, tick 2 restores
        ' the plain image and stops, i.e. 200, 400 and 600 ms after Start.
        Static d As Integer 'counts the steps of the sparkle effect
        ' initialised once, on the first tick, as a copy of the solved image, so each frame
        ' overlays one sparkle on the plain picture instead of stacking them.
        Static myTempImg As System.Drawing.Bitmap = New System.Drawing.Bitmap(PictureBox1.Image) 'static variable with original image
        If d = 0 Then
            Dim g As Graphics
            Dim o As Bitmap = New Bitmap(My.Resources.sparkle1)
            Dim myCompositeImg = New System.Drawing.Bitmap(PictureBox1.Image.Width, PictureBox1.Image.Height)
            g = System.Drawing.Graphics.FromImage(myCompositeImg)
            g.DrawImage(myTempImg, 0, 0)
            g.DrawImage(o, 0, 0)
            PictureBox1.Image = myCompositeImg
            g.Dispose()
        ElseIf d = 1 Then
            Dim g As Graphics
            Dim o As Bitmap = New Bitmap(My.Resources.sparkle2)
            Dim myCompositeImg = New System.Drawing.Bitmap(PictureBox1.Image.Width, PictureBox1.Image.Height)
            g = System.Drawing.Graphics.FromImage(myCompositeImg)
            g.DrawImage(myTempImg, 0, 0)
            g.DrawImage(o, 0, 0)
            PictureBox1.Image = myCompositeImg
            g.Dispose()
        Else
            PictureBox1.Image = myTempImg
            Timer1.Stop()
            Timer1.Dispose()
        End If
        d += 1

    End Sub

    ''' <summary>
    ''' bttnclose is enabled only once the puzzle is solved.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnclose.Click
        Me.Close()
        Me.Dispose()

    End Sub


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' the gap closes 120 px per tick; e.g. with a 760 px row of pieces they overlap on the 7th
        ' tick (840 > 760), about 350 ms at the 50 ms interval.
        hpnl1.Left += 60
        hpnl2.Left -= 60
        If hpnl1.Right > hpnl2.Left Then
            tblpieces.Visible = False
            Timer2.Stop()
            Timer2.Dispose()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' the site opens in the default browser; any failure is shown to the user rather than
            ' raised.
            System.Diagnostics.Process.Start("http://www.visualpharm.com")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.visualpharm.com.""", MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

End Class
