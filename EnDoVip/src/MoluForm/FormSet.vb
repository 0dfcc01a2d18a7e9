Namespace MoluForm
    ''' <summary>
    ''' Gives a form its own frame: no system border, and a title bar across the top, above the
    ''' form's controls, with the title and the minimize, maximize/restore and close buttons.
    ''' </summary>
    Public Class FormSet
        Dim Frm As Form
        Dim Bar As New Panel
        ''' <summary>
        ''' Close, maximize and minimize are added in that order, and each new button's position
        ''' depends on how many are already here, so the order of this list is also their order from
        ''' right to left.
        ''' </summary>
        Dim Buttons As New List(Of FormCtrl)
        Dim CanDrag As Boolean
        ''' <summary>
        ''' The cursor's distance from the form's top-left corner in screen coordinates, taken at
        ''' mouse down and kept while dragging.
        ''' </summary>
        Dim DragOffset As Size

        ''' <param name="maxButton">Shows the maximize/restore button.</param>
        ''' <param name="dragMove">Dragging the title bar moves the window.</param>
        Public Sub New(ByVal form As Form, ByVal maxButton As Boolean, ByVal title As String, ByVal dragMove As Boolean)
            Frm = form
            CanDrag = dragMove
            Frm.FormBorderStyle = FormBorderStyle.None
            ' The bar is 55 pixels high and matches the form's client width at this moment; the
            ' right anchor then keeps it stretched as the form is resized.
            Bar.SetBounds(0, 0, Frm.ClientSize.Width, 55)
            Bar.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Bar.BackColor = Color.SteelBlue
            Dim TitleLabel As New Label With {.Text = title, .AutoSize = True, .Location = New Point(12, 17),
                                              .ForeColor = Color.White, .Font = New Font(Frm.Font.FontFamily, 12)}
            Bar.Controls.Add(TitleLabel)
            AddButton("×", Sub() Frm.Close())
            If maxButton Then
                AddButton("□", Sub() Frm.WindowState = If(Frm.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized))
            End If
            AddButton("—", Sub() Frm.WindowState = FormWindowState.Minimized)
            ' The title label would otherwise catch presses on its text, so it gets the same
            ' handlers and a drag can start on either.
            For Each c As Control In {Bar, TitleLabel}
                AddHandler c.MouseDown, AddressOf Bar_MouseDown
                AddHandler c.MouseMove, AddressOf Bar_MouseMove
            Next
            Frm.Controls.Add(Bar)
        End Sub

        ''' <summary>The kind of the window buttons.</summary>
        Public Property _CtrlType() As FormCtrl.CtlType
            Get
                ' The close button is always added first, so index 0 exists even without the
                ' maximize button.
                Return Buttons(0).Kind
            End Get
            Set(ByVal value As FormCtrl.CtlType)
                For Each b As FormCtrl In Buttons
                    b.Kind = value
                Next
            End Set
        End Property

        Private Sub AddButton(ByVal glyph As String, ByVal onClick As Action)
            ' The sender and event arguments of Click are dropped, so each button's action needs
            ' only the form.
            Dim b As New FormCtrl(glyph, Sub(s, e) onClick())
            ' Right-aligned 40-pixel slots: close at Bar.Width - 40, maximize at -80, minimize at
            ' -120, or at -80 when there is no maximize button.
            b.Location = New Point(Bar.Width - 40 * (Buttons.Count + 1), 0)
            b.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            Buttons.Add(b)
            Bar.Controls.Add(b)
        End Sub

        Private Sub Bar_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' This is recorded on any button press, even when dragging is off; it is used only by
            ' Bar_MouseMove.
            DragOffset = New Size(Control.MousePosition.X - Frm.Left, Control.MousePosition.Y - Frm.Top)
        End Sub

        Private Sub Bar_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' Dragging needs the left button and a normal window. With the form at (100, 50) and a
            ' press at (130, 60), the offset is (30, 10); moving the cursor to (200, 90) puts the
            ' form at (170, 80).
            If CanDrag AndAlso e.Button = MouseButtons.Left AndAlso Frm.WindowState = FormWindowState.Normal Then
                Frm.Location = Control.MousePosition - DragOffset
            End If
        End Sub
    End Class
End Namespace
