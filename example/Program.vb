' A host's part in short: it creates one add-in, hands itself to it and has it copy SOURCE to DEST.

Public Class ConsoleHost
    Implements IHost

    ''' <summary>
    ''' Each message goes to its own console line, so whatever the add-in reports appears in the
    ''' order it reports it.
    ''' </summary>
    Public Sub ShowFeedback(strFeedback As String) Implements IHost.ShowFeedback
        Console.WriteLine(strFeedback)
    End Sub
End Class

Public Class CopyPlugin
    Implements IPlugin
    ''' <summary>
    ''' Initialize sets this field, and processFile calls through it on both of its paths, so
    ''' Initialize must run before processFile.
    ''' </summary>
    Private _host As IHost

    Public Sub Initialize(Host As IHost) Implements IPlugin.Initialize
        _host = Host
    End Sub
    Public ReadOnly Property Name As String = "Copy" Implements IPlugin.Name
    Public Property strSourceFile As String Implements IPlugin.strSourceFile
    Public Property strDestinationFile As String Implements IPlugin.strDestinationFile
    ''' <summary>
    ''' A missing source is reported and gives False without touching the destination; otherwise the
    ''' file is copied, reported and True returned, while exceptions from File.Copy go to the
    ''' caller.
    ''' </summary>
    Public Function processFile() As Boolean Implements IPlugin.processFile
        If Not IO.File.Exists(strSourceFile) Then
            _host.ShowFeedback("Source file not found: " & strSourceFile)
            Return False
        End If
        ' With overwrite True an existing DEST is replaced; with False, File.Copy would throw
        ' IOException when DEST already exists.
        IO.File.Copy(strSourceFile, strDestinationFile, True)
        _host.ShowFeedback("Copied " & strSourceFile & " to " & strDestinationFile)
        Return True
    End Function
    Public Sub About() Implements IPlugin.About
    End Sub
    Public Sub ShowConfig() Implements IPlugin.ShowConfig
    End Sub
    Public Function GetSuffix() As String Implements IPlugin.GetSuffix
        Return ".copy"
    End Function
    Public Function GetFormatLong() As String Implements IPlugin.GetFormatLong
        Return "Plain copy of a file"
    End Function
    Public Function TypeOfAddIn() As String Implements IPlugin.TypeOfAddIn
        Return "Plugin"
    End Function
End Class

Module Program
    Function Main(args As String()) As Integer
        Dim plugin As IPlugin = New CopyPlugin()
        plugin.Initialize(New ConsoleHost())
        ' With fewer than two arguments, args(0) or args(1) throws IndexOutOfRangeException before
        ' any copy starts.
        plugin.strSourceFile = args(0)
        plugin.strDestinationFile = args(1)
        Dim result = plugin.processFile()
        ' A copy that succeeds prints "Copy (Plain copy of a file): True".
        Console.WriteLine(plugin.Name & " (" & plugin.GetFormatLong() & "): " & result)
        ' The exit code is 0 after a copy and 1 when the source was missing.
        Return If(result, 0, 1)
    End Function
End Module
