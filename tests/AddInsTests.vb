' Minimal add-ins, written as their authors would, driven through the interfaces as a host does.

Public Class RecordingHost
    Implements IHost
    ''' <summary>
    ''' Messages are kept in arrival order, so a test can compare the whole list against the exact
    ''' sequence it expects.
    ''' </summary>
    Public ReadOnly Feedback As New List(Of String)

    Public Sub ShowFeedback(strFeedback As String) Implements IHost.ShowFeedback
        Feedback.Add(strFeedback)
    End Sub
End Class

' An encoder that also writes the tags of what it made, so it serves as both kinds of add-in.
Public Class ConvertPlugin
    Implements IPlugin, IPostPlugin
    Private _host As IHost
    ''' <summary>
    ''' Only processFile sets this, so it stays Nothing until the add-in has run once.
    ''' </summary>
    Public Written As String

    ''' <summary>
    ''' Each member here implements the same-named member of both interfaces, so a host using either
    ''' interface works on the one shared _host and the same file and tag properties.
    ''' </summary>
    Public Sub Initialize(Host As IHost) Implements IPlugin.Initialize, IPostPlugin.Initialize
        _host = Host
    End Sub
    Public ReadOnly Property Name As String Implements IPlugin.Name, IPostPlugin.Name
    Public Property strSourceFile As String Implements IPlugin.strSourceFile, IPostPlugin.strSourceFile
    Public Property strDestinationFile As String Implements IPlugin.strDestinationFile, IPostPlugin.strDestinationFile
    Public Property _Artist As String Implements IPostPlugin._Artist
    Public Property _Album As String Implements IPostPlugin._Album
    Public Property _Title As String Implements IPostPlugin._Title
    Public Property _Track As String Implements IPostPlugin._Track
    Public Property _Year As String Implements IPostPlugin._Year
    Public Function processFile() As Boolean Implements IPlugin.processFile, IPostPlugin.processFile
        ' With the files from the plugin test this reports "in.wav -> out.mp3", the single message
        ' that test expects.
        _host.ShowFeedback(strSourceFile & " -> " & strDestinationFile)
        ' String.Join treats Nothing as an empty string, so unset tags leave empty slots: with
        ' only _Artist set the result is "Artist||||".
        Written = String.Join("|", _Artist, _Album, _Title, _Track, _Year)
        Return True
    End Function
    Public Sub About() Implements IPlugin.About, IPostPlugin.About
    End Sub
    Public Sub ShowConfig() Implements IPlugin.ShowConfig, IPostPlugin.ShowConfig
    End Sub
    Public Function GetSuffix() As String Implements IPlugin.GetSuffix, IPostPlugin.GetSuffix
        Return Nothing
    End Function
    Public Function GetFormatLong() As String Implements IPlugin.GetFormatLong, IPostPlugin.GetFormatLong
        Return Nothing
    End Function
    Public Function TypeOfAddIn() As String Implements IPlugin.TypeOfAddIn, IPostPlugin.TypeOfAddIn
        Return Nothing
    End Function
End Class

''' <summary>
''' Implements IPrePlugin alone, which lets the tests check that a pre add-in does not also count as
''' a plugin.
''' </summary>
Public Class CleanPrePlugin
    Implements IPrePlugin

    ''' <summary>
    ''' The host is ignored, so this add-in never reports feedback.
    ''' </summary>
    Public Sub Initialize(Host As IHost) Implements IPrePlugin.Initialize
    End Sub
    Public ReadOnly Property Name As String Implements IPrePlugin.Name
    Public Property strSourceFile As String Implements IPrePlugin.strSourceFile
    Public Property strDestinationFile As String Implements IPrePlugin.strDestinationFile
    Public Function processFile() As Boolean Implements IPrePlugin.processFile
        ' Success means only that a source path was assigned; an empty string still counts, and an
        ' unset path gives False.
        Return strSourceFile IsNot Nothing
    End Function
    Public Sub About() Implements IPrePlugin.About
    End Sub
    Public Sub ShowConfig() Implements IPrePlugin.ShowConfig
    End Sub
    Public Function GetSuffix() As String Implements IPrePlugin.GetSuffix
        Return Nothing
    End Function
    Public Function GetFormatLong() As String Implements IPrePlugin.GetFormatLong
        Return Nothing
    End Function
    Public Function TypeOfAddIn() As String Implements IPrePlugin.TypeOfAddIn
        Return Nothing
    End Function
End Class

' One provider serves both cover art and lyrics, as a real one may.
Public Class MusicProvider
    Implements ICoverArt, ILyrics

    ''' <summary>
    ''' Fills img with a 1x1 bitmap and returns the argument, so the caller's own structure stays
    ''' empty only if the argument arrived as a copy.
    ''' </summary>
    Public Function GetAlbumArt(_AI As ICoverArt.AlbumInfo) As ICoverArt.AlbumInfo Implements ICoverArt.GetAlbumArt
        _AI.img = New Bitmap(1, 1)
        Return _AI
    End Function
    ''' <summary>
    ''' The two GetAlbumArt methods differ only in parameter type; the tests cast the provider to
    ''' each interface to choose one.
    ''' </summary>
    Public Function GetAlbumArt(_LI As ILyrics.LyricsInfo) As ILyrics.LyricsInfo Implements ILyrics.GetAlbumArt
        ' A LyricsInfo with Title "Song" comes back with Lyrics "Words of Song".
        _LI.Lyrics = "Words of " & _LI.Title
        Return _LI
    End Function
    Public Function GetProvider() As String Implements ICoverArt.GetProvider, ILyrics.GetProvider
        Return Nothing
    End Function
    Public Sub About() Implements ICoverArt.About, ILyrics.About
    End Sub
End Class

Public Class ItalianPack
    Implements ILanguage

    Public Function GetLanguageInfo() As ILanguage.lanInfo Implements ILanguage.GetLanguageInfo
        ' Language holds the English name and nLanguage the name in the language itself.
        Return New ILanguage.lanInfo With {.Language = "Italian", .Code = "it", .nLanguage = "Italiano"}
    End Function
    Public Function GetResource(_res As String) As String Implements ILanguage.GetResource
        ' Only "btnOk" has a translation; any other resource name gives Nothing.
        Return If(_res = "btnOk", "Conferma", Nothing)
    End Function
End Class

Public Class PlayerGui
    Implements IGui, IGuiExtension

    Public Sub Initialize(Host As IHost) Implements IGui.Initialize
    End Sub
    Public Function getControls() As List(Of IGui.Controls) Implements IGui.getControls
        ' The window mode is stored as the enum's name, "Docked", so a reader has to parse it
        ' back, as the GUI test does.
        Return New List(Of IGui.Controls) From {
            New IGui.Controls With {._name = "Player", ._type = IGui.guiType.Modal, ._windowmode = IGui.winType.Docked.ToString()}}
    End Function
    Public Function getControl() As Control Implements IGui.getControl
        ' Each call builds a new Button with no parent; the host decides where it goes.
        Return New Button With {.Text = "Play"}
    End Function
    Public Sub DestroyControl(id As String) Implements IGui.DestroyControl
    End Sub
    Public ReadOnly Property Name As String Implements IGui.Name
    Public Sub About() Implements IGui.About
    End Sub
    Public Sub ShowConfig() Implements IGui.ShowConfig
    End Sub
    Public Function GetImage() As Image Implements IGui.GetImage
        Return Nothing
    End Function
    Public Function GetSettings() As Control Implements IGui.GetSettings
        Return Nothing
    End Function
    Public Function GetInterfaceInfo() As Object Implements IGuiExtension.GetInterfaceInfo
        ' The info comes back typed as Object, so a caller must DirectCast it to InterfaceInfo
        ' before reading its fields.
        Return New IGuiExtension.InterfaceInfo With {.Author = "Someone", .Version = "1.2", .RunMoreThenOnce = True}
    End Function
    Public Sub RunInterface() Implements IGuiExtension.RunInterface
    End Sub
End Class

' One class, so the tests that create forms never run at the same time.
Public Class AddInsTests

    <Fact>
    Public Sub Form1_HasTitleAndFontScaling_AndIsDisposedWhenClosed()
        Dim form As New Form1()
        Assert.Equal("Form1", form.Text)
        Assert.Equal(AutoScaleMode.Font, form.AutoScaleMode)
        form.Show()
        ' Closing a form shown without ShowDialog disposes it, which the next assertion checks.
        form.Close()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Plugin_ProcessesTheFilesItIsGiven_AndReportsThroughTheHost()
        Dim host As New RecordingHost()
        Dim plugin As IPlugin = New ConvertPlugin()
        plugin.Initialize(host)
        plugin.strSourceFile = "in.wav"
        plugin.strDestinationFile = "out.mp3"
        Assert.True(plugin.processFile())
        ' Assert.Equal compares the sequences element by element, so exactly one message must have
        ' been reported.
        Assert.Equal({"in.wav -> out.mp3"}, host.Feedback)
    End Sub

    <Fact>
    Public Sub PrePlugin_IsNoPlugin_NorTheReverse_AndRunsThroughIPrePlugin()
        Dim pre As Object = New CleanPrePlugin()
        Assert.False(TypeOf pre Is IPlugin)
        ' ConvertPlugin implements IPlugin and IPostPlugin, but not IPrePlugin.
        Assert.False(TypeOf New ConvertPlugin() Is IPrePlugin)
        ' This cast works only because CleanPrePlugin implements IPrePlugin; otherwise it would
        ' throw InvalidCastException.
        Dim addIn = DirectCast(pre, IPrePlugin)
        addIn.strSourceFile = "in.wav"
        ' True depends on the source path set just above; without it processFile returns False.
        Assert.True(addIn.processFile())
    End Sub

    <Fact>
    Public Sub PostPlugin_GetsTagFieldsAsGiven()
        Dim plugin As New ConvertPlugin()
        Dim addIn As IPostPlugin = plugin
        addIn.Initialize(New RecordingHost())
        addIn._Artist = "Artist"
        addIn._Album = "Album"
        addIn._Title = "Title"
        ' The track is a string, so the leading zero in "07" survives into the joined result.
        addIn._Track = "07"
        addIn._Year = "1999"
        Assert.True(addIn.processFile())
        ' Written belongs to ConvertPlugin, so it is read through plugin, the same instance that
        ' addIn points to.
        Assert.Equal("Artist|Album|Title|07|1999", plugin.Written)
    End Sub

    <Fact>
    Public Sub CoverArtAndLyrics_ReturnAFilledCopy_AndLeaveTheCallersOwn()
        Dim provider As New MusicProvider()
        Dim album As New ICoverArt.AlbumInfo With {.Album = "Album"}
        Dim art = DirectCast(provider, ICoverArt).GetAlbumArt(album)
        Assert.NotNull(art.img)
        Assert.Equal("Album", art.Album)
        ' The caller's album still has no image, which shows the provider filled a copy rather
        ' than this variable.
        Assert.Null(album.img)

        Dim song As New ILyrics.LyricsInfo With {.Title = "Song"}
        Dim lyrics = DirectCast(provider, ILyrics).GetAlbumArt(song)
        Assert.Equal("Words of Song", lyrics.Lyrics)
        ' As with cover art, the caller's song keeps Lyrics Nothing.
        Assert.Null(song.Lyrics)
    End Sub

    <Fact>
    Public Sub Language_GivesTextByResourceName_AndItsDetails()
        Dim pack As ILanguage = New ItalianPack()
        Assert.Equal("Conferma", pack.GetResource("btnOk"))
        Dim info = pack.GetLanguageInfo()
        Assert.Equal("it", info.Code)
        Assert.Equal("Italiano", info.nLanguage)
    End Sub

    <Fact>
    Public Sub Gui_OffersEntriesWithParsableWindowMode_AndAControlTheHostPlaces()
        Dim gui As IGui = New PlayerGui()
        ' Single throws unless the list has exactly one entry.
        Dim entry = gui.getControls().Single()
        Assert.Equal(IGui.guiType.Modal, entry._type)
        ' Enum.Parse turns "Docked" back into the enum value; Assert.Equal then compares the boxed
        ' values.
        Assert.Equal(IGui.winType.Docked, [Enum].Parse(GetType(IGui.winType), entry._windowmode))
        ' Using disposes the form when the block ends, and the form's added controls with it.
        Using form As New Form1()
            Dim control = gui.getControl()
            form.Controls.Add(control)
            ' Controls.Add makes the form the control's Parent, which is how the host places the
            ' add-in's control.
            Assert.Same(form, control.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub GuiExtension_InfoCastsBackToInterfaceInfo()
        Dim ext As IGuiExtension = New PlayerGui()
        Dim info = DirectCast(ext.GetInterfaceInfo(), IGuiExtension.InterfaceInfo)
        Assert.Equal("Someone", info.Author)
        Assert.Equal("1.2", info.Version)
        Assert.True(info.RunMoreThenOnce)
    End Sub
End Class
