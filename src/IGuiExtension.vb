' Defines the contract for interface extensions that describe themselves through InterfaceInfo and
' start through RunInterface.
Imports System.Drawing
Public Interface IGuiExtension
    Structure InterfaceInfo
        Dim img As Image
        Dim LanguageSupport As Boolean
        Dim LanguageFile As String
        Dim RunMoreThenOnce As Boolean
        Dim MainForm As String
        Dim Author As String
        Dim Version As String
        Dim InfoString As String
    End Structure
    ''' <summary>
    ''' Declared as Object, so a caller must cast the result to read its fields.
    ''' </summary>
    Function GetInterfaceInfo() As Object
    Sub RunInterface()
End Interface
