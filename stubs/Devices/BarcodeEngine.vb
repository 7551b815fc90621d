' Stand-in for the Zebra barcode scanner engine. The "scanner" record of the device file is the
' connected scanner; each "scan" record added while the engine is open raises one BarcodeRead
' from the engine's own thread.
Imports RenleTro.Devices

Namespace Global.RenleTro.Zebra.BarcodeEngine

    Public Class scanner
        Public Property ScannerId As Integer
        Public Property ModelNumber As String
        Public Property SerialNumber As String
    End Class

    Public Class BarcodeScanData
        Public Sub New(data As String)
            BarcodeData = data
        End Sub

        Public ReadOnly Property BarcodeData As String
    End Class

    Public Class BarcodeEngine

        Public Delegate Sub ScannerConnectionChangeDelegate(scnr As scanner, connected As Boolean)
        Public Delegate Sub BarcodeReadDelegate(scnr As scanner, scnd As BarcodeScanData)

        Public Event ScannerConnectionChange As ScannerConnectionChangeDelegate
        Public Event BarcodeRead As BarcodeReadDelegate

        Private ReadOnly m_Scanners As New List(Of scanner)
        Private m_Thread As Thread
        Private m_Stop As Boolean
        Private m_ScansSeen As Integer

        Public ReadOnly Property NumberOfConnectedScanners As Integer
            Get
                Return m_Scanners.Count
            End Get
        End Property

        Public ReadOnly Property ConnectedScanners As List(Of scanner)
            Get
                Return m_Scanners.ToList
            End Get
        End Property

        ''' <summary>Connects the described scanner; its ScannerConnectionChange comes from the engine's thread.</summary>
        Public Sub Open()
            For Each f In DeviceFile.Records("scanner")
                m_Scanners.Add(New scanner With {.ScannerId = CInt(f(1)), .ModelNumber = f(2), .SerialNumber = f(3)})
            Next
            m_ScansSeen = DeviceFile.Records("scan").Count
            m_Stop = False
            m_Thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "BarcodeEngine"}
            m_Thread.Start()
        End Sub

        Public Sub Close()
            m_Stop = True
            m_Scanners.Clear()
        End Sub

        Private Sub Run()
            Thread.Sleep(100)
            For Each s In m_Scanners.ToList
                RaiseEvent ScannerConnectionChange(s, True)
            Next
            Do While Not m_Stop
                Dim scans = DeviceFile.Records("scan")
                If scans.Count < m_ScansSeen Then m_ScansSeen = scans.Count
                Dim s = m_Scanners.FirstOrDefault
                Do While m_ScansSeen < scans.Count
                    Dim text = If(scans(m_ScansSeen).Length > 1, scans(m_ScansSeen)(1), "")
                    m_ScansSeen += 1
                    If s IsNot Nothing Then RaiseEvent BarcodeRead(s, New BarcodeScanData(text))
                Loop
                Thread.Sleep(100)
            Loop
        End Sub

    End Class

End Namespace
