' Defines the contract for lyrics providers, which take a LyricsInfo through GetAlbumArt, return
' one, and name themselves through GetProvider.
Imports System.Drawing
Public Interface ILyrics


    Structure LyricsInfo

        Dim img As Image
        Dim Lyrics As String
        Dim Artist As String
        Dim Album As String
        Dim Title As String
        Dim ID As String
        Dim SongWriter As String
    End Structure

    Function GetAlbumArt(_LI As LyricsInfo) As LyricsInfo
    Function GetProvider() As String
    Sub About()
End Interface
