''' <summary>
''' Defines the contract for file-processing plug-ins, which are given a host plus source and
''' destination paths and return a Boolean from processFile.
''' </summary>
Public Interface IPlugin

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
