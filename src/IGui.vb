' Defines the contract for GUI plug-ins: each is initialized with a host, lists its controls as
' Controls records and hands out Windows Forms controls and settings panels.
Imports System.Drawing
Imports System.Windows.Forms


Public Interface IGui

    Enum guiType
        Windows
        Process
        Modal
        Extra
        Unknown
    End Enum
    Enum winType
        Full
        Extra
        Docked
    End Enum
    ''' <summary>
    ''' Describes one control a plug-in offers; _type uses guiType, while _windowmode is held as a
    ''' string.
    ''' </summary>
    Structure Controls
        Dim _name As String
        Dim _guid As String
        Dim _type As guiType
        Dim _windowmode As String
        Dim _id As String
        Dim _desc As String
    End Structure

    Sub Initialize(Host As IHost)
    Function getControls() As List(Of Controls)
    Function getControl() As Control
    Sub DestroyControl(ByVal id As String)
    ReadOnly Property Name() As String
    Sub About()
    Sub ShowConfig()
    Function GetImage() As Image
    Function GetSettings() As Control

End Interface
