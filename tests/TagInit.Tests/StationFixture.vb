Imports System.Threading
Imports DrabeVia.DorreLio.TagInit
Imports RenleTro.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' TagInit's main form as the program runs it: on a UI thread of its own, with the Core
''' stand-in, the device stand-ins driven through a device file of the test's, and fresh settings.
''' </summary>
Public Class StationFixture
    Inherits CoreServerFixture
    Implements IDisposable

    Public Const BlankTag As String = "E2003412000000000000BEEF"

    Private Shared s_Marshal As Control
    Private ReadOnly m_Scans As New List(Of String)

    Public ReadOnly DeviceFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test-devices.txt")
    Public ReadOnly Form As frmMain
    ''' <summary>The station name the main window showed when it reached Ready.</summary>
    Public ReadOnly StartStationName As String

    Public Sub New()
        Devices(BlankTag)
        Environment.SetEnvironmentVariable("TAGINIT_DEVICES", DeviceFile)
        If s_Marshal Is Nothing Then
            File.Delete(TagInitConfiguration.FileName)
            App.Configuration.MessageTimeOut_Seconds = 2
            Dim ready As New ManualResetEvent(False)
            Dim ui As New Thread(Sub()
                                     s_Marshal = New Control
                                     s_Marshal.CreateControl()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
            ui.IsBackground = True
            ui.SetApartmentState(ApartmentState.STA)
            ui.Start()
            ready.WaitOne()
        End If
        Form = [Call](Function()
                          Dim f As New frmMain
                          f.Show()
                          Return f
                      End Function)
        Assert.True(WaitFor(Function() [Call](Function() Form.lblMessage.Text = "Ready to Read/Write RFID Tags"), 20000), "TagInit did not reach Ready")
        StartStationName = [Call](Function() Form.lblStationName.Text)
    End Sub

    ''' <summary>Runs the function on the UI thread and returns its result.</summary>
    Public Shared Function [Call](Of T)(f As Func(Of T)) As T
        Return CType(s_Marshal.Invoke(f), T)
    End Function

    ''' <summary>
    ''' Starts a user's action on the UI thread without waiting (it may open a modal box). As a
    ''' user's would, it comes a moment after the screen changed: frmMain pumps messages inside
    ''' its mode changes, and an action taken in that instant would run nested in one.
    ''' </summary>
    Public Shared Sub Post(a As Action)
        Thread.Sleep(300)
        s_Marshal.BeginInvoke(a)
    End Sub

    ''' <summary>Waits for an open form of the type (and text), or Nothing.</summary>
    Public Shared Function OpenForm(Of T As Form)(Optional milliseconds As Integer = 10000) As T
        Dim found As T = Nothing
        WaitFor(Function()
                    found = [Call](Function() Application.OpenForms.OfType(Of T).FirstOrDefault)
                    Return found IsNot Nothing
                End Function, milliseconds)
        Return found
    End Function

    ''' <summary>Waits for a BigMessageBox, answers it with the button and returns its text.</summary>
    Public Shared Function AnswerMessageBox(Optional answer As DialogResult = DialogResult.OK) As String
        Dim box = OpenForm(Of BigMessageBoxForm)()
        If box Is Nothing Then Return Nothing
        Dim text = [Call](Function() box.Controls("lblText").Text)
        Post(Sub() box.DialogResult = answer)
        WaitFor(Function() [Call](Function() Not box.Visible))
        Return text
    End Function

    ''' <summary>Closes every form a failed test left open but the main forms.</summary>
    Public Shared Sub CloseDialogs()
        For Each f In [Call](Function() Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x IsNot frmMain).ToList)
            Post(Sub() f.Close())
        Next
        WaitFor(Function() [Call](Function() Application.OpenForms.Cast(Of Form).All(Function(x) TypeOf x Is frmMain)), 5000)
    End Sub

    Public Function Message() As String
        Return [Call](Function() Form.lblMessage.Text)
    End Function

    Public Function WaitForMessage(text As String, Optional milliseconds As Integer = 15000) As Boolean
        Return WaitFor(Function() Message() = text, milliseconds)
    End Function

    ''' <summary>Writes the device file: the reader (unless left out), scanner, tags in the field and scans so far.</summary>
    Public Sub Devices(ParamArray tags As String())
        WriteDevices(True, tags)
    End Sub

    Public Sub WriteDevices(reader As Boolean, tags As String())
        Dim lines As New List(Of String) From {"ftdi|0403A629|TMR-0001", "scanner|1|DS4308-SIM|ZB-0001"}
        If reader Then lines.Add("reader|TMR-0001|COM3|TM-ACT-0001")
        lines.AddRange(tags.Select(Function(t) "tag|" & t))
        lines.AddRange(m_Scans.Select(Function(s) "scan|" & s))
        Save(lines)
    End Sub

    ''' <summary>Swaps the whole file in at once, as the stand-in itself does.</summary>
    Private Sub Save(lines As IEnumerable(Of String))
        File.WriteAllLines(DeviceFile & ".new", lines)
        If File.Exists(DeviceFile) Then File.Replace(DeviceFile & ".new", DeviceFile, Nothing) Else File.Move(DeviceFile & ".new", DeviceFile)
    End Sub

    Public Sub Scan(text As String)
        m_Scans.Add(text)
        Save(File.ReadAllLines(DeviceFile).Concat({"scan|" & text}))
    End Sub

    Public Function TagsInField() As String()
        Return File.ReadAllLines(DeviceFile).Where(Function(l) l.StartsWith("tag|")).Select(Function(l) l.Substring(4)).ToArray
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Post(Sub() Form.Close())
        WaitFor(Function() [Call](Function() Form.IsDisposed), 20000)
    End Sub
End Class
