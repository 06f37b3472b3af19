' Sets the current thread's UI culture and serves translated strings from a table that SprachTxt
' fills. SprachTxt must run before GetLingu or MyRes can find anything. Both look up the key's row
' in TranslationKeys and read the text column that My.Settings.Sprache selects from
' TranslationTexts.
Imports System
Imports System.Math
Imports System.Array
Imports System.Globalization
Imports System.threading.thread
Imports MySql.Data.MySqlClient


Module MSprache
    ''' <summary>
    ''' Row i of both arrays comes from line i of the loaded text. Column 1 holds German text,
    ''' column 2 the other language, and SprachTxt never fills column 0.
    ''' </summary>
    Public TranslationTexts(2, 400) As String, TranslationKeys(400) As String

    Sub LadeSprache()
        Try
            Dim ci As CultureInfo = New CultureInfo("de")
            System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Sub LadeAusgewählteSprache()
        ' Unlike LadeSprache, this has no Catch, so an invalid culture name in the setting throws
        ' to the caller.
        Dim ci As CultureInfo = New CultureInfo(My.Settings.Sprache)
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
    End Sub


    Sub SprachTxt(ByVal f As String)
        Dim Zeilen() As String, Zeile As String
        Zeilen = f.Split(vbCr)
        Try
            For i As Integer = 0 To Zeilen.Length - 1
                Zeile = Zeilen(i)
                Dim s() As String
                s = Zeile.Split(";")
                ' A line with fewer than three fields leaves its slot Nothing, and any fields
                ' after the third are ignored. Trim also removes the line feed left over when CRLF
                ' text is split on CR alone.
                If s.Length < 3 Then Continue For
                ' Text with more than 401 lines throws at index 401, and the Catch shows the
                ' message while the earlier rows stay loaded.
                TranslationKeys(i) = s(0).Trim : TranslationTexts(1, i) = s(1).Trim : TranslationTexts(2, i) = s(2).Trim
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function GetLingu(ByVal t As String) As String 'mit sprache.txt
        ' Array.IndexOf matches exactly and case-sensitively, so with duplicate keys the first row
        ' wins.
        Dim i As Integer = IndexOf(TranslationKeys, t, 0)
        If i >= 0 Then
            ' A German setting ("de" or "de-DE") selects German. An unknown key comes back
            ' unchanged.
            If My.Settings.Sprache Like "de*" Then Return TranslationTexts(1, i) Else Return TranslationTexts(2, i)
        Else
            Return t
        End If
    End Function


    Public Function MyRes(ByVal Schluessel As String) As String
        Dim i As Integer = IndexOf(TranslationKeys, Schluessel, 0)
        If i >= 0 Then
            ' As in GetLingu, a German setting selects German.
            If My.Settings.Sprache Like "de*" Then Return TranslationTexts(1, i) Else Return TranslationTexts(2, i)
        Else
            Return Schluessel
        End If
    End Function
End Module
