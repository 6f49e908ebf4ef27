''' <summary>
''' Computes layout rectangles inside a containing RectangleF, with positions measured from the
''' container's own origin (0,0) and not from its X and Y. The Inner overloads shrink the container
''' by margins, the TopRight overloads place a fixed-size box against the top-right corner, and two
''' list builders stack equal-height rows down the container. Nothing clamps the results, so margins
''' larger than the container give negative widths or heights. For example, TopRight with Width 200,
''' border 10 and width 50 gives X = 200 - 10 - 50 = 140.
''' </summary>
Module RectfExtensions

    Sub Print(ByVal aString As String)
        Console.WriteLine(aString)
    End Sub
    Public Function Inner(ByVal lrect As RectangleF, ByVal border As Single) As RectangleF
        Return New RectangleF(border, border,
            lrect.Width - border * 2, lrect.Height - border * 2)
    End Function
    Public Function Inner(ByVal lrect As RectangleF, ByVal leftright As Single, ByVal topbottom As Single) As RectangleF
        Return New RectangleF(leftright, topbottom,
            lrect.Width - leftright * 2, lrect.Height - topbottom * 2)

    End Function
    Public Function TopRight(ByVal rect As RectangleF, ByVal border As Single, ByVal width As Single, ByVal height As Single) As RectangleF
        Return New RectangleF(rect.Width - border - width, border, width, height)
    End Function
    Public Function TopRight(ByVal rect As RectangleF, topborder As Single, ByVal rightborder As Single, ByVal width As Single, ByVal height As Single) As RectangleF
        Return New RectangleF(rect.Width - rightborder - width, topborder, width, height)
    End Function

    Public Function Inner(ByVal rect As RectangleF, ByVal left As Single, ByVal Top As Single, ByVal right As Single, ByVal bottom As Single) As RectangleF
        Return New RectangleF(left, Top, rect.Width - right - left, rect.Height - bottom - Top)
    End Function
    ''' <summary>
    ''' get a list of rect rectangles position in the heigh wiyhin the rectangle
    ''' </summary>
    Public Function GetHeightVariablRects(ByVal rect As RectangleF, ByVal left As Single, ByVal width As Single, ByVal count As Integer, ByVal hborder As Single) As Generic.List(Of RectangleF)
        ' Row height is what remains after count + 1 gaps, shared equally; e.g. Height 100,
        ' hborder 10, count 3 gives ht = (100 - 40) / 3 = 20 and tops 10, 40, 70, leaving a final
        ' 10 gap. With count 0 the Single division yields an infinity or NaN without throwing, and
        ' the loop adds nothing, so the list is empty.
        Dim ht As Single = (rect.Height - hborder * (count + 1)) / count
        Dim top As Single: top = hborder
        Dim lst As New Generic.List(Of RectangleF)()
        For index = 0 To count - 1
            lst.Add(New RectangleF(left, top, width, ht))
            top += ht + hborder
        Next
        Return lst
    End Function
    Public Function GetFixedSizeRects(ByVal rect As RectangleF, ByVal left As Single, ByVal width As Single, ByVal ht As Single, count As Integer) As Generic.List(Of RectangleF)
        ' The leftover height is split into count + 1 equal gaps; e.g. Height 100, ht 20, count 3
        ' gives vspace = (100 - 60) / 4 = 10 and tops 10, 40, 70. If ht * count exceeds Height,
        ' vspace goes negative and the rows overlap.
        Dim vspace As Single = (rect.Height - ht * count) / (count + 1)
        Dim top As Single: top = vspace
        Dim lst As New Generic.List(Of RectangleF)()
        For index = 0 To count - 1
            lst.Add(New RectangleF(left, top, width, ht))
            top += ht + vspace
        Next
        Return lst
    End Function

End Module
