' Reads a text layout file line by line and draws the images, rectangles, lines and text it
' describes onto the shared XGraphics surface `Gfx`, using PDFsharp. Both the file reader and the
' standalone helpers (RechtEck, Line, pen, PDFont, PDSize, PDBold, Pinsel, Print) keep their state
' in `PD`: current position, color, pen width, font and brush. That state carries over from one
' line or call to the next. Coordinates can be absolute or relative to the current position. Most
' drawing steps move the position afterwards, so the order of lines and calls sets where later
' output lands.
Imports System.IO
Imports PdfSharp.Drawing

Module MPDFprint
    ''' <summary>
    ''' Each line is either a bracketed command "[name=args]" or a text line "x,y,text". `PD` is
    ''' never reset here, so font, color and position set by a previous line, an earlier call or an
    ''' included file all remain in effect.
    ''' </summary>
    Public Sub PDFLesmaske(ByVal filename As String)
        Dim Tx As String

        Dim T As String
        Dim S() As String
        Dim t3() As String
        Dim I As Integer
        Dim Stift As XPen
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim c As mk2
        ' Öffne die Datei

        '相对路径

        If My.Computer.FileSystem.FileExists(g.MK3pfad & filename) Then
            fs = New FileStream(g.MK3pfad & filename, FileMode.Open)
            sr = New StreamReader(fs, System.Text.Encoding.GetEncoding(1252))
            Tx = sr.ReadToEnd
            sr.Close()
            fs.Close()
            fs = Nothing
        Else
            MsgBox("Datei " & g.MK3pfad & filename & " nicht vorhanden")
            Exit Sub
        End If
        ' Line feeds are removed first so that only the carriage returns are left to separate
        ' lines in the split below.
        Tx = Tx.Replace(vbLf, "")

        S = Tx.Split(vbCrLf)

        ' Ap(0) holds the position of "=" in command lines; Ap(1) to Ap(4) hold the positions of
        ' the "<<" and ">>" markers in text lines.
        Dim Ap(8) As Integer

        PD.Font = New XFont("Arial", 12, XFontStyleEx.Regular)
        Stift = New XPen(PD.Color, PD.DrawWidth)

        For I = 0 To S.Length - 1
            T = S(I)
            ' The first empty line ends the whole call, so nothing after a blank line is drawn;
            ' inside an included file it ends only that file.
            If T = "" Then Exit Sub
            If T.Substring(0, 1) = "[" Then
                T = T.Replace("]", "")
                Dim w() As String
                w = T.Split("=")
                ' The 1-based position of "=" is also the 0-based index of the first argument
                ' character, so it serves as the Substring start for rechteck and endtext.
                Ap(0) = InStr(1, T, "=")
                ' The command name is the text between "[" and "=" and is matched
                ' case-insensitively.
                c.Befehl = w(0).Substring(1, w(0).Length - 1)
                Dim wt() As String
                wt = w(1).Split(",")
                Select Case LCase(c.Befehl)
                    Case "bild", "image"
                        ' The second argument is the height and the third the width; after
                        ' drawing, the position moves to the image's bottom-right corner.
                        PD.Bild = a.Datapath & "\" & wt(0)
                        PD.w = wt(2)
                        PD.H = wt(1)
                        If My.Computer.FileSystem.FileExists(PD.Bild) Then
                            Dim b As XImage
                            b = XImage.FromFile(PD.Bild)
                            Gfx.DrawImage(b, New XRect(PD.Ax, PD.Ay, PD.w, PD.H))
                            PD.Ax += PD.w
                            PD.Ay += PD.H
                        Else
                            MsgBox("Bild : " & PD.Bild & " nicht vorhanden")
                        End If
                    Case "file"
                        PD.File = wt(0)
                        ' The included file is processed recursively with the same `PD` and `Gfx`,
                        ' so any font, color or position it changes stays in effect for the
                        ' remaining lines of this file.
                        PDFLesmaske(PD.File)
                    Case "color"
                        PD.Color = XColor.FromArgb(Color.FromName(wt(0)).ToArgb)
                    Case "fontname"
                        ' A zero size is raised to 1 before the font is built.
                        If PD.FontSize = 0 Then PD.FontSize = 1
                        PD.fontname = wt(0)
                        If PD.FontBold = 1 Then
                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
                        Else

                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
                        End If
                    Case "fontsize"
                        ' The given size is divided by 3, so "[fontsize=36]" gives a 12-unit font.
                        PD.FontSize = wt(0) / 3
                        If PD.FontBold = 1 Then
                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
                        Else

                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
                        End If
                    Case "fontbold"
                        ' This takes the whole text after "=", not just the first comma field.
                        PD.FontBold = w(1)
                        If PD.FontBold = 1 Then
                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
                        Else

                            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
                        End If
                    Case "drawwidth"
                        PD.DrawWidth = w(1)
                    Case "rechteck", "recktangle"
                        ' Arguments are x,y,width,height; ">n" adds n to the current coordinate,
                        ' "<n" subtracts it, and anything else is absolute, e.g. with Ax=100,
                        ' ">20" gives 120, "<20" gives 80 and "20" gives 20.
                        t3 = T.Substring(Ap(0), T.Length - Ap(0)).Split(",")
                        If t3(0).Substring(0, 1) = ">" Then
                            PD.Ax = Val(t3(0).Substring(1)) + PD.Ax
                        ElseIf t3(0).Substring(0, 1) = "<" Then
                            PD.Ax = PD.Ax - Val(t3(0).Substring(1))
                        Else
                            PD.Ax = CSng(t3(0))
                        End If
                        If t3(1).Substring(0, 1) = ">" Then
                            PD.AY = Val(t3(1).Substring(1)) + PD.AY
                        ElseIf t3(1).Substring(0, 1) = "<" Then
                            PD.AY = PD.AY - Val(t3(1).Substring(1))
                        Else
                            PD.AY = CSng(t3(1))
                        End If
                        PD.W = CSng(t3(2))
                        PD.H = CSng(t3(3))
                        ' The pen is rebuilt here, so earlier color and drawwidth commands apply
                        ' to this rectangle.
                        Stift = New XPen(PD.Color, PD.DrawWidth)
                        Gfx.DrawRectangle(Stift, New XRect(PD.Ax, PD.Ay, PD.w, PD.H))
                        PD.Ax += PD.w
                        PD.Ay += PD.H
                    Case "linie"
                        ' Arguments are x1,y1,x2,y2; the start is resolved first, so relative end
                        ' values count from the new start, e.g. Ax=100 with ">10,50,>200,>0" draws
                        ' from (110,50) to (310,50).
                        t3 = w(1).Split(",")
                        If t3(0).Substring(0, 1) = ">" Then
                            PD.Ax = Val(t3(0).Substring(1)) + PD.Ax
                        ElseIf t3(0).Substring(0, 1) = "<" Then
                            PD.Ax = PD.Ax - Val(t3(0).Substring(1))
                        Else
                            PD.Ax = Val(t3(0))
                        End If
                        If t3(1).Substring(0, 1) = ">" Then
                            PD.Ay = Val(t3(1).Substring(1)) + PD.Ay
                        ElseIf t3(1).Substring(0, 1) = "<" Then
                            PD.Ay = PD.Ay - Val(t3(1).Substring(1))
                        Else
                            PD.Ay = Val(t3(1))
                        End If
                        If t3(2).Substring(0, 1) = ">" Then
                            PD.AX2 = Val(t3(2).Substring(1)) + PD.Ax
                        ElseIf t3(2).Substring(0, 1) = "<" Then
                            PD.AX2 = PD.AX - Val(t3(2).Substring(1))
                        Else
                            PD.AX2 = Val(t3(2))
                        End If
                        If t3(3).Substring(0, 1) = ">" Then
                            PD.AY2 = Val(t3(3).Substring(1)) + PD.Ay

                        ElseIf t3(3).Substring(0, 1) = "<" Then
                            PD.Ay2 = PD.Ay - Val(t3(3).Substring(1))
                        Else
                            PD.AY2 = Val(t3(3))
                        End If

                        Stift = New XPen(PD.Color, PD.DrawWidth)
                        ' The current position stays at the line's start point.
                        Gfx.DrawLine(Stift, PD.Ax, PD.Ay, PD.AX2, PD.AY2)
                    Case "endtext"
                        ' Text is drawn from the character after "=" on, using a fixed brown brush.
                        Gfx.DrawString(T.Substring(Ap(0)), PD.Font, XBrushes.Brown, PD.Ax, PD.Ay)
                End Select
            Else
                ' The parts are cleared so pieces of the previous text line cannot leak into this
                ' one.
                PD.T1 = ""
                PD.T2 = ""
                PD.T3 = ""
                PD.S1 = ""
                PD.S2 = ""
                ' The text is only the third comma field, so any comma inside the text cuts it
                ' short.
                t3 = T.Split(",")

                If t3(0).Substring(0, 1) = ">" Then
                    PD.Ax = Val(t3(0).Substring(1)) + PD.Ax
                ElseIf t3(0).Substring(0, 1) = "<" Then
                    PD.Ax = PD.Ax - Val(t3(0).Substring(1))
                Else
                    PD.Ax = Val(t3(0))
                End If
                If t3(1).Substring(0, 1) = ">" Then
                    PD.AY = Val(t3(1).Substring(1)) + PD.AY
                ElseIf t3(1).Substring(0, 1) = "<" Then
                    PD.AY = PD.AY - Val(t3(1).Substring(1))
                Else
                    PD.AY = Val(t3(1))
                End If
                PD.t = t3(2)
                ' Up to two "<<...>>" markers are replaced through `feld`; e.g. "<<A>>-<<B>>"
                ' gives Ap(1)=1, Ap(2)=4, Ap(3)=7, Ap(4)=10, T2="-", and the result is
                ' feld("<<A>>") & "-" & feld("<<B>>").
                Ap(1) = InStr(PD.t, "<<")
                If Ap(1) <> 0 Then
                    PD.T1 = PD.t.Substring(0, Ap(1) - 1)

                    Ap(2) = InStr(Ap(1) + 1, PD.t, ">>")
                    ' S1 spans from "<<" through ">>" inclusive, so `feld` receives the marker
                    ' with its brackets.
                    PD.S1 = PD.t.Substring((Ap(1) - 1), Ap(2) - Ap(1) + 2)
                    If PD.t.Length > (Ap(2) + 1) Then
                        PD.T2 = PD.t.Substring(Ap(2) + 1, PD.t.Length - Ap(2) - 1)
                    End If
                    ' The second "<<" is searched from the first ">>" onward.
                    Ap(3) = InStr(Ap(2), PD.t, "<<")
                    If Ap(3) <> 0 Then
                        Ap(4) = InStr(Ap(3) + 1, PD.t, ">>")
                        PD.T2 = PD.t.Substring(Ap(2) + 1, Ap(3) - Ap(2) - 2)
                        PD.s2 = PD.t.Substring(Ap(3) - 1, Ap(4) - Ap(3) + 2)
                        If PD.t.Length > (Ap(4) + 1) Then
                            PD.T3 = PD.t.Substring(Ap(4) + 1, PD.t.Length - Ap(4) - 1)
                        End If

                        ' Any third marker stays inside T3 as literal text.
                        PD.t = PD.T1 & feld(PD.S1) & PD.T2 & feld(PD.s2) & PD.T3
                    Else
                        PD.t = PD.T1 & feld(PD.S1) & PD.T2
                    End If
                End If
                Dim groesse As XSize
                ' The brush is rebuilt from PD.Color, replacing any brush set through Pinsel.
                PD.Brush = New XSolidBrush(PD.Color)
                Gfx.DrawString(PD.t, PD.Font, PD.Brush, PD.Ax, PD.Ay)
                groesse = (Gfx.MeasureString(PD.t, PD.Font))
                ' The position moves right by the measured text width, so a following line with x
                ' ">0" continues where this text ended.
                PD.Ax += groesse.Width
            End If
        Next

    End Sub
    ''' <summary>
    ''' Every drawing routine in this module uses this surface, so it must be assigned before any of
    ''' them is called.
    ''' </summary>
    Public Gfx As XGraphics

    ''' <summary>
    ''' Uses the same "&gt;"/"&lt;"/absolute rules as the rechteck command, but draws with PD.Pen as
    ''' last built by `pen` instead of building a new pen.
    ''' </summary>
    Public Sub RechtEck(ByVal x1 As String, y1 As String, B As Single, h As Single)
        If x1.Substring(0, 1) = ">" Then
            PD.Ax = Val(x1.Substring(1)) + PD.Ax
        ElseIf x1.Substring(0, 1) = "<" Then
            PD.Ax = PD.Ax - Val(x1.Substring(1))
        Else
            PD.Ax = CSng(x1)
        End If
        If y1.Substring(0, 1) = ">" Then
            PD.AY = Val(y1.Substring(1)) + PD.AY
        ElseIf y1.Substring(0, 1) = "<" Then
            PD.AY = PD.AY - Val(y1.Substring(1))
        Else
            PD.AY = CSng(y1)
        End If
        PD.w = B
        PD.H = h
        If PD.DrawWidth = 0 Then PD.DrawWidth = 3
        Gfx.DrawRectangle(PD.Pen, New XRect(PD.Ax, PD.Ay, PD.w, PD.H))
        ' The position moves to the rectangle's bottom-right corner.
        PD.Ax += PD.w
        PD.Ay += PD.H


    End Sub
    ''' <summary>
    ''' The end point is resolved before the start, so relative end values count from the old
    ''' position, unlike the linie command; e.g. Ax=100, Ay=20 with
    ''' ("&gt;10","50","&gt;200","&gt;0") draws from (110,50) to (300,20).
    ''' </summary>
    Public Sub Line(ByVal x1 As String, y1 As String, x2 As String, y2 As String)
        If x2.Substring(0, 1) = ">" Then
            PD.AX2 = Val(x2.Substring(1)) + PD.Ax

        ElseIf x2.Substring(0, 1) = "<" Then
            PD.AX2 = PD.Ax - Val(x2.Substring(1))
        Else
            PD.AX2 = CSng(x2)
        End If
        If y2.Substring(0, 1) = ">" Then
            PD.AY2 = Val(y2.Substring(1)) + PD.Ay
        ElseIf y2.Substring(0, 1) = "<" Then
            PD.AY2 = PD.Ay - Val(y2.Substring(1))
        Else
            PD.AY2 = CSng(y2)
        End If
        If x1.Substring(0, 1) = ">" Then
            PD.Ax = Val(x1.Substring(1)) + PD.Ax
        ElseIf x1.Substring(0, 1) = "<" Then
            PD.Ax = PD.Ax - Val(x1.Substring(1))
        Else
            PD.Ax = CSng(x1)
        End If
        If y1.Substring(0, 1) = ">" Then
            PD.Ay = Val(y1.Substring(1)) + PD.Ay

        ElseIf y1.Substring(0, 1) = "<" Then
            PD.Ay = PD.Ay - Val(y1.Substring(1))
        Else
            PD.Ay = CSng(y1)
        End If
        Gfx.DrawLine(PD.Pen, PD.Ax, PD.Ay, PD.AX2, PD.AY2)
    End Sub
    ''' <summary>
    ''' RechtEck and Line draw with the pen built here, so this must be called before them for color
    ''' and width to apply.
    ''' </summary>
    Public Sub pen(ByVal c As XColor, b As Integer)
        PD.Color = c
        PD.DrawWidth = b
        PD.Pen = New XPen(PD.Color, PD.DrawWidth)
    End Sub
    Public Sub PDFont(ByVal Name As String)
        If PD.FontSize = 0 Then PD.FontSize = 1
        PD.fontname = Name
        If PD.FontBold = 1 Then
            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
        Else

            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
        End If
    End Sub
    ''' <summary>
    ''' Divides by 3 like the fontsize command, e.g. 30 gives 10.
    ''' </summary>
    Public Sub PDSize(ByVal FS As Single)
        PD.FontSize = FS / 3
        If PD.FontBold = 1 Then
            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
        Else

            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
        End If
    End Sub
    ''' <summary>
    ''' Only the value 1 selects bold; any other value gives regular.
    ''' </summary>
    Public Sub PDBold(ByVal Fb As Integer)

        PD.FontBold = Fb

        If PD.FontBold = 1 Then
            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Bold)
        Else

            PD.Font = New XFont(PD.fontname, PD.FontSize, XFontStyleEx.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Print draws with this brush, until a text line from PDFLesmaske replaces it.
    ''' </summary>
    Public Sub Pinsel(ByVal C As XColor)
        PD.Brush = New XSolidBrush(C)

    End Sub
    ''' <summary>
    ''' x may start with "&gt;" (relative), "|" (centered on the given x), "R" (right-aligned at the
    ''' given x), or be absolute; y may be absolute or start with "&gt;" (relative).
    ''' </summary>
    Public Sub Print(ByVal t As String, ByVal x As String, ByVal y As String)
        Dim Sp As String
        Dim groesse As XSize
        Sp = x.Substring(0, 1)
        ' The text is measured first because centering, right alignment and the final advance all
        ' need its width.
        groesse = Gfx.MeasureString(t, PD.Font)
        Select Case Sp
            Case ">"
                ' The string after the prefix is converted to a number implicitly when it is
                ' added.
                PD.AX = PD.AX + x.Substring(1)
            Case "|"
                PD.AX = x.Substring(1)
                ' For example, "|300" with a text width of 80 puts the text at 260.
                PD.AX = PD.AX - (groesse.Width / 2)
            Case "R"
                PD.AX = x.Substring(1)
                PD.AX = PD.AX - (groesse.Width)
            Case Else
                PD.AX = x

        End Select
        ' Unlike the other routines, y has no "<" form here.
        If y.Substring(0, 1) = ">" Then
            PD.AY = PD.AY + y.Substring(1)


        Else
            PD.AY = y
        End If
        Gfx.DrawString(t, PD.Font, PD.Brush, PD.AX, PD.AY)
        ' After drawing, the position moves to the text's right edge, e.g. 260+80=340 in the
        ' centered case.
        PD.AX += groesse.Width

    End Sub
End Module
