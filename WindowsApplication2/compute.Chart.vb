' Builds an Excel XY scatter chart from two columns of a data sheet and places it as an embedded
' chart on a target sheet. It can add up to four straight two-point series marking vertical and
' horizontal borders, then positions and titles the chart. Small numeric helpers (step size, max,
' min) and a getter for the module's current group count sit alongside it. CreateChart relies on
' module-level xlApp, NO_VALUE and numRowsForChart.
Imports Microsoft.Office.Core
Imports Microsoft.Vbe.Interop
Imports System.Math

Partial Module compute

    Public Function CreateChart(ByRef sheet As Excel.Worksheet, ByRef sheet_data As Excel.Worksheet, _
                        ByVal column_1 As Long, ByVal column_2 As Long, ByVal row_1 As Long, ByVal row_2 As Long, _
                        ByVal border_x_1 As Double, ByVal border_x_2 As Double, ByVal border_y_1 As Double, _
                        ByVal border_y_2 As Double, ByVal min_x As Double, ByVal max_x As Double, ByVal min_y As Double, _
                        ByVal max_y As Double, ByVal name_x As String, ByVal name_y As String, _
                        ByVal prefixNameX As String, ByVal prefixNameY As String, ByVal prefixTitle As String, _
                        ByVal numRowForChart As Long, ByVal numColumnForChart As Long)
        ' The data sheet is activated first because Excel only allows selecting ranges on the
        ' active sheet.
        sheet_data.Activate()
        Dim Data As Excel.Range = xlApp.Range(sheet_data.Cells(row_1, column_1), sheet_data.Cells(row_2, column_1))
        Data.Select()
        ' The union joins the X column (column_1) and the Y column (column_2) over the same rows,
        ' so the two columns need not be adjacent.
        Data = xlApp.Union(Data, xlApp.Range(sheet_data.Cells(row_1, column_2), sheet_data.Cells(row_2, column_2)))
        Data.Select()
        Data = xlApp.Selection
        xlApp.Charts.Add()
        xlApp.ActiveChart.ChartType = Excel.XlChartType.xlXYScatter
        ' Plotting by columns with a scatter type makes the first column the X values and the
        ' second the Y values of series 1.
        xlApp.ActiveChart.SetSourceData(Data, Excel.XlRowCol.xlColumns)
        ' Location moves the new chart from its own chart sheet into sheet as an embedded object
        ' and returns that embedded chart. The rest of the method works on this returned object.
        Dim chart As Excel.Chart = xlApp.ActiveChart.[Location](Excel.XlChartLocation.xlLocationAsObject, sheet.Name)
        chart.Legend.Clear()

        ' Counted after the chart is embedded, so index ncharts is the newest drawing object on
        ' sheet. The placement step below treats that object as this chart.
        Dim ncharts As Long = sheet.DrawingObjects.Count

        With chart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary)
            .HasMajorGridlines = True
            .HasMinorGridlines = False
            .MajorTickMark = Excel.Constants.xlNone
            .MinorTickMark = Excel.Constants.xlNone
        End With

        With chart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary)
            .HasMajorGridlines = True
            .HasMinorGridlines = False
            .MajorTickMark = Excel.Constants.xlNone
            .MinorTickMark = Excel.Constants.xlNone
        End With

        With chart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).MajorGridlines.border
            .ColorIndex = 57
            .Weight = Excel.XlBorderWeight.xlHairline
            .LineStyle = Excel.XlLineStyle.xlDot
        End With

        With chart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).MajorGridlines.border
            .ColorIndex = 57
            .Weight = Excel.XlBorderWeight.xlHairline
            .LineStyle = Excel.XlLineStyle.xlDot
        End With

        With chart.Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).border
            .ColorIndex = 57
            .LineStyle = Excel.XlLineStyle.xlContinuous
        End With

        With chart.Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).border
            .ColorIndex = 57
            .LineStyle = Excel.XlLineStyle.xlContinuous
        End With

        ' tmp starts at 1 because series 1 is the data. Each border that is present takes the next
        ' index, so indexes stay contiguous even when some borders are absent.
        Dim tmp As Integer = 1
        Dim dataBorder_x_1 As Integer
        Dim dataBorder_x_2 As Integer
        Dim dataBorder_y_1 As Integer
        Dim dataBorder_y_2 As Integer

        ' An X border is a vertical segment with both X values equal to the border, running from
        ' Min(min_y, 0) up to max_y. For example, border_x_1 = 5, min_y = 2 and max_y = 10 give
        ' XValues {5;5} and Values {0;10}.
        If (border_x_1 <> NO_VALUE) Then
            tmp = tmp + 1
            dataBorder_x_1 = tmp
            chart.SeriesCollection.NewSeries()
            chart.SeriesCollection(tmp).XValues = "={" & CStr(border_x_1) & ";" & CStr(border_x_1) & "}"
            chart.SeriesCollection(tmp).Values = "={" & CStr(Math.Min(min_y, 0)) & ";" & CStr(max_y) & "}"
        End If
        If (border_x_2 <> NO_VALUE) Then
            tmp = tmp + 1
            dataBorder_x_2 = tmp
            chart.SeriesCollection.NewSeries()
            chart.SeriesCollection(tmp).XValues = "={" & CStr(border_x_2) & ";" & CStr(border_x_2) & "}"
            chart.SeriesCollection(tmp).Values = "={" & CStr(Math.Min(min_y, 0)) & ";" & CStr(max_y) & "}"
        End If
        ' A Y border is a horizontal segment at the border value, spanning X from Min(min_x, 0) to
        ' max_x.
        If (border_y_1 <> NO_VALUE) Then
            tmp = tmp + 1
            dataBorder_y_1 = tmp
            chart.SeriesCollection.NewSeries()
            chart.SeriesCollection(tmp).XValues = "={" & CStr(Math.Min(min_x, 0)) & ";" & CStr(max_x) & "}"
            chart.SeriesCollection(tmp).Values = "={" & CStr(border_y_1) & ";" & CStr(border_y_1) & "}"
        End If
        If (border_y_2 <> NO_VALUE) Then
            tmp = tmp + 1
            dataBorder_y_2 = tmp
            chart.SeriesCollection.NewSeries()
            chart.SeriesCollection(tmp).XValues = "={" & CStr(Math.Min(min_x, 0)) & ";" & CStr(max_x) & "}"
            chart.SeriesCollection(tmp).Values = "={" & CStr(border_y_2) & ";" & CStr(border_y_2) & "}"
        End If

        ' Styling runs as a separate pass after every border series exists, using the indexes
        ' recorded above. The X borders share one color index and the Y borders share another.
        If (border_x_1 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_x_1).Border
                .ColorIndex = 5
                .Weight = Excel.XlBorderWeight.xlThin
                .LineStyle = Excel.XlLineStyle.xlContinuous
            End With
        End If

        If (border_x_2 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_x_2).Border
                .ColorIndex = 5
                .Weight = Excel.XlBorderWeight.xlThin
                .LineStyle = Excel.XlLineStyle.xlContinuous
            End With
        End If

        If (border_y_1 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_y_1).Border
                .ColorIndex = 3
                .Weight = Excel.XlBorderWeight.xlThin
                .LineStyle = Excel.XlLineStyle.xlContinuous
            End With
        End If

        If (border_y_2 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_y_2).Border
                .ColorIndex = 3
                .Weight = Excel.XlBorderWeight.xlThin
                .LineStyle = Excel.XlLineStyle.xlContinuous
            End With
        End If

        ' Removing markers leaves each border series drawn as a plain line.
        If (border_x_1 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_x_1)
                .MarkerStyle = Excel.Constants.xlNone
            End With
        End If

        If (border_x_2 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_x_2)
                .MarkerStyle = Excel.Constants.xlNone
            End With
        End If

        If (border_y_1 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_y_1)
                .MarkerStyle = Excel.Constants.xlNone
            End With
        End If

        If (border_y_2 <> NO_VALUE) Then
            With chart.SeriesCollection(dataBorder_y_2)
                .MarkerStyle = Excel.Constants.xlNone
            End With
        End If

        ' Free floating keeps the chart from moving or resizing when the cells under it change.
        ' Its top-left corner is pinned to the cell at (numRowForChart, numColumnForChart).
        With sheet.DrawingObjects(ncharts)
            .Placement = Excel.XlPlacement.xlFreeFloating
            .Left = sheet.Cells(numRowForChart, numColumnForChart).Left
            .Top = sheet.Cells(numRowForChart, numColumnForChart).Top
            .PrintObject = True
        End With
        ' When numRowsForChart is 1, the anchor cell's row is resized to the chart's height. Its
        ' column width is set to the chart's width, capped at 100.
        If (numRowsForChart = 1) Then
            sheet.Rows(sheet.Cells(numRowForChart, numColumnForChart).Row).RowHeight = sheet.DrawingObjects(ncharts).Height
            sheet.Columns(sheet.Cells(numRowForChart, numColumnForChart).Column).ColumnWidth = _
                 MinimumFromTwo(sheet.DrawingObjects(ncharts).Width, 100)
        End If
        With chart

            ' The axis titles are the given prefixes joined directly to the names, with no
            ' separator added.
            .HasTitle = True
            .ChartTitle.Characters.Text = prefixTitle
            .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).HasTitle = True
            .Axes(Excel.XlAxisType.xlCategory, Excel.XlAxisGroup.xlPrimary).AxisTitle.Characters.Text = prefixNameX & name_x

            .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).HasTitle = True
            .Axes(Excel.XlAxisType.xlValue, Excel.XlAxisGroup.xlPrimary).AxisTitle.Characters.Text = prefixNameY & name_y
        End With
    End Function


    ''' <summary>
    ''' Splits the range into numPoints equal steps. For example, min 0, max 10 and numPoints 4 give
    ''' 2.5. When numPoints is 0 the Double division gives infinity, or NaN if max equals min.
    ''' </summary>
    Public Function GetUnit(ByVal min As Double, ByVal max As Double, ByVal numPoints As Long) As Double
        Return (max - min) / numPoints
    End Function

    ''' <summary>
    ''' On a tie, or when either value is NaN, the comparison is false and b is returned.
    ''' </summary>
    Public Function MaximumFromTwo(ByVal a As Double, ByVal b As Double) As Double
        If (a > b) Then
            Return a
        Else
            Return b
        End If
    End Function

    ''' <summary>
    ''' On a tie, or when either value is NaN, b is returned.
    ''' </summary>
    Public Function MinimumFromTwo(ByVal a As Double, ByVal b As Double) As Double
        If (a < b) Then
            Return a
        Else
            Return b
        End If
    End Function

    ''' <summary>
    ''' Reads the module-level curCountGroup without changing it.
    ''' </summary>
    Public Function GetCountGroups() As Long
        Return curCountGroup
    End Function

End Module
