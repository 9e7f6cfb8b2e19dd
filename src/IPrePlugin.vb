''' <summary>
''' Declares the same members as IPlugin: source and destination paths, a Boolean processFile, and
''' suffix and format descriptions.
''' </summary>
Public Interface IPrePlugin
    Sub Initialize(Host As IHost)
    ReadOnly Property Name() As String
    Property strSourceFile() As String
    Property strDestinationFile() As String
    Function processFile() As Boolean
    Sub About()
    Sub ShowConfig()
    Function GetSuffix() As String
    Function GetFormatLong() As String
    Function TypeOfAddIn() As String
End Interface
