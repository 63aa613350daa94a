' Stand-in for Excel (Microsoft.Office.Interop.Excel): charts keep what the program sets on them
' (type, source, series, axes, borders, titles, placement). Nothing is drawn.
Namespace Microsoft.Office.Interop.Excel

    Public Class Chart
        Private ReadOnly Book As Workbook
        Public Property ChartType As XlChartType
        Public Property HasTitle As Boolean
        Public ReadOnly Property ChartTitle As New ChartTitle()
        Public ReadOnly Property Legend As New Legend()
        Friend ReadOnly Series As New SeriesCollection()
        Private ReadOnly AxisList As New Dictionary(Of Integer, Axis)

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        ''' <summary>By columns: the first column gives X, each further column a series of Y.</summary>
        Public Sub SetSourceData(Source As Range, Optional PlotBy As Object = Nothing)
            ' PlotBy is ignored, so series are always taken by columns, whatever Excel would
            ' choose from the argument or the data's shape.
            Series.Items.Clear()
            Dim columns As New List(Of Range)
            For i = 1 To Source.Areas.Count
                For j = 1 To Source.Areas(i).Columns.Count
                    columns.Add(Source.Areas(i).Columns(j).Cells)
                Next
            Next
            For Each column In columns.Skip(1)
                Dim s = Series.NewSeries()
                s.XValues = columns(0)
                s.Values = column
            Next
        End Sub

        ''' <summary>Embeds the chart in the named sheet of its workbook and returns the embedded chart.</summary>
        Public Function Location(Where As XlChartLocation, Optional Name As Object = Nothing) As Chart
            ' Where is ignored, so the chart is always embedded in a sheet, unlike Excel, which
            ' with xlLocationAsNewSheet moves it to a chart sheet of its own.
            Dim sheet As Worksheet = Book.Sheets(Name)
            Dim frame As New ChartObject(New Chart(Book) With {.ChartType = ChartType})
            frame.Chart.Series.Items.AddRange(Series.Items)
            sheet.Charts.Items.Add(frame)
            If Book.App.ActiveChart Is Me Then Book.App.ActiveChart = frame.Chart
            Return frame.Chart
        End Function

        Public Function Axes(Optional Type As Object = Nothing, Optional AxisGroup As Object = Nothing) As Object
            ' AxisGroup is ignored. With Type omitted, CInt gives 0 and a new axis is stored under
            ' that key, unlike Excel, which returns the whole Axes collection.
            If Not AxisList.ContainsKey(CInt(Type)) Then AxisList(CInt(Type)) = New Axis()
            Return AxisList(CInt(Type))
        End Function

        Public Function SeriesCollection(Optional Index As Object = Nothing) As Object
            If Range.Omitted(Index) Then Return Series
            Return Series.Items(CInt(Index) - 1)
        End Function
    End Class

    Public Class SeriesCollection
        Friend ReadOnly Items As New List(Of Series)

        Public Function NewSeries() As Series
            Items.Add(New Series())
            Return Items.Last()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    ''' <summary>XValues and Values hold a Range or an array constant such as "={2,5;2,5}".</summary>
    Public Class Series
        Public Property XValues As Object
        Public Property Values As Object
        Public Property MarkerStyle As Object
        Public ReadOnly Property Border As New Border()
    End Class

    Public Class Border
        Public Property ColorIndex As Object
        Public Property Weight As Object
        Public Property LineStyle As Object
    End Class

    Public Class Axis
        Public Property HasMajorGridlines As Boolean
        Public Property HasMinorGridlines As Boolean
        Public Property MajorTickMark As Object
        Public Property MinorTickMark As Object
        Public Property HasTitle As Boolean
        Public ReadOnly Property MajorGridlines As New Gridlines()
        Public ReadOnly Property Border As New Border()
        Public ReadOnly Property AxisTitle As New ChartTitle()
    End Class

    Public Class Gridlines
        Public ReadOnly Property Border As New Border()
    End Class

    Public Class ChartTitle
        Private ReadOnly Text As New Characters()
        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                ' Start and Length are ignored and the title's whole text is returned, unlike
                ' Excel, which gives just that stretch of characters.
                Return Text
            End Get
        End Property
    End Class

    Public Class Characters
        Public Property Text As String
    End Class

    ''' <summary>Nothing is drawn, so there are no legend entries to clear.</summary>
    Public Class Legend
        Public Function Clear() As Object
            Return True
        End Function
    End Class

    ''' <summary>The embedded charts of a sheet, in the order they were placed.</summary>
    Public Class DrawingObjects
        Friend ReadOnly Items As New List(Of ChartObject)

        Default Public ReadOnly Property Item(Index As Object) As ChartObject
            Get
                Return Items(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class ChartObject
        Public ReadOnly Property Chart As Chart
        Public Property Placement As Object
        Public Property Left As Double
        Public Property Top As Double
        Public Property PrintObject As Boolean
        Public Property Width As Double = 360
        Public Property Height As Double = 216

        Friend Sub New(chart As Chart)
            Me.Chart = chart
        End Sub
    End Class
End Namespace
