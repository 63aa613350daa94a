' Wraps an Excel range so that For Each can walk its cells one at a time. The nested Enumerator
' keeps a cursor that starts before the first cell. MoveNext moves the cursor up to the range's
' Count, and Current turns the cursor into a 1-based Cells index.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.DateAndTime

Public Class MyRange : Implements System.Collections.IEnumerable

    Private rng As Excel.Range
    ''' <summary>
    ''' Returns the concrete Enumerator, whose Current is typed as Excel.Range.
    ''' </summary>
    Public Function GetEnumerator() As Enumerator
        Return New Enumerator(rng)
    End Function
    ''' <summary>
    ''' The interface version returns the same kind of enumerator, for callers that only see
    ''' IEnumerable.
    ''' </summary>
    Private Function System_Collections_IEnumerable_GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
    Public Class Enumerator : Implements System.Collections.IEnumerator
        Dim rnglocal As Excel.Range
        Dim rng_Cursor As Integer
        Public Sub New(ByVal rng As Excel.Range)
            rnglocal = rng
            rng_Cursor = -1
        End Sub
        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            rng_Cursor = -1
        End Sub
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            ' The cursor stops at Count, so once it is exhausted it stays there. With Count 3, the
            ' calls return True (cursor 0), True (1), True (2), then False (3), and False after
            ' that.
            If rng_Cursor < rnglocal.Count Then rng_Cursor = rng_Cursor + 1
            Return Not (rng_Cursor = rnglocal.Count)
        End Function
        Public ReadOnly Property Current() As Excel.Range
            Get
                ' The cursor is -1 before the first MoveNext and equals Count after the last one,
                ' so both cases have no current cell.
                If (rng_Cursor < 0) Or (rng_Cursor = rnglocal.Count) Then
                    Throw New System.InvalidOperationException
                Else
                    ' The cursor is 0-based and Cells is 1-based, so cursor 0 yields the first cell.
                    Return rnglocal.Cells(rng_Cursor + 1)
                End If
            End Get
        End Property
        Private ReadOnly Property Current_Object() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return Me.Current
            End Get
        End Property
    End Class
End Class
