' STAND-IN for the ComponentOne 2-D chart control (C1.Win.C1Chart) and its base class
' (C1.Win.C1ChartBase.baseChart), which no package registry serves. Written from FlawCheck2008's
' callers only: it keeps what the program writes, stores series points, works out automatic axis
' limits from the data, and draws each series as a plain polyline (bars for a Bar chart), with its
' points as markers when it has a symbol shape, under the header text; it redraws itself when its
' data, chart type, axis limits or header change. PrintChart and ShowProperties do nothing here (no
' printer, no property dialog).
Imports System.ComponentModel
Imports System.Drawing.Imaging

Namespace Global.C1.Win.C1ChartBase
    Public Class baseChart
        Inherits Control
        Implements ISupportInitialize

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property PropBag As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>No property dialog exists here.</summary>
        Public Sub ShowProperties()
        End Sub

        Friend Overridable Sub Render(ByVal g As Graphics, ByVal rc As Rectangle)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientRectangle)
        End Sub

        Private Function Picture() As Bitmap
            Dim bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g As Graphics = Graphics.FromImage(bmp)
                Dim back As Color = If(BackColor.A = 0, Color.White, BackColor)
                g.Clear(back)
                Render(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Return bmp
        End Function

        ''' <summary>
        ''' Puts the chart's picture on the clipboard, as rich text: Mono's clipboard does not hand
        ''' a bitmap back and its RichTextBox pastes only text and rich text.
        ''' </summary>
        Public Sub SaveImage(ByVal imgFmt As ImageFormat)
            ' The imgFmt argument is ignored: the picture is always PNG wrapped in rich text,
            ' whereas C1Chart's SaveImage puts the image on the clipboard in the format asked for.
            Using bmp As Bitmap = Picture(), ms As New System.IO.MemoryStream
                bmp.Save(ms, ImageFormat.Png)
                Clipboard.SetData(DataFormats.Rtf, "{\rtf1{\pict\pngblip " & BitConverter.ToString(ms.ToArray()).Replace("-", "") & "}}")
            End Using
        End Sub

        ''' <summary>Writes the chart's picture to a file.</summary>
        Public Sub SaveImage(ByVal fileName As String, ByVal imgFmt As ImageFormat)
            Using bmp As Bitmap = Picture()
                bmp.Save(fileName, imgFmt)
            End Using
        End Sub
    End Class
End Namespace

Namespace Global.C1.Win.C1Chart
    Public Class C1Chart
        Inherits C1.Win.C1ChartBase.baseChart

        Public ReadOnly Property ChartArea As Area
        Public ReadOnly Property ChartGroups As ChartGroups
        Public ReadOnly Property Header As Title
        Public ReadOnly Property Footer As New Title(Nothing)
        Public ReadOnly Property Legend As New Legend
        Public ReadOnly Property ChartLabels As New ChartLabels

        Public Sub New()
            ChartArea = New Area(Me)
            ChartGroups = New ChartGroups(Me)
            Header = New Title(Me)
        End Sub

        ''' <summary>No printer here: nothing is printed.</summary>
        Public Sub PrintChart(ByVal scale As PrintScaleEnum)
        End Sub

        ''' <summary>Lowest and highest X (axis 0), group 0 Y (1) or group 1 Y (2); Nothing without data.</summary>
        Friend Function DataRange(ByVal kind As Integer) As Double()
            Dim lo As Double = Double.MaxValue, hi As Double = Double.MinValue
            For g As Integer = 0 To 1
                If kind = 1 AndAlso g = 1 OrElse kind = 2 AndAlso g = 0 Then Continue For
                For Each s As ChartDataSeries In ChartGroups(g).ChartData.SeriesList
                    For Each p As PointF In s.Points
                        Dim v As Double = If(kind = 0, p.X, p.Y)
                        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Continue For
                        lo = Math.Min(lo, v)
                        hi = Math.Max(hi, v)
                    Next
                Next
            Next
            If lo > hi Then Return Nothing
            Return New Double() {lo, hi}
        End Function

        ''' <summary>
        ''' This draws no axis annotations, axis titles, grid lines, legend, footer or chart labels,
        ''' and it ignores line patterns, Stacked and Use3D, all of which C1Chart renders; settings
        ''' such as GridMajor, Legend and LabelsCollection are only kept.
        ''' </summary>
        Friend Overrides Sub Render(ByVal g As Graphics, ByVal rc As Rectangle)
            Dim top As Integer = rc.Top + 8
            If Header.Visible AndAlso Not String.IsNullOrEmpty(Header.Text) Then
                g.DrawString(Header.Text, Font, Brushes.Black, rc.Left + 8, top)
                top += Font.Height + 6
            End If
            Dim plot As New Rectangle(rc.Left + 50, top, rc.Width - 80, rc.Bottom - 30 - top)
            If plot.Width < 2 OrElse plot.Height < 2 Then Return
            g.DrawRectangle(Pens.Black, plot)
            Dim state = g.Save()
            g.SetClip(plot)
            For grp As Integer = 0 To 1
                Dim yAxis As Axis = If(grp = 0, ChartArea.AxisY, ChartArea.AxisY2)
                Dim bars As Boolean = ChartGroups(grp).ChartType = Chart2DTypeEnum.Bar
                For Each s As ChartDataSeries In ChartGroups(grp).ChartData.SeriesList
                    Dim pts As New List(Of PointF)
                    For Each p As PointF In s.Points
                        Dim x As Single = ToPlot(ChartArea.AxisX, p.X, plot.Left, plot.Right)
                        Dim y As Single = ToPlot(yAxis, p.Y, plot.Bottom, plot.Top)
                        If Not Single.IsNaN(x) AndAlso Not Single.IsNaN(y) Then pts.Add(New PointF(x, y))
                    Next
                    Dim col As Color = If(s.LineStyle.Color.IsEmpty, Color.Blue, s.LineStyle.Color)
                    Using pen As New Pen(col, Math.Max(1, s.LineStyle.Thickness))
                        If bars Then
                            Dim w As Single = If(pts.Count > 1, Math.Max(1.0F, Math.Abs(pts(1).X - pts(0).X) * 0.8F), 8.0F)
                            For Each p As PointF In pts
                                ' Bars are drawn as outlines from the point down to the plot's
                                ' bottom edge, where C1Chart fills them.
                                g.DrawRectangle(pen, p.X - w / 2, Math.Min(p.Y, plot.Bottom), w, Math.Abs(plot.Bottom - p.Y))
                            Next
                        ElseIf pts.Count > 1 Then
                            g.DrawLines(pen, pts.ToArray())
                        End If
                    End Using
                    If s.SymbolStyle.Shape <> SymbolShapeEnum.None Then
                        Dim size As Single = Math.Max(3, s.SymbolStyle.Size)
                        Using brush As New SolidBrush(If(s.SymbolStyle.Color.IsEmpty, col, s.SymbolStyle.Color))
                            For Each p As PointF In pts
                                If s.SymbolStyle.Shape = SymbolShapeEnum.Dot OrElse s.SymbolStyle.Shape = SymbolShapeEnum.Circle Then
                                    g.FillEllipse(brush, p.X - size / 2, p.Y - size / 2, size, size)
                                Else
                                    g.FillRectangle(brush, p.X - size / 2, p.Y - size / 2, size, size)
                                End If
                            Next
                        End Using
                    End If
                Next
            Next
            g.Restore(state)
        End Sub

        Private Shared Function ToPlot(ByVal ax As Axis, ByVal v As Double, ByVal a As Single, ByVal b As Single) As Single
            Dim lo As Double = ax.Min, hi As Double = ax.Max
            If ax.IsLogarithmic Then
                If v <= 0 OrElse lo <= 0 OrElse hi <= 0 Then Return Single.NaN
                v = Math.Log10(v) : lo = Math.Log10(lo) : hi = Math.Log10(hi)
            End If
            If Double.IsNaN(v) OrElse Double.IsInfinity(v) OrElse hi <= lo Then Return Single.NaN
            Return CSng(a + (v - lo) / (hi - lo) * (b - a))
        End Function
    End Class

    Public Class Area
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property AxisY2 As Axis
        Public ReadOnly Property Axes As AxesCollection
        Public ReadOnly Property PlotArea As New PlotArea

        Friend Sub New(ByVal chart As C1Chart)
            AxisX = New Axis(chart, 0)
            AxisY = New Axis(chart, 1)
            AxisY2 = New Axis(chart, 2)
            Axes = New AxesCollection(Me)
        End Sub
    End Class

    Public Class AxesCollection
        Private ReadOnly mArea As Area

        Friend Sub New(ByVal area As Area)
            mArea = area
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Axis
            Get
                Select Case name.ToUpperInvariant()
                    Case "X" : Return mArea.AxisX
                    Case "Y" : Return mArea.AxisY
                    Case Else : Return mArea.AxisY2
                End Select
            End Get
        End Property
    End Class

    ''' <summary>Min, Max and Origin read back the limits in effect: worked out from the data while Auto* is set.</summary>
    Public Class Axis
        Private ReadOnly mChart As C1Chart, mKind As Integer
        Private mMin, mMax, mOrigin As Double
        Private mAutoMin As Boolean = True, mAutoMax As Boolean = True, mLog As Boolean

        Friend Sub New(ByVal chart As C1Chart, ByVal kind As Integer)
            mChart = chart
            mKind = kind
        End Sub

        Public Property Min As Double
            Get
                ' While AutoMin is set, this gives the exact lowest data value with no rounding
                ' out to a tick unit as C1Chart does; UnitMajor, UnitMinor and AutoMajor are
                ' stored but never used.
                Dim r As Double() = If(AutoMin, mChart.DataRange(mKind), Nothing)
                Return If(r Is Nothing, mMin, r(0))
            End Get
            Set(ByVal value As Double)
                mMin = value
                AutoMin = False
            End Set
        End Property

        Public Property Max As Double
            Get
                Dim r As Double() = If(AutoMax, mChart.DataRange(mKind), Nothing)
                Return If(r Is Nothing, mMax, r(1))
            End Get
            Set(ByVal value As Double)
                mMax = value
                AutoMax = False
            End Set
        End Property

        Public Property Origin As Double
            Get
                Return If(AutoOrigin, Min, mOrigin)
            End Get
            Set(ByVal value As Double)
                mOrigin = value
                AutoOrigin = False
            End Set
        End Property

        Public Property AutoMin As Boolean
            Get
                Return mAutoMin
            End Get
            Set(ByVal value As Boolean)
                mAutoMin = value
                mChart.Invalidate()
            End Set
        End Property

        Public Property AutoMax As Boolean
            Get
                Return mAutoMax
            End Get
            Set(ByVal value As Boolean)
                mAutoMax = value
                mChart.Invalidate()
            End Set
        End Property

        Public Property IsLogarithmic As Boolean
            Get
                Return mLog
            End Get
            Set(ByVal value As Boolean)
                mLog = value
                mChart.Invalidate()
            End Set
        End Property

        Public Property AutoOrigin As Boolean = True
        Public Property AutoMajor As Boolean = True
        Public Property AutoMinor As Boolean = True
        Public Property UnitMajor As Double
        Public Property UnitMinor As Double
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property AnnoFormat As FormatEnum
        Public Property AnnoFormatString As String = ""
        Public Property AnnoMethod As AnnotationMethodEnum
        Public Property AnnotationRotation As Integer
        Public Property TickMajor As TickMarksEnum
        Public ReadOnly Property GridMajor As New ChartGridStyle
        Public ReadOnly Property GridMinor As New ChartGridStyle
    End Class

    Public Class ChartGridStyle
        Public Property Visible As Boolean
        Public Property Color As Color
        Public Property Pattern As LinePatternEnum
        Public Property Spacing As Object
    End Class

    Public Class PlotArea
        Public Property Boxed As Boolean
    End Class

    ''' <summary>Two groups; group 0 starts with one series.</summary>
    Public Class ChartGroups
        Private ReadOnly mGroups As ChartGroup()

        Friend Sub New(ByVal chart As C1Chart)
            mGroups = {New ChartGroup(chart), New ChartGroup(chart)}
            mGroups(0).ChartData.SeriesList.AddNewSeries()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As ChartGroup
            Get
                Return mGroups(index)
            End Get
        End Property
    End Class

    Public Class ChartGroup
        Private ReadOnly mChart As C1Chart
        Private mChartType As Chart2DTypeEnum
        Public ReadOnly Property ChartData As ChartData

        Friend Sub New(ByVal chart As C1Chart)
            mChart = chart
            ChartData = New ChartData(chart)
        End Sub

        Public Property ChartType As Chart2DTypeEnum
            Get
                Return mChartType
            End Get
            Set(ByVal value As Chart2DTypeEnum)
                mChartType = value
                mChart.Invalidate()
            End Set
        End Property

        Public Property Stacked As Boolean
        Public Property Use3D As Boolean
    End Class

    Public Class ChartData
        Public ReadOnly Property SeriesList As ChartDataSeriesCollection

        Friend Sub New(ByVal chart As C1Chart)
            SeriesList = New ChartDataSeriesCollection(chart)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As ChartDataSeries
            Get
                Return SeriesList(index)
            End Get
        End Property
    End Class

    Public Class ChartDataSeriesCollection
        Implements IEnumerable(Of ChartDataSeries)
        Private ReadOnly mList As New List(Of ChartDataSeries)
        Private ReadOnly mChart As C1Chart

        Friend Sub New(ByVal chart As C1Chart)
            mChart = chart
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ChartDataSeries
            Get
                Return mList(index)
            End Get
        End Property

        Public Function AddNewSeries() As ChartDataSeries
            Dim s As New ChartDataSeries(mChart)
            mList.Add(s)
            Return s
        End Function

        Public Sub RemoveAt(ByVal index As Integer)
            mList.RemoveAt(index)
            mChart.Invalidate()
        End Sub

        Public Sub RemoveAll()
            mList.Clear()
            mChart.Invalidate()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ChartDataSeries) Implements IEnumerable(Of ChartDataSeries).GetEnumerator
            Return mList.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class ChartDataSeries
        Friend Points As PointF() = {}
        Friend ReadOnly Chart As C1Chart
        Public ReadOnly Property PointData As ChartDataArray
        Public ReadOnly Property X As ChartDataArray
        Public ReadOnly Property Y As ChartDataArray
        Public ReadOnly Property SymbolStyle As New ChartSymbolStyle
        Public ReadOnly Property LineStyle As New ChartLineStyle
        Public Property Label As String = ""
        Public Property LegendEntry As Boolean = True

        Friend Sub New(ByVal chart As C1Chart)
            Me.Chart = chart
            PointData = New ChartDataArray(Me, 0)
            X = New ChartDataArray(Me, 1)
            Y = New ChartDataArray(Me, 2)
        End Sub

        Public ReadOnly Property Length As Integer
            Get
                Return Points.Length
            End Get
        End Property
    End Class

    ''' <summary>The points of a series (part 0), or their X (1) or Y (2) values.</summary>
    Public Class ChartDataArray
        Private ReadOnly mSeries As ChartDataSeries, mPart As Integer

        Friend Sub New(ByVal series As ChartDataSeries, ByVal part As Integer)
            mSeries = series
            mPart = part
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Dim p As PointF = mSeries.Points(index)
                Select Case mPart
                    Case 1 : Return p.X
                    Case 2 : Return p.Y
                    Case Else : Return p
                End Select
            End Get
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return mSeries.Points.Length
            End Get
        End Property

        ''' <summary>
        ''' Every part, X and Y included, takes a whole PointF array and replaces all points, and
        ''' any other array type throws InvalidCastException; in C1Chart, X and Y take arrays of
        ''' their own values.
        ''' </summary>
        Public Sub CopyDataIn(ByVal data As Object)
            mSeries.Points = DirectCast(DirectCast(data, PointF()).Clone(), PointF())
            mSeries.Chart.Invalidate()
        End Sub

        Public Function CopyDataOut() As Object
            ' This returns the full PointF array for every part, where C1Chart's X and Y give back
            ' arrays of just those values.
            Return mSeries.Points.Clone()
        End Function

        Public ReadOnly Property Statistics As ChartDataStatistics
            Get
                ' Every part, X included, gets the mean and deviation of the Y values; C1Chart
                ' gives each array statistics of its own values.
                Return New ChartDataStatistics(mSeries.Points)
            End Get
        End Property
    End Class

    ''' <summary>Mean and standard deviation of the Y values.</summary>
    Public Class ChartDataStatistics
        Public ReadOnly Property Mean As Double
        Public ReadOnly Property StdDev As Double

        Friend Sub New(ByVal pts As PointF())
            If pts.Length = 0 Then Return
            For Each p As PointF In pts
                Mean += p.Y / pts.Length
            Next
            Dim ss As Double
            For Each p As PointF In pts
                ss += (p.Y - Mean) ^ 2
            Next
            If pts.Length > 1 Then StdDev = Math.Sqrt(ss / (pts.Length - 1))
        End Sub
    End Class

    Public Class ChartSymbolStyle
        Public Property Shape As SymbolShapeEnum
        Public Property Size As Integer
        Public Property Color As Color
        Public Property OutlineColor As Color
    End Class

    Public Class ChartLineStyle
        Public Property Color As Color
        Public Property Pattern As LinePatternEnum
        Public Property Thickness As Integer = 1
    End Class

    Public Class Title
        Private ReadOnly mChart As C1Chart
        Private mText As String = ""

        Friend Sub New(ByVal chart As C1Chart)
            mChart = chart
        End Sub

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                If mChart IsNot Nothing Then mChart.Invalidate()
            End Set
        End Property
        Public Property Visible As Boolean = True
        Public Property Compass As CompassEnum
        Public Property Size As Size
        Public ReadOnly Property Style As New Style
    End Class

    Public Class Style
        Public Property BackColor As Color
        Public Property ForeColor As Color
    End Class

    Public Class Legend
        Public Property Visible As Boolean
        Public Property Compass As CompassEnum
    End Class

    Public Class ChartLabels
        Public ReadOnly Property LabelsCollection As New LabelsCollection
    End Class

    Public Class LabelsCollection
        Private ReadOnly mList As New List(Of Label)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Label
            Get
                Return mList(index)
            End Get
        End Property

        Public Function AddNewLabel() As Label
            Dim l As New Label
            mList.Add(l)
            Return l
        End Function

        Public Sub RemoveAll()
            mList.Clear()
        End Sub
    End Class

    Public Class Label
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property AttachMethod As AttachMethodEnum
        Public ReadOnly Property AttachMethodData As New AttachMethodData
        Public Property Compass As LabelCompassEnum
        Public Property Offset As Integer
        Public Property Connected As Boolean
        Public Property Visible As Boolean
        Public ReadOnly Property Style As New Style
    End Class

    Public Class AttachMethodData
        Public Property GroupIndex As Integer
        Public Property SeriesIndex As Integer
        Public Property PointIndex As Integer
    End Class

    Public Enum Chart2DTypeEnum
        XYPlot
        Bar
    End Enum

    Public Enum FormatEnum
        NumericGeneral
        NumericManual
        DateShort
        DefaultValue
    End Enum

    Public Enum SymbolShapeEnum
        None
        Box
        Dot
        Tri
        Circle
        VertLine
    End Enum

    Public Enum LinePatternEnum
        Solid
        Dash
        Dot
        DashDot
    End Enum

    Public Enum AnnotationMethodEnum
        Values
        ValueLabels
    End Enum

    Public Enum TickMarksEnum
        None
    End Enum

    Public Enum CompassEnum
        North
        East
        South
        West
    End Enum

    Public Enum LabelCompassEnum
        North
        NorthEast
        South
        SouthWest
        West
    End Enum

    Public Enum AttachMethodEnum
        DataIndex
    End Enum

    Public Enum PrintScaleEnum
        ScaleToFit
        ScaleWidthHeight
    End Enum
End Namespace
