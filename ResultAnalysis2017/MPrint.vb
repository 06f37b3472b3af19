' Renders a text-based report mask onto a printed page. Lesmaske reads the mask file line by line:
' bracketed commands set color, font and pen width, draw images, rectangles and lines, or include
' another mask file, and every other line is drawn as positioned text. Each drawing step reads and
' moves one cursor held in the module-level P, which keeps its values between calls and across
' included files, so coordinates marked with ">" or "<" depend on what was drawn before. Text
' lines may hold up to two <<NAME>> placeholders, which Feld replaces with values from shared
' program state, the customer record Ku and the statistics entry selected by Rsg.Test. Font and
' color settings affect only the text and shapes that come after them in the mask.
Imports System.Drawing.Printing
Imports System.IO

Module MPrint
    ' Reort maske
    Public Structure mk2
        ''' <summary>
        ''' Lesmaske fills only Befehl, with the command name found between "[" and "=".
        ''' </summary>
        Dim Befehl As String
        Dim argument As String
        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer
        Dim h As Integer
        Dim w As Integer
        Dim t1 As String
        Dim s1 As String
        Dim t2 As String
        Dim s2 As String
        Dim t3 As String
    End Structure


    ''' <summary>
    ''' Drawing state shared by every Lesmaske call, including nested includes. AX and AY act as the
    ''' cursor that relative coordinates start from.
    ''' </summary>
    Public P As druckvar
    ''' <summary>
    ''' Holds the same settings as druckvar, but with PdfSharp drawing types.
    ''' </summary>
    Public PD As pdfdruckvar
    ''' <summary>
    ''' Customer record read by the address and name placeholders in Feld.
    ''' </summary>
    Public Ku As drukunde

    ''' <summary>
    ''' AX/AY is the cursor, AX2/AY2 the end of the last line, w/H the size of the last image or
    ''' rectangle. T is a text line, which is split into plain parts T1..T3 and placeholders S1/S2.
    ''' </summary>
    Public Structure druckvar
        Public Color As System.Drawing.Color
        Public FontSize As Integer
        Public FontBold As Integer
        Public fontname As String
        Public Font As Drawing.Font
        Public DrawWidth As Single
        Public Bild As String
        Public AX As Integer
        Public AX2 As Integer
        Public AY As Integer
        Public AY2 As Integer
        Public H As Integer
        Public w As Integer
        Public File As String
        Public T As String
        Public T1 As String
        Public T2 As String
        Public T3 As String
        Public S1 As String
        Public S2 As String
    End Structure
    ''' <summary>
    ''' Same layout as druckvar, with PdfSharp colour, brush, pen and font fields and a Double font
    ''' size.
    ''' </summary>
    Public Structure pdfdruckvar
        Public Color As PdfSharp.Drawing.XColor
        Public Brush As PdfSharp.Drawing.XSolidBrush
        Public Pen As PdfSharp.Drawing.XPen
        Public FontSize As Double
        Public FontBold As Integer
        Public fontname As String
        Public Font As PdfSharp.Drawing.XFont
        Public DrawWidth As Single
        Public Bild As String
        Public AX As Integer
        Public AX2 As Integer
        Public AY As Integer
        Public AY2 As Integer
        Public H As Integer
        Public w As Integer
        Public File As String
        Public T As String
        Public T1 As String
        Public T2 As String
        Public T3 As String
        Public S1 As String
        Public S2 As String
    End Structure
    ''' <summary>
    ''' Address and contact fields. Nummer is printed through &lt;&lt;KUNDENNR&gt;&gt;, Land and Plz
    ''' are combined by &lt;&lt;PLZ&gt;&gt;.
    ''' </summary>
    Public Structure drukunde

        Public Anr As String
        Public Abt As String
        Public Titel As String
        Public Vorname As String
        Public Nachname As String
        Public Stra As String
        Public Plz As String
        Public Plzpf As String
        Public Ort As String
        Public Postf As String
        Public Land As String
        Public Nummer As Integer
        Public Zeichen As String
        Public Mail As String
    End Structure

    '*************************************************************************************************************************************
    ' lesen masken
    Public Sub Lesmaske(ByVal filename As String, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim f As New FileStream(filename, FileMode.Open)
        Dim r As New StreamReader(f, System.Text.Encoding.Default)
        Dim Line As String
        Dim t As String()
        Dim mk2 As mk2
        Dim fontDraw As Font
        ' Holds 1-based positions returned by InStr. Substring is 0-based, so a position of "=" is
        ' also the 0-based index of the character after it.
        Dim par(8) As Integer
        Dim x1 As Single
        Dim y1 As Single
        ' Used only by the endtext command.
        fontDraw = New Font("Arial", 10)

        ' Every call, including an included file, starts with Arial 12. P.fontname, FontSize and
        ' FontBold keep their earlier values, so the next font line rebuilds from those.
        If P.Font IsNot Nothing Then P.Font.Dispose()
        P.Font = New Font("Arial", 12)
        Try
        ' Peek returns -1 at the end of the stream, which ends the loop.
        While r.Peek > 0
            Line = r.ReadLine()
            ' A command line has the form [name=value]. Every line must hold at least one
            ' character, because its first character is read here.
            If Line.Substring(0, 1) = "[" Then
                par(0) = InStr(1, Line, "=")
                par(1) = InStr(Line, ",")
                ' For "[color=Red]", "=" is at position 7, so Substring(1, 5) gives "color" and
                ' the value Substring(7, 3) gives "Red" without the closing "]".
                mk2.Befehl = Line.Substring(1, par(0) - 2)
                Select Case LCase(mk2.Befehl)
                    ' The image is drawn at the cursor with width w and height H. The cursor then
                    ' moves to its bottom-right corner.
                    Case "bild", "image"
                        par(2) = InStr(par(1) + 1, Line, ",")
                        P.Bild = Line.Substring(par(0), par(1) - par(0) - 2)
                        P.w = CInt(Line.Substring(par(1), par(2) - par(1) - 1))
                        P.H = CInt(Line.Substring(par(2)))
                        Dim bild As Image
                        bild = Drawing.Image.FromFile(P.Bild)
                        e.Graphics.DrawImage(bild, New Rectangle(P.AX, P.AY, P.w, P.H))
                        bild.Dispose()
                        P.AX += P.w
                        P.AY += P.H
                    Case "file"
                        P.File = Line.Substring(par(0), Line.Length - par(0) - 1)
                        ' The included mask is drawn onto the same page and changes the same P, so
                        ' its cursor and colour carry over when this file continues.
                        Lesmaske(P.File, e)
                    Case "color"
                        ' This colour is used by later rectangle and line pens and by later text
                        ' brushes.
                        P.Color = Color.FromName(Line.Substring(par(0), Line.Length - par(0) - 1))
                    Case "fontname"
                        ' A size of 0 is replaced by 10 here and in fontbold, so a font can be
                        ' built before any fontsize line.
                        If P.FontSize = 0 Then P.FontSize = 10
                        P.fontname = Line.Substring(par(0), Line.Length - par(0) - 1)
                        P.Font.Dispose()
                        If P.FontBold = 1 Then
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Bold)
                        Else
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Regular)
                        End If
                    ' Each font line rebuilds the font from the stored name, size and bold flag,
                    ' so the three settings combine whatever their order.
                    Case "fontsize"
                        P.FontSize = CInt(Line.Substring(par(0), Line.Length - par(0) - 1))
                        P.Font.Dispose()
                        If P.FontBold = 1 Then
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Bold)
                        Else
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Regular)
                        End If
                    ' A value of 1 selects bold, and any other number selects regular.
                    Case "fontbold"
                        P.FontBold = CInt(Line.Substring(par(0), Line.Length - par(0) - 1))
                        If P.FontSize = 0 Then P.FontSize = 10
                        P.Font.Dispose()
                        If P.FontBold = 1 Then
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Bold)
                        Else
                            P.Font = New System.Drawing.Font(P.fontname, P.FontSize, FontStyle.Regular)
                        End If
                    Case "drawwidth"
                        ' Pen width for later rechteck and linie commands.
                        P.DrawWidth = CSng(Line.Substring(par(0), Line.Length - par(0) - 1))
                    Case "recktangle", "rechteck"               ' rechteck
                        Dim Stift As Pen
                        ' The value is split into x, y, width and height. Each field must be
                        ' non-empty, because its first character is checked for a marker.
                        t = Line.Substring(par(0), Line.Length - par(0) - 1).Split(","c)
                        ' A relative marker is the first character of x or y, and the number
                        ' follows it. A field without a marker is absolute. Val reads the leading
                        ' number and yields 0 when there is none.
                        If t(0).Substring(0, 1) = ">" Then
                            P.AX = CType(Val(t(0).Substring(1)) + P.AX, Integer)
                        ElseIf t(0).Substring(0, 1) = "<" Then
                            P.AX = CType(P.AX - Val(t(0).Substring(1)), Integer)
                        Else
                            P.AX = CInt(Val(t(0)))
                        End If
                        If t(1).Substring(0, 1) = ">" Then
                            P.AY = CType(Val(t(1).Substring(1)) + P.AY, Integer)
                        ElseIf t(1).Substring(0, 1) = "<" Then
                            P.AY = CType(P.AY - Val(t(1).Substring(1)), Integer)
                        Else
                            P.AY = CType(Val(t(1)), Integer)
                        End If

                        ' Width and height are always absolute.
                        P.w = CInt(Val(t(2)))
                        P.H = CInt(Val(t(3)))
                        Stift = New Pen(P.Color, P.DrawWidth)
                        e.Graphics.DrawRectangle(Stift, New Rectangle(P.AX, P.AY, P.w, P.H))
                        Stift.Dispose()
                        ' With the cursor at (100,50), "[rechteck=>10,20,200,30]" draws at
                        ' (110,20) with size 200x30. The cursor is then (310,50), because AY goes
                        ' from 20 to 50.
                        P.AX += P.w
                        P.AY += P.H
                    Case "linie"
                        Dim Stift As Pen
                        ' The fields are start x, start y, end x and end y.
                        t = Line.Substring(par(0), Line.Length - par(0) - 1).Split(","c)
                        ' In all four fields the number starts at the second character.
                        If t(0).Substring(0, 1) = ">" Then
                            P.AX = CType(Val(t(0).Substring(1)) + P.AX, Integer)
                        ElseIf t(0).Substring(0, 1) = "<" Then
                            P.AX = CType(P.AX - Val(t(0).Substring(1)), Integer)
                        Else
                            P.AX = CInt(Val(t(0)))
                        End If
                        If t(1).Substring(0, 1) = ">" Then
                            P.AY = CType(Val(t(1).Substring(1)) + P.AY, Integer)
                        ElseIf t(1).Substring(0, 1) = "<" Then
                            P.AY = CType(P.AY - Val(t(1).Substring(1)), Integer)
                        Else
                            P.AY = CInt(Val(t(1)))
                        End If
                        If t(2).Substring(0, 1) = ">" Then
                            ' Relative end coordinates are measured from the start point just
                            ' computed. With the cursor at (100,50), the fields ">20", "5", ">30"
                            ' and ">0" give a line from (120,5) to (150,5).
                            P.AX2 = CType(Val(t(2).Substring(1)) + P.AX, Integer)
                        ElseIf t(2).Substring(0, 1) = "<" Then
                            P.AX2 = CType(P.AX - Val(t(2).Substring(1)), Integer)
                        Else
                            P.AX2 = CInt(Val(t(2)))
                        End If
                        If t(3).Substring(0, 1) = ">" Then
                            P.AY2 = CType(Val(t(3).Substring(1)) + P.AY, Integer)
                        ElseIf t(3).Substring(0, 1) = "<" Then
                            P.AY2 = CType(P.AY - Val(t(3).Substring(1)), Integer)
                        Else
                            P.AY2 = CInt(Val(t(3)))
                        End If
                        Stift = New Pen(P.Color, P.DrawWidth)
                        e.Graphics.DrawLine(Stift, P.AX, P.AY, P.AX2, P.AY2)
                        Stift.Dispose()
                        ' The cursor moves to the end point, so a following ">" coordinate
                        ' continues from there.
                        P.AX = P.AX2
                        P.AY = P.AY2
                    Case "endtext"
                        ' x1 and y1 are never assigned, so this text is drawn at 0,0 in brown
                        ' Arial 10 regardless of P. The text runs from after "=" to before "]".
                        e.Graphics.DrawString(Line.Substring(par(0), Line.Length - par(0) - 1), fontDraw, Brushes.Brown, x1, y1)
                    ' The format command and any unknown command draw nothing.
                    Case "format"
                End Select
            Else
                ' Clears the pieces from the previous text line, so a line without placeholders
                ' does not reuse them.
                P.T1 = ""
                P.T2 = ""
                P.T3 = ""
                P.S1 = ""
                P.S2 = ""
                ' A text line reads "x,y,text". Only the third field is printed, so any text after
                ' another comma is dropped.
                t = Line.Split(","c)

                If t(0).Substring(0, 1) = ">" Then
                    P.AX = CType(Val(t(0).Substring(1)) + P.AX, Integer)
                ElseIf t(0).Substring(0, 1) = "<" Then
                    ' "<" on x measures from the left margin, not from the cursor.
                    P.AX = CType(e.MarginBounds.Left - Val(t(0).Substring(1)), Integer)
                Else
                    P.AX = CInt(Val(t(0)))
                End If
                If t(1).Substring(0, 1) = ">" Then
                    P.AY = CType(Val(t(1).Substring(1)) + P.AY, Integer)
                ElseIf t(1).Substring(0, 1) = "<" Then
                    ' For y, "<" is measured back from the cursor, unlike x.
                    P.AY = CType(P.AY - Val(t(1).Substring(1)), Integer)
                Else
                    P.AY = CInt(Val(t(1)))
                End If
                P.T = t(2)
                ' Finds the first "<<". For "A<<X>>B<<Y>>C", the positions are 2 and 5 (the first
                ' ">>"), so T1 = "A" and S1 = "<<X>>".
                par(1) = InStr(P.T, "<<")
                If par(1) <> 0 Then
                    P.T1 = P.T.Substring(0, par(1) - 1)
                    par(2) = InStr(par(1) + 1, P.T, ">>")
                    ' S1 keeps both delimiters, because Feld matches the whole "<<...>>" token.
                    P.S1 = P.T.Substring(par(1) - 1, par(2) - par(1) + 2)
                    If P.T.Length > par(2) + 1 Then
                        ' Until a second placeholder is found, T2 holds everything after the first
                        ' ">>". In the example this is "B<<Y>>C".
                        P.T2 = P.T.Substring(par(2) + 1, P.T.Length - par(2) - 1)
                    End If
                    ' The search starts at the first ">>". In the example it finds "<<" at 8, then
                    ' ">>" at 11, which gives T2 = "B", S2 = "<<Y>>" and T3 = "C".
                    par(3) = InStr(par(2), P.T, "<<")
                    If par(3) <> 0 Then
                        par(4) = (InStr(par(3) + 1, P.T, ">>"))
                        P.T2 = P.T.Substring(par(2) + 1, par(3) - par(2) - 2)
                        P.S2 = P.T.Substring(par(3) - 1, par(4) - par(3) + 2)
                        If P.T.Length > par(4) + 1 Then
                            P.T3 = P.T.Substring(par(4) + 1, P.T.Length - par(4) - 1)
                        End If
                        ' The result is "A" + Feld("<<X>>") + "B" + Feld("<<Y>>") + "C". A third
                        ' placeholder would stay as literal text in T3.
                        P.T = P.T1 + Feld(P.S1) + P.T2 + Feld(P.S2) + P.T3
                    Else
                        P.T = P.T1 + Feld(P.S1) + P.T2
                    End If
                Else
                End If
                Dim siz As SizeF
                Dim brush As New System.Drawing.SolidBrush(P.Color)
                ' The text is drawn at the cursor with the current P font and colour.
                e.Graphics.DrawString(P.T, P.Font, brush, P.AX, P.AY)
                brush.Dispose()
                siz = e.Graphics.MeasureString(P.T, P.Font)
                ' Only x advances, by the measured width. A following line with ">0" for x and
                ' ">0" for y continues directly after this text.
                P.AX = CInt(P.AX + siz.Width)
            End If
        End While
        Finally
            ' Closing the reader also closes the underlying FileStream. Each nested call closes
            ' its own file.
            r.Close()
            fontDraw.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The comparison ignores case through UCase. Unknown text is returned unchanged, so an
    ''' unmatched placeholder is printed as written.
    ''' </summary>
    Public Function Feld(ByVal Text As String) As String
        Select Case UCase(Text)
            Case "<<UNITID>>"
                Return g.UnitID
            Case "<<UNITNAME>>"
                Return g.UnitTyp
            Case "<<PARTID>>"
                Return g.PartID
            Case "<<OPERATORID>>"
                Return g.Benutzer
            Case "<<BATCHID>>"
                Return g.BatchID
            Case "<<FIXTUREID>>"
                Return g.FixtureID
            Case "<<TEST>>"
                Return a.Test
            Case "<<DNOTE>>"
                Return g.DNote
            Case "<<ANREDE>>"
                Return Ku.Anr.ToString
            Case "<<VORNAME>>"
                Return Ku.Vorname
            Case "<<NACHNAME>>"
                Return Ku.Nachname
            Case "<<STRASSE>>"
                Return Ku.Stra.ToString
            Case "<<PLZ>>"
                ' Val gives 0 for an empty or non-numeric postcode, which yields two spaces. With
                ' Land "X " and Plz "12345", the result is "X - 12345".
                If Val(Ku.Plz) > 0 Then
                    If Ku.Land > "" Then
                        Return Ku.Land.ToString.Trim + " - " + Ku.Plz
                    Else
                        Return Ku.Plz
                    End If
                Else
                    Return "  "
                End If
            Case "<<ORT>>"
                Return Ku.Ort.Trim
            Case "<<KUNDENNR>>"
                Return Ku.Nummer.ToString
            Case "<<NACHRICHT>>"
                Return "-"
            Case "<<TESTNR>>"
                Return CStr(Rsg.Test)
            Case "<<CHECKTYP>>"
                ' The statistics fields below all read the Grw entry selected by Rsg.Test.
                Return Grw(Rsg.Test).CheckTyp
            Case "<<MIN>>"
                Return CStr(Grw(Rsg.Test).MinLimit)
            Case "<<MAX>>"
                Return CStr(Grw(Rsg.Test).MaxLimit)
            Case "<<STD>>"
                ' The unit Eh is appended after a space, as it is for the low, high and mean
                ' values.
                Return CStr(Grw(Rsg.Test).Stdabw) & " " & Grw(Rsg.Test).Eh
            Case "<<CP>>"
                Return CStr(Grw(Rsg.Test).CP)
            Case "<<CPK>>"
                Return CStr(Grw(Rsg.Test).CPk)
            Case "<<CPO>>"
                Return CStr(Grw(Rsg.Test).CPo)
            Case "<<CPU>>"
                Return CStr(Grw(Rsg.Test).CPu)
            Case "<<CPM>>"
                Return CStr(Grw(Rsg.Test).CPm)
            Case "<<VARIANZ>>"
                Return CStr(Grw(Rsg.Test).varianz)
            Case "<<LOWVALUE>>"
                Return CStr(Grw(Rsg.Test).MinWert) & " " & Grw(Rsg.Test).Eh
            Case "<<HIGHTVALUE>>"
                Return CStr(Grw(Rsg.Test).MaxWert) & " " & Grw(Rsg.Test).Eh
            Case "<<MEDIAN>>"
                Return CStr(Grw(Rsg.Test).Median)
            Case "<<MEAN>>"
                ' The mean is converted to Single before it is turned into text, so it is printed
                ' with fewer digits than the other values.
                Return CSng(Grw(Rsg.Test).Mittw).ToString & " " & Grw(Rsg.Test).Eh
            Case "<<BETRAG>>"
                ' Amount and page placeholders print as empty text.
                Return ""
            Case "<<ANZAHL>>"
                Return CStr(g.Anzahl)
            Case "<<GUT>>", "<<PASS>>"
                Return CStr(g.Gut)
            Case "<<SCHLECHT>>", "<<FAIL>>"
                Return CStr(g.Schlecht)
            Case "<<GUT%>>", "<<PASS%>>"
                Return CStr(g.GutP)
            Case "<<SCHLECHT%>>", "<<FAIL%>>"
                Return CStr(g.Schlechtp)
            Case "<<SEITE>>", "<<PAGE>>"
                Return ""
            Case "<<DDATE>>"
                Return g.DDate
            Case "<<DATUM>>", "<<DATE>>"
                ' Dates are printed as day-month-year. HEUTE/TODAY uses the current clock time
                ' instead of g.Datum.
                Return Format(g.Datum, "dd-MM-yyyy")
            Case "<<HEUTE>>", "<<TODAY>>"
                Return Format(Now, "dd-MM-yyyy")
            Case Else
                Return Text
        End Select

    End Function

End Module
