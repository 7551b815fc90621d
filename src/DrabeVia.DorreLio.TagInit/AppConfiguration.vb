Imports System.IO
Imports Westwind.Utilities.Configuration

''' <summary>
''' The station's settings, kept in an XML file beside the program; Write saves them. Reading
''' copies every field of the class, so it holds no constants.
''' </summary>
Public Class TagInitConfiguration
    Inherits AppConfiguration

    ''' <summary>
    ''' These initializers are the values a new configuration starts with; Initialize then fills
    ''' them from the XML file named by FileName.
    ''' </summary>
    Public Property StationName As String = "Station 1"
    Public Property MessageTimeOut_Seconds As Integer = 7
    Public Property VerboseLoggingEnabled As Boolean = False
    Public Property SkipRFID_StartUp As Boolean = False
    Public Property RFIDReaderSerialNbr As String = ""
    Public Property RFIDCOMPort As String = "COM3"
    Public Property RFIDPwr As Decimal = 27D
    Public Property RFIDReadTime As Decimal = 2D
    Public Property RFIDSens As Integer = -50
    Public Property StationValue As Integer = 1
    Public Property CoreEndPointName As String = "CoreTcp"
    ''' <summary>
    ''' The default holds a Base64 HMAC-SHA256 of DefaultPassword, made by
    ''' Security.EncryptStringHMACSHA256AsBase64, and not the password itself.
    ''' </summary>
    Public Property InstalledResourceCode As String = RenleTro.Utility.Security.EncryptStringHMACSHA256AsBase64(App.DefaultPassword, "<HMAC_KEY>")

    ''' <summary>
    ''' The path is built from the program's base directory, not the working directory, so the same
    ''' file is used however the program is started.
    ''' </summary>
    Public Shared ReadOnly Property FileName As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TagInit.config.xml")
        End Get
    End Property

    ''' <summary>
    ''' Binds the configuration to the XML file at FileName, so Initialize reads that file and Write
    ''' saves to it.
    ''' </summary>
    Protected Overrides Function OnCreateDefaultProvider(sectionName As String, configData As Object) As IConfigurationProvider
        Return New XmlFileConfigurationProvider(Of TagInitConfiguration) With {.XmlConfigurationFile = FileName}
    End Function
End Class

''' <summary>
''' Holds the Options default password and one shared configuration for the whole program.
''' </summary>
Public Class App
    ''' <summary>The Options password of a new installation.</summary>
    Public Const DefaultPassword As String = "admin"

    Private Shared s_Configuration As TagInitConfiguration

    Public Shared ReadOnly Property Configuration As TagInitConfiguration
        Get
            ' The first access creates and initializes the configuration; every later access
            ' returns that same instance.
            If s_Configuration Is Nothing Then
                Dim config As New TagInitConfiguration
                config.Initialize()
                s_Configuration = config
            End If
            Return s_Configuration
        End Get
    End Property
End Class
