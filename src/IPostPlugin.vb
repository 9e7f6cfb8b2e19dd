''' <summary>
''' Declares the members of IPlugin plus settable artist, album, title, track and year properties,
''' all held as strings, including track and year.
''' </summary>
Public Interface IPostPlugin
    Sub Initialize(Host As IHost)
    ReadOnly Property Name() As String
    Property strSourceFile() As String
    Property strDestinationFile() As String


    Property _Artist() As String
    Property _Album() As String
    Property _Title() As String
    Property _Track() As String
    Property _Year() As String

    Function processFile() As Boolean
    Sub About()
    Sub ShowConfig()
    Function GetSuffix() As String
    Function GetFormatLong() As String
    Function TypeOfAddIn() As String
End Interface
