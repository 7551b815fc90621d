Imports DrabeVia.DorreLio.TagInit
Imports DrabeVia.DorreLio.TagStructure

''' <summary>What an operator does at the station, run through TagInit's main form as a user does it.</summary>
Public Class StationJobTests
    Implements IClassFixture(Of StationFixture)

    Private Const Ready As String = "Ready to Read/Write RFID Tags"
    Private Const Success As String = "Success: Tag Written and Verified Successfully!"
    Private ReadOnly S As StationFixture

    ''' <summary>
    ''' Runs before every test because xUnit makes a new instance each time, while the main form is
    ''' shared. It closes dialogs a failed test left, puts a single blank tag in the field, clears
    ''' the list and waits for an empty grid and Ready.
    ''' </summary>
    Public Sub New(station As StationFixture)
        S = station
        StationFixture.CloseDialogs()
        S.Devices(StationFixture.BlankTag)
        StationFixture.Post(Sub() S.Form.btnClear.PerformClick())
        Assert.True(StationFixture.WaitFor(Function() Rows() = 0 AndAlso S.Message() = Ready))
    End Sub

    ''' <summary>
    ''' Grid reads go through StationFixture.Call because the form belongs to the UI thread.
    ''' </summary>
    Private Function Rows() As Integer
        Return StationFixture.Call(Function() S.Form.gvTags.RowCount)
    End Function

    ''' <summary>
    ''' Unwraps the grid row at the handle through its DataRowView into the typed dataset row.
    ''' </summary>
    Private Function Row(handle As Integer) As dsComponentMstr.ComponentsMstrRow
        Return StationFixture.Call(Function() CType(CType(S.Form.gvTags.GetRow(handle), Data.DataRowView).Row, dsComponentMstr.ComponentsMstrRow))
    End Function

    ''' <summary>
    ''' Types the job and clicks Get in one posted action, then waits for count rows with that job
    ''' first. The job check keeps a previous job's rows from passing.
    ''' </summary>
    Private Sub LoadJob(job As String, count As Integer)
        StationFixture.Post(Sub()
                                S.Form.txtJobNbr.Text = job
                                S.Form.btnGetComponents.PerformClick()
                            End Sub)
        Assert.True(StationFixture.WaitFor(Function() Rows() = count AndAlso Row(0).JobNbr = job), "job " & job & " not loaded")
    End Sub

    ''' <summary>
    ''' Posted rather than called, because the click may open a modal box that would hold up the UI
    ''' thread's reply.
    ''' </summary>
    Private Sub Write()
        StationFixture.Post(Sub() S.Form.btnWrite.PerformClick())
    End Sub

    <Fact>
    Public Sub StartUp_ShowsStation_ConnectsReaderAndCore_AndIsReady()
        Assert.Equal("Station 1", S.StartStationName)
        ' The asserts run inside Call so the labels are read on the UI thread; returning True only
        ' satisfies Func.
        StationFixture.Call(Function()
                                Assert.Equal("RFID Reader - Connected", S.Form.lblRFIDConnectStatus.Text)
                                Assert.Equal(Color.LimeGreen, S.Form.lblCoreStatus.BackColor)
                                Assert.Equal("Core Services - Connected", S.Form.lblCoreStatus.Text)
                                Assert.True(S.Form.btnWrite.Enabled)
                                Return True
                            End Function)
    End Sub

    <Fact>
    Public Sub JobNumber_FillsGrid_UnwrittenFirstThenByAssembly()
        LoadJob("1234-C2", 4)
        Dim loaded = Enumerable.Range(0, 4).Select(Function(i) Row(i)).ToList
        ' The three unwritten rows come first, ordered by assembly (1A, 1A, 3A), and the done 2A
        ' row goes last even though 2A sorts before 3A.
        Assert.Equal({"1A", "1A", "3A", "2A"}, loaded.Select(Function(r) r._Assembly))
        ' Component 103 already has an asset record at the Core service.
        Assert.Equal({False, False, False, True}, loaded.Select(Function(r) r.EncodingDone))
        Assert.Equal(103, loaded(3).Component)
        ' It shows as done, so writing it asks first.
        Assert.True(StationFixture.Call(Function() CBool(S.Form.gvTags.GetRowCellValue(3, "col_RowDone"))), "the row done at load is not marked")
    End Sub

    <Fact>
    Public Sub UnknownJob_ShowsNoComponentsMessage()
        StationFixture.Post(Sub()
                                S.Form.txtJobNbr.Text = "9999-Z9"
                                S.Form.btnGetComponents.PerformClick()
                            End Sub)
        ' AnswerMessageBox clicks OK and returns the box's text, and the grid stays empty.
        Assert.Equal("No components found for this job order", StationFixture.AnswerMessageBox())
        Assert.Equal(0, Rows())
    End Sub

    <Fact>
    Public Sub Scan_LoadsTheJob()
        ' Scan only adds a scan line to the device file; the job must load from that alone, with
        ' no button.
        S.Scan("5678-7")
        Assert.True(StationFixture.WaitFor(Function() Rows() = 2 AndAlso Row(0).JobNbr = "5678-7"))
    End Sub

    <Fact>
    Public Sub Write_BlankTag_IsWrittenVerifiedLoggedAndMovedLast()
        LoadJob("1234-C2", 4)
        ' Row 0 holds the first unwritten component, which is the one Write codes.
        Dim first = Row(0).Component
        Write()
        Assert.True(S.WaitForMessage(Success), S.Message())
        ' Single: the blank tag has been replaced by exactly one coded tag.
        Dim code = S.TagsInField().Single
        Dim written = DorreLio128.TryConvertTagHexToDorreLio128(code)
        ' Job 1234-C2 comes back as JobOrder 1234, JobIDStr C and JobIDInt 2.
        Assert.Equal({1234, 2, first}, {written.JobOrder, written.JobIDInt, written.Component})
        Assert.Equal("C", written.JobIDStr)
        Assert.Contains(S.Service.Observations, Function(o) o.EPCData = code AndAlso o.TagType = "DorreLio128")
        ' With four rows, handle 3 is last, and the written row must move there and be marked
        ' done.
        Assert.True(StationFixture.WaitFor(Function() Rows() = 4 AndAlso Row(3).Component = first AndAlso
            StationFixture.Call(Function() CBool(S.Form.gvTags.GetRowCellValue(3, "col_RowDone")))), "the written row is not last and done")
        ' The message goes after the configured time-out (2 s in these tests).
        Assert.True(S.WaitForMessage("", 5000))

        ' Writing the done row again asks first; No leaves the station ready.
        StationFixture.Post(Sub() S.Form.gvTags.FocusedRowHandle = 3)
        Write()
        Assert.Equal("Component Already Written, do you want re-write this Component?", StationFixture.AnswerMessageBox(DialogResult.No))
        ' After No, the station must not go on searching for a tag.
        Assert.NotEqual("Searching for Tag to Write at Location", S.Message())
    End Sub

    <Fact>
    Public Sub Write_WithNoTag_TimesOutAndReturnsToReady()
        ' With no tag lines in the device file, the reader finds nothing and the write times out.
        S.Devices()
        LoadJob("5678-7", 2)
        Write()
        Assert.True(S.WaitForMessage("did not find tag at location"))
        Assert.True(S.WaitForMessage(Ready))
    End Sub

    <Fact>
    Public Sub Write_IsRefused_WithNothingLoaded_TwoTags_OrAnAlreadyCodedTag()
        Write()
        Assert.Equal("Load a cabinet to write", StationFixture.AnswerMessageBox())

        LoadJob("5678-7", 2)
        ' With two tags in the field, the station will not pick one.
        S.Devices(StationFixture.BlankTag, "E2003412000000000000CAFE")
        Write()
        Assert.Equal("More than one Tag Detected-contact support", StationFixture.AnswerMessageBox())
        ' The refusal also stays as the main message after the box closes.
        Assert.True(S.WaitForMessage("More than one Tag Detected-contact support"))

        ' A tag that already carries a DorreLio128 code is refused and left as it was.
        Dim coded As New DorreLio128(DorreLio128.FilterValues.FilterAll, 1, 1, 1, 10D, 0, 10D, 0, 42, "", 1, 1, "A", 1)
        S.Devices(coded.GetFullData)
        Write()
        Assert.Equal("Scanning a RFID Tag that is not a DrabeVia6TagTemplate128 Tag", StationFixture.AnswerMessageBox())
        Assert.Equal({coded.GetFullData}, S.TagsInField())
    End Sub

    <Fact>
    Public Sub ReadBackMismatch_Fails_ThenReverifySucceeds()
        LoadJob("5678-7", 2)
        Write()
        ' The tag takes the code, but another code is read back (the write did not hold).
        Dim code As String = Nothing
        ' Waits until the tag no longer shows the blank code and captures what was written. On
        ' failure it reports the main message and every open form's text, to show where the flow
        ' stopped.
        Assert.True(StationFixture.WaitFor(Function()
                                               code = S.TagsInField().Single
                                               Return code <> StationFixture.BlankTag
                                           End Function, 15000), S.Message() & "|" & String.Join(";", StationFixture.Call(Function() Application.OpenForms.Cast(Of Form).Select(Function(f) f.Text & ":" & If(f.Controls("lblText") IsNot Nothing, f.Controls("lblText").Text, "")).ToArray)))
        Dim other As New DorreLio128(DorreLio128.FilterValues.FilterAll, 1, 1, 1, 10D, 0, 10D, 0, 42, "", 1, 1, "A", 1)
        ' Swapping in a different coded tag makes the read-back disagree with what was written.
        S.Devices(other.GetFullData)
        Assert.True(S.WaitForMessage("FAILED - Tag Already Written to Cabinet or Re-Write"), S.Message())
        Assert.True(StationFixture.Call(Function() S.Form.btnReVerify.Visible))
        ' The mismatched code must not be logged at the service.
        Assert.DoesNotContain(S.Service.Observations, Function(o) o.EPCData = other.GetFullData)

        ' With the written code back in the field, Re-Verify reads it again, finds a match and
        ' logs it.
        S.Devices(code)
        StationFixture.Post(Sub() S.Form.btnReVerify.PerformClick())
        Assert.True(S.WaitForMessage(Success), S.Message())
        Assert.Contains(S.Service.Observations, Function(o) o.EPCData = code)
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheList()
        LoadJob("5678-7", 2)
        StationFixture.Post(Sub() S.Form.btnClear.PerformClick())
        ' Clear also empties the job number box, not only the grid.
        Assert.True(StationFixture.WaitFor(Function() Rows() = 0 AndAlso StationFixture.Call(Function() S.Form.txtJobNbr.Text) = ""))
    End Sub

    ''' <summary>
    ''' Goes through the menu and the password form. A right password yields the options form within
    ''' 3 seconds; a wrong one yields Nothing because a message box opens instead.
    ''' </summary>
    Private Function OpenOptions(password As String) As frmOptions
        StationFixture.Post(Sub() S.Form.mnuOptions.PerformClick())
        Dim enter = StationFixture.OpenForm(Of frmEnterPassword)()
        StationFixture.Post(Sub()
                                enter.txtPassword.Text = password
                                enter.btnOK.PerformClick()
                            End Sub)
        Return StationFixture.OpenForm(Of frmOptions)(3000)
    End Function

    ''' <summary>
    ''' Clicks the button the caller picks, then waits up to 20 seconds for the options form to be
    ''' disposed; the main message explains a failure.
    ''' </summary>
    Private Sub CloseOptions(options As frmOptions, button As Func(Of frmOptions, Button))
        StationFixture.Post(Sub() button(options).PerformClick())
        Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() options.IsDisposed), 20000), S.Message())
    End Sub

    <Fact>
    Public Sub OptionsPassword_WrongIsRefused_AndAChangedOneOpensOptions()
        ' A wrong password opens no options form, only a Not Authorized box.
        Assert.Null(OpenOptions("wrong"))
        Assert.Equal("Not Authorized", StationFixture.AnswerMessageBox())

        Dim options = OpenOptions(App.DefaultPassword)
        Assert.NotNull(options)
        Try
            StationFixture.Post(Sub()
                                    options.btnSecurity.PerformClick()
                                    options.txtCurrentPassword.Text = App.DefaultPassword
                                    options.txtNewPassword1.Text = "s3cret"
                                    options.txtNewPassword2.Text = "s3cret"
                                    options.btnSetNewPassword.PerformClick()
                                End Sub)
            ' A cleared current-password box is taken as the sign that the new password was
            ' accepted.
            Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() options.txtCurrentPassword.Text) = ""))
            CloseOptions(options, Function(o) o.btnCancel)

            ' Once the password is changed, the default is refused and only the new one opens
            ' Options.
            Assert.Null(OpenOptions(App.DefaultPassword))
            Assert.Equal("Not Authorized", StationFixture.AnswerMessageBox())
            options = OpenOptions("s3cret")
            Assert.NotNull(options)
            CloseOptions(options, Function(o) o.btnCancel)
        Finally
            ' Writes back InstalledResourceCode as a freshly built configuration holds it, so the
            ' changed password does not carry into later tests on the shared station.
            App.Configuration.InstalledResourceCode = New TagInitConfiguration().InstalledResourceCode
            App.Configuration.Write()
        End Try
    End Sub

    ''' <summary>The reader control frmMain holds now.</summary>
    Private Function Reader() As RenleTro.RFID.ThingMagic.MXeControl
        ' Reads frmMain's private RFIDReaderControl field by reflection, on the UI thread.
        Return StationFixture.Call(Function() GetType(frmMain).GetField("RFIDReaderControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(S.Form))
    End Function

    <Fact>
    Public Sub Options_RefusesBlankStationName_AndSavesAChange_AndAPowerChangeRebuildsTheReader()
        Dim options = OpenOptions(App.DefaultPassword)
        ' Kept to prove later that the power change replaced this reader.
        Dim replaced = Reader()
        Try
            StationFixture.Post(Sub()
                                    ' Whitespace alone counts as blank: the box appears and the
                                    ' form stays open.
                                    options.txtStationName.Text = "  "
                                    options.btnOK.PerformClick()
                                End Sub)
            Assert.Equal("Please enter a name for this station.", StationFixture.AnswerMessageBox())
            Assert.False(StationFixture.Call(Function() options.IsDisposed))
            StationFixture.Post(Sub()
                                    options.txtStationName.Text = "Station 9"
                                    options.nudPwr.Value = 26
                                End Sub)
            CloseOptions(options, Function(o) o.btnOK)
            Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() S.Form.lblStationName.Text) = "Station 9"))
            ' The new name must also be in the saved settings file.
            Assert.Contains("<StationName>Station 9</StationName>", File.ReadAllText(TagInitConfiguration.FileName))
            ' The replaced reader's events no longer reach the form.
            Assert.NotSame(replaced, Reader())
            ' Every private delegate-typed field of the old reader must be Nothing, so no handlers
            ' remain on it.
            Assert.All(GetType(RenleTro.RFID.ThingMagic.MXeControl).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                           Where(Function(f) GetType([Delegate]).IsAssignableFrom(f.FieldType)), Sub(f) Assert.Null(f.GetValue(replaced)))
            Assert.True(S.WaitForMessage(Ready, 20000))
        Finally
            ' Restores the name and power that the other tests expect, and saves them.
            App.Configuration.StationName = "Station 1"
            App.Configuration.RFIDPwr = 27D
            App.Configuration.Write()
        End Try
    End Sub

    <Fact>
    Public Sub Options_ViewOnly_ShowsTheSettings()
        Dim options = StationFixture.Call(Function()
                                              ' True opens the form view-only, shown directly
                                              ' without the password step, and its fields must
                                              ' mirror App.Configuration.
                                              Dim o As New frmOptions(True)
                                              o.Show()
                                              Return o
                                          End Function)
        StationFixture.Call(Function()
                                Assert.Equal(App.Configuration.StationName, options.txtStationName.Text)
                                Assert.Equal(App.Configuration.RFIDPwr, options.nudPwr.Value)
                                options.Close()
                                Return True
                            End Function)
    End Sub

    <Fact>
    Public Sub SetBarcode_ShowsTheAuthenticatedStationName()
        StationFixture.Post(Sub() S.Form.mnuBarcode.PerformClick())
        Dim shown = StationFixture.OpenForm(Of FrmDisplayBarcode)()
        StationFixture.Call(Function()
                                Assert.Equal("Station 1", shown.lblText.Text)
                                Assert.NotNull(shown.picBarcode.Image)
                                Return True
                            End Function)
        ' Closed with its own button, and the test waits for disposal so no form is left over for
        ' the next test.
        StationFixture.Post(Sub() shown.btnClose.PerformClick())
        Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() shown.IsDisposed)))
    End Sub

    <Fact>
    Public Sub LostReader_IsRebuilt_AndTheLabelsFollowIt()
        ' Dropping the reader line from the device file removes the reader, and the labels must
        ' show Disconnected in red.
        S.WriteDevices(False, {StationFixture.BlankTag})
        Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() S.Form.lblRFIDConnectStatus.Text) = "RFID Reader - Disconnected"))
        Assert.Equal(Color.Red, StationFixture.Call(Function() S.Form.lblRFIDState.BackColor))
        ' Writing the reader back lets the station rebuild it and reach Connected, Idle and Ready
        ' within 20 seconds.
        S.Devices(StationFixture.BlankTag)
        Assert.True(StationFixture.WaitFor(Function() StationFixture.Call(Function() S.Form.lblRFIDConnectStatus.Text) = "RFID Reader - Connected" AndAlso
                                               StationFixture.Call(Function() S.Form.lblRFIDState.Text) = "RFID Reader - Idle", 20000))
        Assert.True(S.WaitForMessage(Ready, 20000))
    End Sub

End Class
