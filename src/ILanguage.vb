' Defines the contract for language packs that describe themselves through lanInfo and return text
' for a resource key through GetResource.
Imports System.Drawing
Public Interface ILanguage

    Structure lanInfo
        Dim img As Image
        Dim Language As String
        Dim Code As String
        Dim nLanguage As String
        Dim Author As String
        Dim Version As String
        Dim Info As String
    End Structure
    Function GetLanguageInfo() As lanInfo
    Function GetResource(ByVal _res As String) As String

End Interface
