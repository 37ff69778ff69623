''' <summary>
''' Holds application-wide state that other modules read and write: settings paths, the current
''' project, the data folder, the chosen time display style and registration fields.
''' </summary>
Module modGlobals
    Public TAMSettingsFolder As String
    Public SETTINGS_FILE As String

    'Global Variables
    Public cProject As New clsProject

    'Form Settings
    Public DATAPATH As String

    'Global settigns.
    Public TimeFormats() As String = {"0d 0h 0m 0s", "00h 0m 0s", "00h 0m", "00:00"}
    Public TimeFormat As Integer

    Public RegName As String = ""
    Public RegSerial As String = ""
    Public Registered As Boolean = False

End Module
