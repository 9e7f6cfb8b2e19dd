' Defines the contract for cover-art providers: GetAlbumArt takes an AlbumInfo and returns one,
' and GetProvider names the source.
Imports System.Drawing

Public Interface ICoverArt

    Structure AlbumInfo
        Dim img As Image
        Dim Album As String
        Dim Artist As String
        Dim ID As String ''Track path
        Dim Title As String
    End Structure

    Function GetAlbumArt(_AI As AlbumInfo) As AlbumInfo
    Function GetProvider() As String
    Sub About()
End Interface
