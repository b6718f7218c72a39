' Stand-in for System.Windows.Forms.DataVisualization.Charting (MS Chart), whose Mono build throws
' NotImplementedException from the members FrmMain needs. It holds only the members that FrmMain and its
' designer call, and hands drawing and printing on to ZedGraph: the series' points as columns labelled by
' their X strings, the visible titles, axis titles, grids, the Y minimum, and the X view set by
' ScaleView.Zoom with a horizontal scroll bar over the rest.

Imports System.ComponentModel
Imports System.Linq
Imports ZedGraph

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartValueType
        Int32
        [String]
    End Enum

    Public Enum DateTimeIntervalType
        Hours
    End Enum

    Public Enum ScrollBarButtonStyles
        SmallScroll
    End Enum

    Public Class Chart
        Inherits ZedGraphControl
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Printing As PrintingManager

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            Series = New ChartNamedElementCollection(Of Series)(Me)
            Titles = New ChartNamedElementCollection(Of Title)(Me)
            Printing = New PrintingManager(Me)
            IsShowHScrollBar = True
            IsAutoScrollRange = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Points are at X 1 to N, so slot i of the view is centred on i + 1.
        Friend Sub ZoomX(viewStart As Double, viewEnd As Double)
            GraphPane.XAxis.Scale.Min = viewStart + 0.5
            GraphPane.XAxis.Scale.Max = viewEnd + 0.5
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            UpdatePane()
            MyBase.OnPaint(e)
        End Sub

        ' Copies what the program set onto the ZedGraph pane; the X view is left as Zoom or the
        ' scroll bar made it.
        Friend Sub UpdatePane()
            Dim pane As GraphPane = GraphPane
            Dim labels As New List(Of String)
            pane.CurveList.Clear()
            For Each item As Series In Series
                Dim points As New PointPairList
                For i As Integer = 0 To item.Points.YValues.Count - 1
                    points.Add(i + 1, item.Points.YValues(i))
                Next
                labels = item.Points.Labels
                pane.AddBar(item.Name, points, Color.FromArgb(65, 140, 240)).Bar.Border.IsVisible = False
            Next
            pane.Title.Text = String.Join(vbLf, Titles.Where(Function(t) t.Visible AndAlso t.Text <> "").Select(Function(t) t.Text))
            pane.Title.IsVisible = pane.Title.Text <> ""
            pane.Legend.IsVisible = Legends.Any(Function(l) l.Enabled)
            If ChartAreas.Count > 0 Then
                ApplyAxis(ChartAreas(0).AxisX, pane.XAxis)
                ApplyAxis(ChartAreas(0).AxisY, pane.YAxis)
            End If
            pane.XAxis.Type = AxisType.Text
            pane.XAxis.Scale.TextLabels = labels.ToArray()
            ScrollMinX = 0.5
            ScrollMaxX = labels.Count + 0.5
            pane.AxisChange()
        End Sub

        Private Shared Sub ApplyAxis(source As Axis, target As ZedGraph.Axis)
            target.Title.Text = source.Title
            If source.Interval > 0 Then target.Scale.MajorStep = source.Interval
            If source.MinorGrid.Interval > 0 Then target.Scale.MinorStep = source.MinorGrid.Interval
            target.MajorGrid.IsVisible = source.MajorGrid.Enabled
            target.MajorGrid.PenWidth = source.MajorGrid.LineWidth
            target.MinorGrid.IsVisible = source.MinorGrid.Enabled
            target.MinorGrid.PenWidth = source.MinorGrid.LineWidth
            If Not Double.IsNaN(source.Minimum) Then target.Scale.Min = source.Minimum
        End Sub
    End Class

    Public Class PrintingManager
        Private ReadOnly chart As Chart

        Friend Sub New(chart As Chart)
            Me.chart = chart
        End Sub

        ''' <summary>Prints the chart as it is set now, after the print dialog when asked.</summary>
        Public Sub Print(showPrintDialog As Boolean)
            chart.UpdatePane()
            If showPrintDialog Then
                chart.DoPrint()
            Else
                chart.PrintDocument.Print()
            End If
        End Sub
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String
        Friend Chart As Chart
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Private ReadOnly owner As Chart

        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                ' A name that no element has makes First throw InvalidOperationException here,
                ' where MS Chart throws ArgumentException.
                Return Me.First(Function(element) element.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Chart = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property CursorX As New Cursor

        Public Sub New()
            AxisX = New Axis(Me)
            AxisY = New Axis(Me)
        End Sub
    End Class

    Public Class Cursor
        Public Property AutoScroll As Boolean = True
    End Class

    Public Class Axis
        Friend ReadOnly Area As ChartArea

        Public Property Interval As Double
        ''' <summary>
        ''' This value is kept but never drawn, so labels use ZedGraph's default font; MS Chart
        ''' shrinks labels to fit, up to this size.
        ''' </summary>
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public ReadOnly Property MajorGrid As New Grid With {.Enabled = True}
        Public ReadOnly Property MinorGrid As New Grid
        Public Property Title As String = ""
        Public Property Minimum As Double = Double.NaN
        Public ReadOnly Property ScaleView As AxisScaleView
        Public ReadOnly Property ScrollBar As New AxisScrollBar

        Friend Sub New(area As ChartArea)
            Me.Area = area
            ScaleView = New AxisScaleView(Me)
        End Sub
    End Class

    Public Class Grid
        Public Property Enabled As Boolean
        Public Property Interval As Double
        Public Property LineWidth As Integer = 1
    End Class

    Public Class AxisScaleView
        Private ReadOnly axis As Axis

        Public Property Zoomable As Boolean = True
        Public Property SizeType As DateTimeIntervalType
        Public Property SmallScrollSize As Double = Double.NaN

        Friend Sub New(axis As Axis)
            Me.axis = axis
        End Sub

        ''' <summary>Shows the X slots from viewStart to viewEnd; the scroll bar reaches the rest.</summary>
        Public Sub Zoom(viewStart As Double, viewEnd As Double)
            ' Only the X axis of an area already added to a chart zooms here; Zoom on AxisY does
            ' nothing, whereas MS Chart zooms either axis.
            If axis Is axis.Area.AxisX AndAlso axis.Area.Chart IsNot Nothing Then axis.Area.Chart.ZoomX(viewStart, viewEnd)
        End Sub
    End Class

    Public Class AxisScrollBar
        Public Property ButtonStyle As ScrollBarButtonStyles
    End Class

    Public Class Legend
        Inherits ChartNamedElement

        Public Property Enabled As Boolean = True
    End Class

    Public Class Series
        Inherits ChartNamedElement

        ''' <summary>
        ''' ChartArea, Legend, IsVisibleInLegend and the value types are stored but never read.
        ''' Every series is drawn as columns in the one pane and listed in the legend, unlike MS
        ''' Chart, which places and lists each series by these properties.
        ''' </summary>
        Public Property ChartArea As String
        Public Property IsVisibleInLegend As Boolean = True
        Public Property Legend As String
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Friend ReadOnly Labels As New List(Of String)
        Friend ReadOnly YValues As New List(Of Double)

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Labels.Add(xValue.ToString())
            YValues.Add(CDbl(yValue))
            Return YValues.Count - 1
        End Function

        Public Sub Clear()
            Labels.Clear()
            YValues.Clear()
        End Sub
    End Class

    Public Class Title
        Inherits ChartNamedElement

        ''' <summary>
        ''' Font is ignored when drawing, whereas MS Chart draws the title in it.
        ''' </summary>
        Public Property Font As Font
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
    End Class

End Namespace
