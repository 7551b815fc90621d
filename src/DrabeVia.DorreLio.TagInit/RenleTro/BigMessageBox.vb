Namespace Global.RenleTro.Windows.Forms

    ''' <summary>A modal message box with large text and large buttons for a touch screen.</summary>
    Public NotInheritable Class BigMessageBox

        ''' <summary>
        ''' With a private constructor the class can't be created, so only its shared Show functions
        ''' are used.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Uses the first button as the default and no options.
        ''' </summary>
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return Show(text, caption, buttons, icon, MessageBoxDefaultButton.Button1, 0)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon,
                                    defaultButton As MessageBoxDefaultButton, options As MessageBoxOptions) As DialogResult
            ' ShowDialog's result is returned, and Using disposes the form once the dialog has
            ' closed.
            Using box As New BigMessageBoxForm(text, caption, buttons, icon, defaultButton)
                Return box.ShowDialog()
            End Using
        End Function

    End Class

    Public Class BigMessageBoxForm
        Inherits Form

        Public Sub New(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton)
            Me.Text = caption
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            ' TopMost keeps the box above other windows, since ShowDialog is called without an
            ' owner.
            TopMost = True
            ClientSize = New Size(560, 240)
            Font = New Font("Arial", 16.0!)

            Dim picture As New PictureBox With {.Location = New Point(16, 24), .Size = New Size(48, 48), .SizeMode = PictureBoxSizeMode.StretchImage}
            ' Hand and Stop share Error's value, Warning shares Exclamation's and Asterisk shares
            ' Information's, so they get pictures too; None leaves the picture empty.
            Select Case icon
                Case MessageBoxIcon.Error : picture.Image = SystemIcons.Error.ToBitmap
                Case MessageBoxIcon.Exclamation : picture.Image = SystemIcons.Exclamation.ToBitmap
                Case MessageBoxIcon.Question : picture.Image = SystemIcons.Question.ToBitmap
                Case MessageBoxIcon.Information : picture.Image = SystemIcons.Information.ToBitmap
            End Select
            Dim message As New Label With {.Name = "lblText", .Text = text, .Location = New Point(80, 16), .Size = New Size(464, 136), .TextAlign = ContentAlignment.MiddleLeft}
            Dim panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Bottom, .Height = 80, .Padding = New Padding(8)}
            Controls.AddRange(New Control() {picture, message, panel})

            Dim results As DialogResult()
            ' MessageBoxButtons.OK, and any value not listed, gives a single OK button.
            Select Case buttons
                Case MessageBoxButtons.OKCancel : results = {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : results = {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.YesNoCancel : results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.RetryCancel : results = {DialogResult.Retry, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case Else : results = {DialogResult.OK}
            End Select
            Dim made As New List(Of Button)
            For Each result In results
                ' The caption is the enum name, so Retry gives a button "Retry" named "btnRetry".
                made.Add(New Button With {.Text = result.ToString, .DialogResult = result, .Size = New Size(130, 60), .Name = "btn" & result.ToString})
            Next
            ' Flow right to left, so add the last button first.
            For i = made.Count - 1 To 0 Step -1
                panel.Controls.Add(made(i))
            Next
            ' Button1, Button2 and Button3 are 0, &H100 and &H200, so dividing by &H100 gives the
            ' index 0, 1 or 2. Min clamps it to the buttons made: Button3 with YesNo gives Min(1,
            ' 2) = 1, which is No.
            Dim defaultIndex = Math.Min(made.Count - 1, CInt(defaultButton) \ &H100)
            AcceptButton = made(defaultIndex)
            ' Esc returns the last result in the list. That is Cancel for the OKCancel,
            ' YesNoCancel and RetryCancel buttons, No for YesNo, Ignore for AbortRetryIgnore and
            ' OK for OK.
            CancelButton = made(made.Count - 1)
            ' The default button also takes the focus, so it is the one pressed by Space.
            ActiveControl = made(defaultIndex)
        End Sub

    End Class

End Namespace
