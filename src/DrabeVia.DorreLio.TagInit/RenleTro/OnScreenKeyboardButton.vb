Namespace Global.RenleTro

    ''' <summary>
    ''' A button that opens a small on-screen keyboard. Its keys type into FocusControl, or, when
    ''' that is not set, into the control of the form that had the focus.
    ''' </summary>
    Public Class OnScreenKeyboardButton
        Inherits Button

        ''' <summary>Raised when the button is created, so the form can place the keyboard.</summary>
        Public Event Load As EventHandler

        ''' <summary>
        ''' Set through PositionKeyboard; because the keyboard uses a manual start position, this is
        ''' its screen location, (0, 0) until set.
        ''' </summary>
        Private m_KeyboardLocation As Point
        Private m_Keyboard As Form

        Public Sub New()
            Text = "Keyboard"
            ' As a non-selectable button it doesn't take the focus when clicked. The form's
            ' ActiveControl therefore stays the box the user was typing in, which Target falls
            ' back to.
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public Property FocusControl As Control

        Public Sub PositionKeyboard(left As Integer, top As Integer)
            m_KeyboardLocation = New Point(left, top)
        End Sub

        ''' <summary>
        ''' Load is raised once the control is created, so handlers can call PositionKeyboard before
        ''' the first click.
        ''' </summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            RaiseEvent Load(Me, EventArgs.Empty)
        End Sub

        Private Function Target() As Control
            If FocusControl IsNot Nothing Then Return FocusControl
            Dim f = FindForm()
            Return If(f Is Nothing, Nothing, f.ActiveControl)
        End Function

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            ' A keyboard that was closed, by its Close key or title bar, is disposed, so the next
            ' click builds a new one rather than closing it.
            If m_Keyboard IsNot Nothing AndAlso Not m_Keyboard.IsDisposed Then
                m_Keyboard.Close()
                Return
            End If
            m_Keyboard = New Form With {.Text = "Keyboard", .FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False,
                .StartPosition = FormStartPosition.Manual, .Location = m_KeyboardLocation, .ClientSize = New Size(12 * 48, 4 * 48)}
            ' Four rows of 12, 12, 12 and 9 keys, each 48 pixels, fill the 12 by 4 client area.
            ' ChrW(8) is the Backspace key, ChrW(27) the Close key, and the third row ends in
            ' Space.
            Dim rows = {"1234567890-.", "QWERTYUIOP\_", "ASDFGHJKL:/ ", "ZXCVBNM" & ChrW(8) & ChrW(27)}
            For r = 0 To rows.Length - 1
                For c = 0 To rows(r).Length - 1
                    Dim ch = rows(r)(c)
                    Dim key As New Button With {.Location = New Point(c * 48, r * 48), .Size = New Size(48, 48), .Tag = ch,
                        .Text = If(ch = ChrW(8), "Bksp", If(ch = ChrW(27), "Close", If(ch = " "c, "Space", ch.ToString)))}
                    AddHandler key.Click, AddressOf Key_Click
                    m_Keyboard.Controls.Add(key)
                Next
            Next
            ' The keyboard is shown modeless and owned by the form, so it stays above the form
            ' while the user keeps typing there.
            m_Keyboard.Show(FindForm())
        End Sub

        Private Sub Key_Click(sender As Object, e As EventArgs)
            ' Each key's Tag holds its character, set when the key was created.
            Dim ch As Char = CType(CType(sender, Button).Tag, Char)
            If ch = ChrW(27) Then
                m_Keyboard.Close()
                Return
            End If
            ' Keys do nothing unless the target is a text box.
            Dim box = TryCast(Target(), TextBoxBase)
            If box Is Nothing Then Return
            If ch = ChrW(8) Then
                ' With no selection, Backspace first selects the character before the caret and
                ' then clears it: "AB" with the caret at 2 becomes "A". A selection is deleted as
                ' it is, and at position 0 nothing changes.
                If box.SelectionLength = 0 AndAlso box.SelectionStart > 0 Then box.Select(box.SelectionStart - 1, 1)
                box.SelectedText = ""
            Else
                ' Replacing the selection with the character inserts it at the caret when nothing
                ' is selected.
                box.SelectedText = ch.ToString
            End If
        End Sub

    End Class

End Namespace
