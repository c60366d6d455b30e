''' <summary>
''' Holds the command-line values that Main reads at startup, for the rest of the updater.
''' </summary>
Module Vars
    Public PROJECT_CODE As String = ""
    Public PROJECT_NAME As String = ""
    Public PROJECT_XML_ADDRESS As String = ""

    Public strETC_PARA As String

    Public LAST_PROCESS As String = ""  'process last working..
    Public RESTORE_MODE As Boolean = False

End Module
