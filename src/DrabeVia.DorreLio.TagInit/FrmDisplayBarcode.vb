Imports ZXing

''' <summary>Shows a text as a Code 128 barcode, with the text under it.</summary>
Public Class FrmDisplayBarcode
    Inherits Form

    Friend WithEvents picBarcode As PictureBox
    Friend WithEvents lblText As Label
    Friend WithEvents btnClose As Button

    ''' <summary>
    ''' Builds the dialog in code; the text is shown both as the label and as the barcode's content.
    ''' </summary>
    Public Sub New(text As String)
        Me.Text = "Station Barcode"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(520, 300)
        Font = New Font("Arial", 16.0!)
        picBarcode = New PictureBox With {.Name = "picBarcode", .Location = New Point(20, 20), .Size = New Size(480, 140), .SizeMode = PictureBoxSizeMode.CenterImage}
        lblText = New Label With {.Name = "lblText", .Text = text, .Location = New Point(20, 170), .Size = New Size(480, 40), .TextAlign = ContentAlignment.MiddleCenter}
        btnClose = New Button With {.Name = "btnClose", .Text = "Close", .DialogResult = DialogResult.OK, .Location = New Point(200, 225), .Size = New Size(120, 55)}
        Controls.AddRange(New Control() {picBarcode, lblText, btnClose})
        ' Close is both the accept and the cancel button, so Enter and Esc each close the dialog
        ' with OK.
        AcceptButton = btnClose
        CancelButton = btnClose
        ' With Nothing or empty text no barcode is drawn and the picture stays blank.
        If Not String.IsNullOrEmpty(text) Then
            ' PureBarcode leaves out the printed text because the label shows it. The 460x130
            ' image fits inside the 480x140 picture box, which centers it.
            Dim writer As New BarcodeWriter With {.Format = BarcodeFormat.CODE_128,
                .Options = New Common.EncodingOptions With {.Width = 460, .Height = 130, .PureBarcode = True, .Margin = 10}}
            picBarcode.Image = writer.Write(text)
        End If
    End Sub
End Class
