' Stands in for AxTeeChart.AxTChart, the charting ActiveX control of the analysis window.
' A plain control: it keeps the points it is given and draws them as lines or bars with axes,
' header and legend; Export.asJPEG.SaveToFile writes the same drawing as a JPEG file.

Namespace AxTeeChart

    Public Class ITChartEvents_OnClickLegendEvent
        Public button As Integer, shift As Integer, x As Integer, y As Integer
        Public Sub New(ByVal button As Integer, ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class AxTChart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event OnClickLegend(ByVal sender As Object, ByVal e As ITChartEvents_OnClickLegendEvent)
        Public Event OnDblClick(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly _Series As New List(Of Series)
        Private LegendItems As New List(Of Rectangle)
        Public ReadOnly Property Header As New ChartHeader(Me)
        Public ReadOnly Property Axis As New ChartAxes(Me)
        Public ReadOnly Property Legend As New ChartLegend
        Public ReadOnly Property Export As New ChartExport(Me)
        ' The saved state of the ActiveX control is kept, but nothing is read from it.
        Public Property OcxState As AxHost.State

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        ' Series are made as they are first asked for.
        Public ReadOnly Property Series(ByVal Index As Integer) As Series
            Get
                ' Asking for an index past the end creates that series and every one before it,
                ' each with a default title and palette colour. Series(3) on an empty chart
                ' therefore makes four series. TeeChart raises an error for an index that was
                ' never added.
                Do While _Series.Count <= Index
                    _Series.Add(New Series(Me, _Series.Count))
                Loop
                Return _Series(Index)
            End Get
        End Property

        Public ReadOnly Property SeriesCount As Integer
            Get
                Return _Series.Count
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' A plain editor: the series can be switched on and off.
        Public Sub ShowEditor()
            Dim f As New Form With {.Text = "Chart", .Size = New Size(300, 250), .StartPosition = FormStartPosition.CenterParent}
            Dim l As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
            For Each s As Series In _Series
                l.Items.Add(s.Title, s.Active)
            Next
            AddHandler l.ItemCheck, Sub(o, e) _Series(e.Index).Active = (e.NewValue = CheckState.Checked)
            f.Controls.Add(l)
            f.ShowDialog(FindForm)
        End Sub

        Friend Sub Changed()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            LegendItems = Draw(e.Graphics, ClientSize.Width, ClientSize.Height)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent OnDblClick(Me, e)
        End Sub

        ' A click on a legend entry switches its series on or off, like the legend's check boxes.
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For i As Integer = 0 To LegendItems.Count - 1
                If LegendItems(i).Contains(e.Location) Then
                    Series(i).Active = Not Series(i).Active
                    RaiseEvent OnClickLegend(Me, New ITChartEvents_OnClickLegendEvent(If(e.Button = MouseButtons.Left, 1, 2), CInt(ModifierKeys) >> 16, e.X, e.Y))
                    Exit For
                End If
            Next
        End Sub

        ' Draws the chart into a w x h area and returns the places of the legend entries.
        Friend Function Draw(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer) As List(Of Rectangle)
            Dim items As New List(Of Rectangle)
            g.Clear(Color.White)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim fnt As Font = Font
            Dim head As String = String.Join(vbNewLine, Header.Lines.ToArray)
            Dim top As Integer = 8 + CInt(g.MeasureString(head, fnt).Height)
            g.DrawString(head, fnt, Brushes.Black, (w - g.MeasureString(head, fnt).Width) / 2, 4)

            ' Legend on the right
            Dim lw As Integer = 0
            If Legend.Visible And _Series.Count > 0 Then
                For Each s As Series In _Series
                    lw = Math.Max(lw, CInt(g.MeasureString(s.Title, fnt).Width) + 36)
                Next
                Dim lh As Integer = CInt(fnt.GetHeight(g)) + 4
                Dim lx As Integer = w - lw - 6
                g.FillRectangle(Brushes.White, lx, top, lw, lh * _Series.Count + 4)
                g.DrawRectangle(Pens.Gray, lx, top, lw, lh * _Series.Count + 4)
                For i As Integer = 0 To _Series.Count - 1
                    Dim y As Integer = top + 2 + i * lh
                    g.DrawRectangle(Pens.Black, lx + 4, y + 2, lh - 6, lh - 6)
                    If _Series(i).Active Then g.DrawString("x", fnt, Brushes.Black, lx + 3, y)
                    Using b As New SolidBrush(_Series(i).DrawColor)
                        g.FillRectangle(b, lx + lh + 2, y + 3, 10, lh - 8)
                    End Using
                    g.DrawString(_Series(i).Title, fnt, Brushes.Black, lx + lh + 16, y + 1)
                    items.Add(New Rectangle(lx, y, lw, lh))
                Next
                If Not Legend.ResizeChart Then lw = 0
            End If

            Dim fh As Integer = CInt(fnt.GetHeight(g))
            Dim plot As New Rectangle(30 + fh + 40, top, w - lw - 30 - fh - 40 - 14, h - top - 2 * fh - 20)
            If plot.Width < 10 Or plot.Height < 10 Then Return items
            Dim xmin, xmax, ymin, ymax As Double
            Axis.Bottom.Range(_Series, True, xmin, xmax)
            Axis.Left.Range(_Series, False, ymin, ymax)
            Dim px = Function(x As Double) CSng(plot.Left + (x - xmin) / (xmax - xmin) * plot.Width)
            Dim py = Function(y As Double) CSng(plot.Bottom - (y - ymin) / (ymax - ymin) * plot.Height)

            ' Axes with five steps and titles
            Dim isDate As Boolean = _Series.Exists(Function(s) s.Active And s.XValues.DateTime)
            g.DrawRectangle(Pens.Black, plot)
            ' The grid always has five equal steps between the axis ends, whatever the plot size
            ' or value range, while TeeChart chooses its label spacing itself.
            For i As Integer = 0 To 5
                Dim xv As Double = xmin + (xmax - xmin) * i / 5, yv As Double = ymin + (ymax - ymin) * i / 5
                Dim xt As String = If(isDate, Date.FromOADate(xv).ToString("T"), xv.ToString("G4"))
                Dim yt As String = yv.ToString("G4")
                g.DrawLine(Pens.LightGray, px(xv), plot.Top, px(xv), plot.Bottom)
                g.DrawLine(Pens.LightGray, plot.Left, py(yv), plot.Right, py(yv))
                g.DrawString(xt, fnt, Brushes.Black, px(xv) - g.MeasureString(xt, fnt).Width / 2, plot.Bottom + 3)
                g.DrawString(yt, fnt, Brushes.Black, plot.Left - g.MeasureString(yt, fnt).Width - 3, py(yv) - fh / 2)
            Next
            Dim bt As String = Axis.Bottom.Title.Caption
            g.DrawString(bt, fnt, Brushes.Black, plot.Left + (plot.Width - g.MeasureString(bt, fnt).Width) / 2, plot.Bottom + fh + 6)
            Dim st As GraphicsState = g.Save
            g.TranslateTransform(4, plot.Top + (plot.Height + g.MeasureString(Axis.Left.Title.Caption, fnt).Width) / 2)
            g.RotateTransform(-90)
            g.DrawString(Axis.Left.Title.Caption, fnt, Brushes.Black, 0, 0)
            g.Restore(st)

            ' Series inside the plot area
            g.SetClip(plot)
            For Each s As Series In _Series
                If Not s.Active Or s.X.Count = 0 Then Continue For
                If s.IsBar Then
                    Dim y0 As Single = py(Math.Max(ymin, Math.Min(0, ymax)))
                    For i As Integer = 0 To s.X.Count - 1
                        Dim x As Single = px(s.X(i)), y As Single = py(s.Y(i))
                        Using b As New SolidBrush(s.PointColor(i))
                            g.FillRectangle(b, x - s.asBar.BarWidth / 2.0F, Math.Min(y, y0), s.asBar.BarWidth, Math.Abs(y0 - y))
                        End Using
                        If s.Marks.Visible Then g.DrawString(s.Y(i).ToString("G4"), fnt, Brushes.Black, x, y - fh)
                    Next
                Else
                    Using p As New Pen(s.DrawColor, 2)
                        If s.X.Count = 1 Then g.FillEllipse(New SolidBrush(s.DrawColor), px(s.X(0)) - 3, py(s.Y(0)) - 3, 6, 6)
                        For i As Integer = 1 To s.X.Count - 1
                            g.DrawLine(p, px(s.X(i - 1)), py(s.Y(i - 1)), px(s.X(i)), py(s.Y(i)))
                        Next
                    End Using
                End If
            Next
            g.ResetClip()
            Return items
        End Function
    End Class

    Public Class Series
        Private ReadOnly Owner As AxTChart
        Private _Active As Boolean = True
        Friend X As New List(Of Double), Y As New List(Of Double), C As New List(Of Integer)
        Friend IsBar As Boolean
        Private ReadOnly _asBar As New BarSeries
        Public Property Title As String
        Public Property Color As Integer
        Public ReadOnly Property XValues As New ValueList
        Public ReadOnly Property Marks As New SeriesMarks

        Private Shared ReadOnly Palette() As Color = {Drawing.Color.Red, Drawing.Color.Green, Drawing.Color.Orange, Drawing.Color.Blue, Drawing.Color.Gray, Drawing.Color.Fuchsia, Drawing.Color.Teal, Drawing.Color.Navy}

        Friend Sub New(ByVal Owner As AxTChart, ByVal Index As Integer)
            Me.Owner = Owner
            Title = "Series" & Index
            Color = ColorTranslator.ToOle(Palette(Index Mod Palette.Length))
        End Sub

        Public Property Active As Boolean
            Get
                Return _Active
            End Get
            Set(value As Boolean)
                _Active = value
                Owner.Changed()
            End Set
        End Property

        ' Asking for the bar settings makes the series a bar series.
        Public ReadOnly Property asBar As BarSeries
            Get
                ' Reading asBar even once turns the series into bars for good. In TeeChart the
                ' series type is fixed when the series is added, and asBar only gives access to
                ' the bar settings.
                IsBar = True
                Return _asBar
            End Get
        End Property

        Public Sub Clear()
            X.Clear() : Y.Clear() : C.Clear()
            Owner.Changed()
        End Sub

        Public Function AddXY(ByVal AX As Double, ByVal AY As Double, ByVal AXLabel As String, ByVal Value As Integer) As Integer
            ' AXLabel is ignored, so no point labels are shown, where TeeChart keeps it as the
            ' label of the point. Value is stored as the point's OLE colour and is used only when
            ' the series is drawn as bars.
            X.Add(AX) : Y.Add(AY) : C.Add(Value)
            Owner.Changed()
            Return X.Count - 1
        End Function

        Friend Function DrawColor() As Color
            Return ColorTranslator.FromOle(Color)
        End Function

        Friend Function PointColor(ByVal i As Integer) As Color
            Return ColorTranslator.FromOle(C(i))
        End Function
    End Class

    Public Class ValueList
        Public Property DateTime As Boolean
    End Class

    Public Class SeriesMarks
        Public Property Visible As Boolean = True
    End Class

    Public Class BarSeries
        Public Property BarWidth As Integer = 10
    End Class

    Public Class ChartHeader
        Private ReadOnly Owner As AxTChart
        Friend Lines As New List(Of String)

        Friend Sub New(ByVal Owner As AxTChart)
            Me.Owner = Owner
        End Sub

        Public Property Text(ByVal Index As Integer) As String
            Get
                If Index < Lines.Count Then Return Lines(Index)
                Return ""
            End Get
            Set(value As String)
                Do While Lines.Count <= Index
                    Lines.Add("")
                Loop
                Lines(Index) = value
                Owner.Changed()
            End Set
        End Property
    End Class

    Public Class ChartAxes
        Public ReadOnly Property Left As ChartAxis
        Public ReadOnly Property Bottom As ChartAxis

        Friend Sub New(ByVal Owner As AxTChart)
            Left = New ChartAxis(Owner)
            Bottom = New ChartAxis(Owner)
        End Sub
    End Class

    Public Class AxisTitle
        Public Property Caption As String = ""
    End Class

    Public Class ChartAxis
        Private ReadOnly Owner As AxTChart
        Private _Min, _Max As Double
        Private AutoMin As Boolean = True, AutoMax As Boolean = True
        Public ReadOnly Property Title As New AxisTitle

        Friend Sub New(ByVal Owner As AxTChart)
            Me.Owner = Owner
        End Sub

        ' True: the axis follows the points of the active series.
        Public Property Automatic As Boolean
            Get
                Return AutoMin And AutoMax
            End Get
            Set(value As Boolean)
                AutoMin = value : AutoMax = value
                Owner.Changed()
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return _Min
            End Get
            Set(value As Double)
                _Min = value : AutoMin = False
                Owner.Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _Max
            End Get
            Set(value As Double)
                _Max = value : AutoMax = False
                Owner.Changed()
            End Set
        End Property

        Public Sub SetMinMax(ByVal AMin As Double, ByVal AMax As Double)
            Minimum = AMin
            Maximum = AMax
        End Sub

        ' The shown range: the fixed ends, else the extremes of the active series.
        Friend Sub Range(ByVal all As List(Of Series), ByVal isX As Boolean, ByRef lo As Double, ByRef hi As Double)
            lo = Double.MaxValue : hi = Double.MinValue
            For Each s As Series In all
                If s.Active Then
                    For Each v As Double In If(isX, s.X, s.Y)
                        lo = Math.Min(lo, v) : hi = Math.Max(hi, v)
                    Next
                    ' Bars stand on zero.
                    If s.IsBar And Not isX And s.Y.Count > 0 Then lo = Math.Min(lo, 0) : hi = Math.Max(hi, 0)
                End If
            Next
            If lo > hi Then lo = 0 : hi = 1
            If Not AutoMin Then lo = _Min
            If Not AutoMax Then hi = _Max
            If hi <= lo Then hi = lo + 1
        End Sub
    End Class

    Public Class ChartLegend
        Public Property Visible As Boolean = True
        Public Property ResizeChart As Boolean = True
    End Class

    Public Class ChartExport
        Public ReadOnly Property asJPEG As JPEGExport

        Friend Sub New(ByVal Owner As AxTChart)
            asJPEG = New JPEGExport(Owner)
        End Sub
    End Class

    Public Class JPEGExport
        Private ReadOnly Owner As AxTChart
        Public Property CompressionQuality As Integer = 95
        Public Property GrayScale As Boolean ' the analysis window only ever sets False
        Public Property Width As Integer
        Public Property Height As Integer

        Friend Sub New(ByVal Owner As AxTChart)
            Me.Owner = Owner
        End Sub

        ' Writes the chart, drawn in Width x Height (else the control's size), as a JPEG file.
        Public Sub SaveToFile(ByVal FileName As String)
            ' GrayScale is never read here, so the JPEG is always written in colour, unlike
            ' TeeChart's export, which writes shades of gray when it is True. CompressionQuality
            ' is passed to the encoder as the JPEG quality.
            Dim w As Integer = If(Width > 0, Width, Owner.Width), h As Integer = If(Height > 0, Height, Owner.Height)
            Using bmp As New Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Owner.Draw(g, w, h)
                End Using
                Dim enc As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders, Function(i) i.FormatID = ImageFormat.Jpeg.Guid)
                Dim p As New EncoderParameters(1)
                p.Param(0) = New EncoderParameter(Encoder.Quality, CLng(CompressionQuality))
                bmp.Save(FileName.Replace("\", IO.Path.DirectorySeparatorChar), enc, p)
            End Using
        End Sub
    End Class

End Namespace
