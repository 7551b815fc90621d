''' <summary>Asks for the Options password.</summary>
Public Class frmEnterPassword
    Inherits Form

    Friend WithEvents txtPassword As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>
    ''' Builds the dialog in code; Enter acts as OK and Esc as Cancel.
    ''' </summary>
    Public Sub New()
        Text = "Enter Password"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(420, 170)
        Font = New Font("Segoe UI", 14.25!)
        Dim lbl As New Label With {.Text = "Password:", .Location = New Point(16, 28), .AutoSize = True}
        ' UseSystemPasswordChar hides the typed characters.
        txtPassword = New TextBox With {.Name = "txtPassword", .UseSystemPasswordChar = True, .Location = New Point(130, 24), .Size = New Size(270, 33)}
        ' The buttons' DialogResult values are what ShowDialog returns when they are clicked.
        btnOK = New Button With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(180, 90), .Size = New Size(100, 50)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(300, 90), .Size = New Size(100, 50)}
        Controls.AddRange(New Control() {lbl, txtPassword, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Read after ShowDialog returns OK; it is the box's text exactly as typed, spaces included.
    ''' </summary>
    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property
End Class
