' STAND-IN for the ComponentOne 3-D chart control (C1.Win.C1Chart3D), which no package registry
' serves. Written from FlawCheck2008's callers only: it keeps the grid data set and the axis,
' view and contour settings the program writes; AxisZ.Max gives the data's maximum. It draws
' nothing beyond a blank control.
Namespace Global.C1.Win.C1Chart3D
    Public Class C1Chart3D
        Inherits C1.Win.C1ChartBase.baseChart

        Public ReadOnly Property ChartGroups As New Chart3DGroups
        Public ReadOnly Property ChartArea As Chart3DArea

        Public Sub New()
            ChartArea = New Chart3DArea(Me)
        End Sub
    End Class

    Public Class Chart3DArea
        Public ReadOnly Property AxisX As New Chart3DAxis(Nothing)
        Public ReadOnly Property AxisY As New Chart3DAxis(Nothing)
        Public ReadOnly Property AxisZ As Chart3DAxis
        Public ReadOnly Property View As New Chart3DView

        Friend Sub New(ByVal chart As C1Chart3D)
            AxisZ = New Chart3DAxis(chart)
        End Sub
    End Class

    Public Class Chart3DAxis
        Private ReadOnly mChart As C1Chart3D
        Private mMax As Double

        Friend Sub New(ByVal chart As C1Chart3D)
            mChart = chart
        End Sub

        Public Property Title As String = ""
        Public Property AnnoMethod As AnnotationMethodEnum
        Public ReadOnly Property ValueLabels As New Chart3DValueLabelsCollection

        ''' <summary>On the Z axis: the highest value of the grid data, once there is data.</summary>
        Public Property Max As Double
            Get
                Dim data As Chart3DDataSetGrid = If(mChart Is Nothing, Nothing, mChart.ChartGroups(0).ChartData.Set)
                If data Is Nothing OrElse data.Data.Length = 0 Then Return mMax
                Dim hi As Single = Single.MinValue
                For Each v As Single In data.Data
                    hi = Math.Max(hi, v)
                Next
                Return hi
            End Get
            Set(ByVal value As Double)
                mMax = value
            End Set
        End Property
    End Class

    Public Class Chart3DValueLabelsCollection
        Private ReadOnly mLabels As New SortedList(Of Double, String)

        Public Sub Clear()
            mLabels.Clear()
        End Sub

        Public Sub Add(ByVal value As Double, ByVal text As String)
            mLabels(value) = text
        End Sub
    End Class

    Public Class Chart3DView
        Public Property Perspective As Double
        Public Property RotationX As Integer
        Public Property RotationY As Integer
        Public Property RotationZ As Integer
    End Class

    Public Class Chart3DGroups
        Private ReadOnly mGroup As New Chart3DGroup
        Public ReadOnly Property ContourStyles As New Chart3DContourStyles

        Default Public ReadOnly Property Item(ByVal index As Integer) As Chart3DGroup
            Get
                If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return mGroup
            End Get
        End Property
    End Class

    Public Class Chart3DContourStyles
        Public Property ColorSet As ColorSetEnum
    End Class

    Public Class Chart3DGroup
        Public ReadOnly Property ChartData As New Chart3DData
        Public Property ChartType As Chart3DTypeEnum
        Public ReadOnly Property Contour As New Chart3DContour
    End Class

    Public Class Chart3DData
        Public Property [Set] As Chart3DDataSetGrid
    End Class

    Public Class Chart3DContour
        Public Property IsZoned As Boolean
        Public Property IsContoured As Boolean
        Public Property AutoDistribution As Boolean = True
        Public ReadOnly Property Levels As New Chart3DContourLevels

        Public Property NumLevels As Integer
            Get
                Return Levels.Values.Count
            End Get
            Set(ByVal value As Integer)
                ' A smaller value drops the levels past it, while a larger one adds none, where
                ' C1Chart3D sets the number of contour levels.
                If value < Levels.Values.Count Then Levels.Values.RemoveRange(value, Levels.Values.Count - value)
            End Set
        End Property
    End Class

    Public Class Chart3DContourLevels
        Friend ReadOnly Values As New List(Of Double)

        Public Sub Add(ByVal level As Double)
            Values.Add(level)
        End Sub
    End Class

    ''' <summary>Z values on a regular X-Y grid starting at (x0, y0) with steps dx, dy.</summary>
    Public Class Chart3DDataSetGrid
        Friend ReadOnly X0, Y0, DX, DY As Double
        Friend ReadOnly Data As Single(,)

        Public Sub New(ByVal x0 As Double, ByVal y0 As Double, ByVal dx As Double, ByVal dy As Double, ByVal data As Single(,))
            Me.X0 = x0
            Me.Y0 = y0
            Me.DX = dx
            Me.DY = dy
            Me.Data = data
        End Sub
    End Class

    Public Enum Chart3DTypeEnum
        Bar
    End Enum

    Public Enum ColorSetEnum
        Heat
        StdRainbow2
    End Enum

    Public Enum AnnotationMethodEnum
        ValueLabels
    End Enum
End Namespace
