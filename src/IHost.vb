''' <summary>
''' Defines the one callback a plug-in gets from its host: passing feedback text.
''' </summary>
Public Interface IHost
    Sub ShowFeedback(strFeedback As String)
End Interface
