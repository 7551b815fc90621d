' Shows the station settings held in App.Configuration in a tabbed dialog, lets the operator
' change them and writes them back when OK is pressed. Each menu button in tlpMenu is paired with
' a tab page by name, so "btnGeneral" goes with "tabGeneral". In view-only mode every tab page is
' disabled, and validation and saving are skipped, so OK just closes the dialog. A password change
' is written to the configuration straight away and does not wait for OK or Cancel.
Imports RenleTro
Imports DrabeVia.DorreLio.TagStructure

Public Class frmOptions

    ''' <summary>
    ''' The tab last shown by showChildTabByControl, which uses it to skip showing the same tab
    ''' again.
    ''' </summary>
    Private _PrevSelectedTab As TabPage = Nothing
    Private mValidator As Windows.Forms.FormValidator
    ''' <summary>
    ''' When True, IsDataValid and Save return True without reading or writing any setting.
    ''' </summary>
    Private FOnlyViewing As Boolean = False

    ''' <summary>
    ''' Leave ViewOnly = False if you want to be able to change the Configuraton (only Safety Supervisors can have ViewOnly = False
    ''' </summary>
    Public Sub New(ByVal ViewOnly As Boolean)
        InitializeComponent()
        ' Set the value of ViewOnly. Note: *MUST* call this AFTER InitializeComponent, not before.
        FOnlyViewing = ViewOnly
    End Sub

    ''' <summary>
    ''' The validator must exist before populateForm runs, because populateForm registers fields
    ''' with it. lblVersion.Tag must hold a format string, and the application version fills its
    ''' placeholder.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        'App ver number
        lblVersion.Text = String.Format(lblVersion.Tag.ToString, My.Application.Info.Version.ToString)
        'disable tabs and buttons if ViewOnly
        For Each T As TabPage In tbcPanels.TabPages
            T.Enabled = Not FOnlyViewing
        Next
        ' The reset makes sure the default tab is applied. selectMenuButtonForTabControl already
        ' shows that tab, so the next call finds it equal to _PrevSelectedTab and does nothing.
        _PrevSelectedTab = Nothing
        selectMenuButtonForTabControl(btnGeneral) 'Set the default tab
        showChildTabByButton(btnGeneral)

        mValidator = New Windows.Forms.FormValidator()
        AddHandler mValidator.MovingFocusToControl, AddressOf mValidator_MovingFocusToControl

        populateForm()
    End Sub

    ''' <summary>
    ''' The current entry is hashed as HMAC-SHA256 in Base64 and compared with the stored
    ''' InstalledResourceCode. The new entry is hashed the same way and written at once with Write.
    ''' </summary>
    Private Sub btnSetNewPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles btnSetNewPassword.Click
        'confirm current password
        If Utility.Security.EncryptStringHMACSHA256AsBase64(txtCurrentPassword.Text, "<HMAC_KEY>") = App.Configuration.InstalledResourceCode Then
            'confirm new password
            If txtNewPassword1.Text = txtNewPassword2.Text Then
                'safe to assume operator still has access
                App.Configuration.InstalledResourceCode = Utility.Security.EncryptStringHMACSHA256AsBase64(txtNewPassword1.Text, "<HMAC_KEY>")
                ' If Write fails, the in-memory configuration still holds the new hash, and the
                ' three boxes are cleared anyway.
                If Not App.Configuration.Write() Then Windows.Forms.BigMessageBox.Show("Unable to save the new password.", "Security", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCurrentPassword.Text = Nothing
                txtNewPassword1.Text = Nothing
                txtNewPassword2.Text = Nothing
            Else
                Windows.Forms.BigMessageBox.Show("New passwords do not match." & vbCrLf &
                                       "Please try again.", "Security", MessageBoxButtons.OK,
                                       MessageBoxIcon.Exclamation)
            End If
        Else
            Windows.Forms.BigMessageBox.Show("Current password is incorrect.", "Security",
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' AndAlso skips Save when validation fails. If either call returns False, DialogResult stays
    ''' unset and the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnOK.Click
        If IsDataValid() AndAlso Save() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Shows the tab that holds the control being focused, but only when that control's direct
    ''' parent is a TabPage; otherwise TryCast gives Nothing and nothing changes.
    ''' </summary>
    Public Sub mValidator_MovingFocusToControl(ByVal Ctrl As System.Windows.Forms.Control)
        showChildTabByControl(TryCast(Ctrl.Parent, TabPage), Nothing)
    End Sub
    ''' <summary>
    ''' Of the three text boxes registered with the validator, IsDataValid checks only
    ''' txtStationName and txtCoreEndPointName.
    ''' </summary>
    Private Sub populateForm()
        ' View-only mode fills the fields too. IsDataValid never consults the validator there.
        mValidator.AddNotBlank(txtStationName, App.Configuration.StationName)
        ' NumericUpDown.Value throws when the stored value falls outside the control's Minimum to
        ' Maximum range, which would stop OnLoad.
        nudMsgTimeOut.Value = App.Configuration.MessageTimeOut_Seconds
        nudRFIDScanTime.Value = App.Configuration.RFIDReadTime

        mValidator.AddNotBlank(txtCoreEndPointName, App.Configuration.CoreEndPointName)
        mValidator.AddNotBlank(txtSerNbr, App.Configuration.RFIDReaderSerialNbr)

        txtCOMPort.Text = App.Configuration.RFIDCOMPort
        cbEnableVerboseLogging.Checked = App.Configuration.VerboseLoggingEnabled

        txtSerNbr.Text = App.Configuration.RFIDReaderSerialNbr

        nudStation.Value = App.Configuration.StationValue
        nudPwr.Value = App.Configuration.RFIDPwr
        nudSens.Value = App.Configuration.RFIDSens
    End Sub

    ''' <summary>
    ''' Returns at the first failure after switching to the tab that holds the bad field. Setting
    ''' SelectedTab directly updates neither _PrevSelectedTab, lblOptionName nor the menu button
    ''' highlight.
    ''' </summary>
    Private Function IsDataValid() As Boolean
        If FOnlyViewing Then Return True

        If Not mValidator.IsControlValid(txtStationName) Then
            Windows.Forms.BigMessageBox.Show("Please enter a name for this station.", "Station Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'click into/show correct tab and put focus where required
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtStationName.Select()
            Return False
        End If

        If Not mValidator.IsControlValid(txtCoreEndPointName) Then
            Windows.Forms.BigMessageBox.Show("Please enter the Core End Point Name.", "Station Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'click into/show correct tab and put focus where required
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabComponets")
            txtCoreEndPointName.Select()
            Return False
        End If

        Return True
    End Function
    ''' <summary>False, after showing why, when the settings could not be saved.</summary>
    Private Function Save() As Boolean
        If FOnlyViewing Then Return True

        ' Each setting is copied into App.Configuration before Write. If an exception is raised
        ' partway, the settings already copied stay changed in memory.
        Try
            App.Configuration.StationName = txtStationName.Text
            ' CInt rounds a Decimal half to even, so 2.5 becomes 2 and 3.5 becomes 4.
            App.Configuration.MessageTimeOut_Seconds = CInt(nudMsgTimeOut.Value)
            App.Configuration.RFIDReadTime = nudRFIDScanTime.Value

            App.Configuration.CoreEndPointName = txtCoreEndPointName.Text

            App.Configuration.VerboseLoggingEnabled = cbEnableVerboseLogging.Checked

            App.Configuration.StationValue = nudStation.Value
            App.Configuration.RFIDReaderSerialNbr = txtSerNbr.Text
            App.Configuration.RFIDCOMPort = txtCOMPort.Text

            App.Configuration.RFIDPwr = nudPwr.Value
            App.Configuration.RFIDSens = nudSens.Value

            ' Write reports a file it cannot write by returning False.
            If Not App.Configuration.Write() Then Throw New IO.IOException("The settings file " & TagInitConfiguration.FileName & " could not be written.")
        Catch ex As Exception
            ' Catches any failure of a setter or of Write, logs it, shows it, and reports False to
            ' btnOK_Click.
            Logger.AppLogger.LogMsg(Logger.LogLevel.Error, "Unable to save configuration changes.", ex.Message & vbCrLf & ex.ToString)
            Windows.Forms.BigMessageBox.Show("Unable to save configuration changes." & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes the three-character prefix from the button name, so "btnSecurity" becomes
    ''' "Security", and searches anywhere under tbcPanels for "tabSecurity".
    ''' </summary>
    Private Sub showChildTabByButton(ByVal btn As Button)
        If btn IsNot Nothing Then
            showChildTabByControl(TryCast(Findcontrol(tbcPanels, "tab" & btn.Name.Substring(3)), TabPage), btn)
        End If
    End Sub

    Private Sub showChildTabByControl(ByVal tbPage As TabPage, ByVal btnMenu As Button)
        If tbPage IsNot Nothing AndAlso Not tbPage.Equals(_PrevSelectedTab) Then
            tbcPanels.SelectedTab = tbPage
            _PrevSelectedTab = tbPage

            ' When the call came from the validator, no button was passed, so the button name is
            ' rebuilt from the tab name ("tabComponets" gives "btnComponets").
            If btnMenu Is Nothing Then btnMenu = FindMenuButton(tlpMenu, GetButtonControlNameFromTab(tbPage))
            If btnMenu IsNot Nothing Then
                lblOptionName.Text = btnMenu.Text & " Options"
            Else
                lblOptionName.Text = "Options"
            End If
        End If
    End Sub

    Private Function FindMenuButton(ByVal ctrlHost As TableLayoutPanel, ByVal name As String) As Button
        If ctrlHost Is Nothing Then Return Nothing
        Return TryCast(Findcontrol(ctrlHost, name), Button)
    End Function

    ''' <summary>
    ''' Checks the direct children first, then searches each child's subtree in turn. Returns the
    ''' first control whose name matches, or Nothing.
    ''' </summary>
    Private Function Findcontrol(ByVal ctrlHost As Control, ByVal name As String) As Control
        For Each ctrl As Control In ctrlHost.Controls
            If ctrl.Name = name Then Return ctrl
        Next

        For Each ctrl As Control In ctrlHost.Controls
            Dim c As Control = Findcontrol(ctrl, name)
            If c IsNot Nothing Then Return c
        Next
        Return Nothing
    End Function

    Private Function GetButtonControlNameFromTab(ByVal tbPage As TabPage) As String
        Return "btn" & tbPage.Name.Substring(3)
    End Function

    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnGeneral.Click, btnComponets.Click, btnSecurity.Click
        Dim btn As Button = TryCast(sender, Button)
        selectMenuButtonForTabControl(btn)
    End Sub

    Private Sub selectMenuButtonForTabControl(ByVal selectMenuBtn As Button)

        ' The loop variable is typed Button, so every control in tlpMenu must be a Button or the
        ' cast fails at run time.
        For Each b As Button In tlpMenu.Controls
            b.BackColor = SystemColors.Control
        Next
        If selectMenuBtn IsNot Nothing Then
            ' Only this path recolours the menu; tab changes made by the validator or by
            ' IsDataValid leave the highlight where it was.
            selectMenuBtn.BackColor = Color.LightGreen
            showChildTabByButton(selectMenuBtn)
        End If
    End Sub

    Private Shared Function RemoveSeconds(ByVal valueToRound As TimeSpan) As TimeSpan
        Return New TimeSpan(valueToRound.Hours, valueToRound.Minutes, 0)
    End Function

    Private Sub txtSQLConnectionString_GotFocus(sender As Object, e As EventArgs) _
        Handles txtSQLConnectionString.GotFocus, _
                txtCurrentPassword.GotFocus, _
                txtNewPassword1.GotFocus, _
                txtNewPassword2.GotFocus, _
                txtCoreEndPointName.GotFocus

    End Sub

    Private Sub oskbOptions_Load(sender As Object, e As EventArgs) _
        Handles oskbOptions.Load

        ' Places the on-screen keyboard directly below the form, lined up with its left edge.
        oskbOptions.PositionKeyboard(Me.Left, Me.Top + Me.Height)
    End Sub

    Private Sub cbEnableVerboseLogging_CheckedChanged(sender As Object, e As EventArgs) _
        Handles cbEnableVerboseLogging.CheckedChanged

        ' ImageIndex 0 shows the checked state and ImageIndex 1 the unchecked state.
        If cbEnableVerboseLogging.Checked Then
            cbEnableVerboseLogging.ImageIndex = 0
        Else
            cbEnableVerboseLogging.ImageIndex = 1
        End If
    End Sub
End Class
