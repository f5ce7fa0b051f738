' A NumericUpDown for two-digit style entry: the spin buttons wrap between Maximum and Minimum,
' values below 10 show a leading zero unless nozero is set, and typed integers are applied at
' once. Controls(1) is treated as the inner TextBox throughout. A digit key-down saves the value
' and the nozero flag and turns padding off while typing, and OnKeyUp restores the flag. The
' buttonclick event is raised from OnValueChanged only after a spin button set bclick.
Imports System.Runtime.InteropServices
Public Class nud

    ''' <summary>
    ''' Backing store for maxlength; New copies it into the text box's MaxLength.
    ''' </summary>
    Private mlength As Integer
    Private bNoZero As Boolean
    ''' <summary>
    ''' Copy of nozero taken at a digit key-down so that OnKeyUp can restore it after typing.
    ''' </summary>
    Private tNoZero As Boolean
    Public Event tbtyping()
    Public Event buttonclick()
    ''' <summary>
    ''' Set by the spin buttons so that the next OnValueChanged raises buttonclick once.
    ''' </summary>
    Private bclick As Boolean
    ''' <summary>
    ''' Value before the latest digit key-down; typed numbers outside the range fall back to it.
    ''' </summary>
    Private oldval As Decimal
    Private overme As Boolean

    ''' <summary>
    ''' Called on focus to hide the caret in the inner text box.
    ''' </summary>
    <DllImport("user32")> _
    Private Shared Function HideCaret(ByVal hWnd As IntPtr) As Boolean

    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        CType(Controls(1), TextBox).MaxLength = mlength
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    'NumericUpDown control overrides
    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        CType(Controls(1), TextBox).SelectionLength = 0
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)

        CType(Controls(1), TextBox).SelectionLength = 0
        Me.UpdateEditText()
        MyBase.OnLostFocus(e)

    End Sub

    ''' <summary>
    ''' Wheel input only changes the value while the pointer lies strictly inside the control's
    ''' bounds.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(e As Windows.Forms.MouseEventArgs)

        If e.X > 0 And e.X < Me.Width _
            And e.Y > 0 And e.Y < Me.Height Then
            MyBase.OnMouseWheel(e)
        End If


    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        CType(Controls(1), TextBox).HideSelection = True
        MyBase.OnPaint(e)

    End Sub
    Protected Overrides Sub OnValueChanged(e As EventArgs)

        ' Raises buttonclick before the base raises ValueChanged, then clears the flag so that
        ' typed changes do not raise it.
        If bclick = True Then

            RaiseEvent buttonclick()
            bclick = False
        End If
        MyBase.OnValueChanged(e)

    End Sub
    Public Overrides Sub DownButton()
        If Not [ReadOnly] Then

            bclick = True

            bNoZero = Me.nozero

            ' Wraps instead of stopping: with a range of 0 to 59, stepping down from 0 goes to 59.
            If Value = Minimum Then

                Value = Maximum

            Else

                MyBase.DownButton()

            End If
        End If

    End Sub

    Public Overrides Sub UpButton()
        If Not [ReadOnly] Then
            bNoZero = Me.nozero

            bclick = True

            ' Wraps the other way: with a range of 0 to 59, stepping up from 59 goes to 0.
            If Value = Maximum Then
                Value = Minimum


            Else
                MyBase.UpButton()

            End If
        End If

    End Sub
    Protected Overrides Sub UpdateEditText()
        ' Pads single digits unless padding is off, e.g. 7 shows as "07" while 12 shows as "12".
        If Value < 10 And bNoZero = False Then

            Controls(1).Text = "0" & Value

        Else
            Controls(1).Text = Value
        End If


    End Sub

    ''' <summary>
    ''' Text that parses as an integer is applied at once. A number above Maximum or below Minimum
    ''' reverts to oldval; for example, with Maximum 59, typing 75 restores the previous value.
    ''' </summary>
    Protected Overrides Sub OnTextBoxTextChanged(source As Object, e As EventArgs)

        Dim ntosse As Boolean
        Dim txt As TextBox = TryCast(source, TextBox)
        Dim gpm As Int32 = CInt(0)
        ntosse = Int32.TryParse(txt.Text, gpm)
        ' Text that is not an integer goes to the base handler unchanged.
        If ntosse Then

            If gpm > Maximum Or gpm < Minimum Then
                gpm = CInt(oldval)
            End If
            If gpm < 10 And bNoZero = False Then
                txt.Text = "0" + gpm.ToString
            End If
            ' Setting Value and then calling UpdateEditText rewrites the text in the normal padded
            ' form.
            Value = gpm
            Me.UpdateEditText()
            Exit Sub

        Else
            MyBase.OnTextBoxTextChanged(source, e)
            Exit Sub
        End If

    End Sub
    Public Property maxlength() As Integer
        Get
            Return mlength
        End Get
        Set(value As Integer)
            mlength = value
        End Set
    End Property

    Protected Overrides Sub OnGotFocus(e As EventArgs)

        ' Selecting everything and hiding the caret lets the next typed digits replace the whole
        ' value.
        TryCast(Controls(1), TextBox).SelectAll()
        HideCaret(TryCast(Controls(1), TextBox).Handle)
        MyBase.OnGotFocus(e)

    End Sub
    Public Property nozero() As Boolean
        Get
            Return bNoZero
        End Get
        Set(value As Boolean)
            bNoZero = value
        End Set
    End Property

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        If IsNumeric(e.KeyCode) Then
            ' Restores the nozero setting that OnTextBoxKeyDown saved before it turned padding
            ' off.
            bNoZero = tNoZero
        End If
        MyBase.OnKeyUp(e)

    End Sub
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' A click left of the text box's right edge, that is on the text rather than the buttons,
        ' selects the whole text.
        If e.X < Controls(1).Right Then
            CType(Controls(1), TextBox).SelectAll()

        End If
        MyBase.OnMouseDown(e)

    End Sub
    Protected Overrides Sub OnLeave(e As EventArgs)

        CType(Controls(1), TextBox).SelectionLength = 0
        Me.UpdateEditText()
        MyBase.OnLeave(e)

    End Sub
    Protected Overrides Sub OnTextBoxKeyDown(source As Object, e As KeyEventArgs)

        ' Padding is forced off while typing so that a first digit such as 5 is not padded to "05"
        ' before the second digit arrives; the old value is kept for the range fallback.
        If IsNumeric(e.KeyCode) Then
            oldval = Value
            tNoZero = nozero
            bNoZero = True

        End If
        RaiseEvent tbtyping()
        MyBase.OnTextBoxKeyDown(source, e)

    End Sub
    Protected Overrides Sub OnTextBoxLostFocus(source As Object, e As EventArgs)

        Me.UpdateEditText()
        MyBase.OnTextBoxLostFocus(source, e)

    End Sub

End Class
