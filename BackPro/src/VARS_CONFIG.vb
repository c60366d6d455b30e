Module VARS_CONFIG
    ''' <summary>Set by frmMain.New: True when the culture is ko-KR.</summary>
    Public VAR_KOREA_TF As Boolean = False
    ''' <summary>The code handed to the updater.</summary>
    Public VAR_PROGRAM_CODE As String = "BackPro"
End Module
