' Stands in for the fonts of Windows that PDFsharp finds there: maps the font families the
' programs and their MK3 templates ask for to TrueType files of Debian's fonts-liberation and
' fonts-dejavu-core below /usr/share/fonts.

Public Class WindowsFontResolver
    Implements IFontResolver

    Private Shared ReadOnly Cache As New Dictionary(Of String, Byte())

    Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim style As String
        Select Case LCase(Trim(familyName))
            Case "verdana", "dejavu sans"
                If Not bold And Not italic Then Return New FontResolverInfo("DejaVuSans")
                Return New FontResolverInfo("DejaVuSans-" & If(bold, "Bold", "") & If(italic, "Oblique", ""))
            Case "courier new", "courier", "consolas", "lucida console"
                style = "LiberationMono"
            Case "times new roman", "times", "georgia"
                style = "LiberationSerif"
            Case Else ' Arial, Microsoft Sans Serif and anything else
                style = "LiberationSans"
        End Select
        If bold And italic Then Return New FontResolverInfo(style & "-BoldItalic")
        If bold Then Return New FontResolverInfo(style & "-Bold")
        If italic Then Return New FontResolverInfo(style & "-Italic")
        Return New FontResolverInfo(style & "-Regular")
    End Function

    Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
        SyncLock Cache
            If Not Cache.ContainsKey(faceName) Then
                Dim f() As String = Directory.GetFiles("/usr/share/fonts", faceName & ".ttf", SearchOption.AllDirectories)
                Cache(faceName) = File.ReadAllBytes(f(0))
            End If
            Return Cache(faceName)
        End SyncLock
    End Function

End Class
