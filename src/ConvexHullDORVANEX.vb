Imports System.Collections.Generic
Imports GMap.NET
Imports System.Drawing
Imports System.Drawing.Drawing2D
Namespace GalneNia
''' <summary>
''' Monotone chain convex hull with Lng as x and Lat as y.
''' </summary>
Public Class ConvexHullDORVANEX
    'DESCRIPTION: Algorithm Theory: Andrew Monotone Chain 2D Convex Hull
    '            Source (C++): hull_compute(void) code from
    ' https://code.google.com/archive/p/convex-hull/source/default/source

    'convexHull(): 2D convex hull code using the Monotone Chain Algorithm.
    ' Input:  p[] = an array of 2D points presorted by increasing x and y-coords
    '         n = the number of points in P[] and S if necessary.
    ' Output: H[] = an array of the convex hull vertices (max is n)
    ' Return: the number of points in H[]
    ' 
    Private Function isLeft(ByVal p0 As PointLatLng, ByVal p1 As PointLatLng, ByVal p2 As PointLatLng) As Double
        ' Cross product sign: above 0 p2 is left of p0 to p1, 0 collinear, below 0 right. E.g. p0
        ' (0,0), p1 (1,0), p2 (0,1) gives 1.
        Return ((p1.Lng - p0.Lng) * (p2.Lat - p0.Lat)) - ((p2.Lng - p0.Lng) * (p1.Lat - p0.Lat))
    End Function
    ''' <summary>
    ''' p is sorted in place and n must equal p.Count. The hull ends in h's first entries, closed by
    ''' repeating the start point, and the count returned includes that repeat. Empty input returns
    ''' 0.
    ''' </summary>
    Public Overridable Function chainHull_2D(ByVal p As List(Of PointLatLng), ByVal n As Integer, ByVal h As List(Of PointLatLng)) As Integer

        If p.Count = 0 Then
            MsgBox("List is empty")
            Return 0
        End If
        'Sort the Pointlist with a comparator function
        Dim c As New PositionComparator
        ' The algorithm needs points ordered by Lng, then Lat.
        p.Sort(c)

        Dim bot As Integer = 0 'the position of the last point in the lower convex hull 
        Dim top As Integer = -1 'the position of the last point in the upper convex  hull 

        Dim i As Integer    'loop counters
        Dim minmin As Integer = 0, minmax As Integer
        Dim xmin As Double = p(0).Lng
        Dim maxmax As Integer, maxmin As Integer

        Dim xmax As Double
        Dim j As Integer
        ' Get the indices of points with min x-coord and min|max y-coord
        For i = 1 To n - 1
            If p(i).Lng <> xmin Then
                Exit For

            End If
        Next
        minmax = i - 1
        ' All points share one Lng: the hull is the segment from lowest to highest Lat, e.g. 3
        ' entries for two distinct points, 2 if all coincide.
        If minmax = n - 1 Then
            'degenerate case: all x-coords = xmin
            top = top + 1

            h.Insert(top, p(minmin))
            If p(minmax).Lat <> p(minmin).Lat Then    'a nontrivial segment
                top = top + 1
                h.Insert(top, p(minmax))
            End If
            top = top + 1
            h.Insert(top, p(minmin))   ' add polygon endpoint

            Return top + 1
        End If

        maxmin = 0
        maxmax = n - 1
        xmax = p(n - 1).Lng
        For i = n - 2 To 0 Step -1
            If p(i).Lng <> xmax Then
                Exit For
            End If
        Next
        ' maxmin is the first index of the group with the largest Lng.
        maxmin = i + 1


        'Compute the lower hull on H[]
        top = top + 1
        h.Insert(top, p(minmin))
        i = minmax
        i = i + 1
        While (i <= maxmin)
            'the lower line joins PM[minmin] with PM[maxmin]
            If isLeft(p(minmin), p(maxmin), p(i)) >= 0 AndAlso i < maxmin Then
                i = i + 1 'igonre p[i] below or on the lowerline
                Continue While
            End If
            While top > 0
                ' Pops while the turn is not strictly left, so collinear points are dropped.
                If isLeft(h(top - 1), h(top), p(i)) > 0 Then
                    Exit While
                End If
                top = top - 1
            End While
            top = top + 1
            ' Popped entries stay after top, so Insert shifts them right; they are trimmed at the
            ' end.
            h.Insert(top, p(i))
            i = i + 1

        End While

        If maxmax <> maxmin Then
            top = top + 1
            h.Insert(top, p(maxmax))
        End If
        ' bot marks the end of the lower hull so upper-hull pops never remove it.
        bot = top ' Bottom point of the lower hull 
        i = maxmin
        i = i - 1
        ' compute the upper hull on the stack H above the bottom hull

        While i >= minmax
            If isLeft(p(maxmax), p(minmax), p(i)) >= 0 AndAlso i > minmax Then
                i = i - 1   ' ignore p[i] below or on upper hull

                Continue While
            End If
            While top > bot
                If isLeft(h(top - 1), h(top), p(i)) > 0 Then
                    Exit While
                End If
                top = top - 1
            End While
            top = top + 1
            h.Insert(top, p(i))
            i = i - 1
        End While
        If minmax <> minmin Then
            top = top + 1
            h.Insert(top, p(minmin)) ' Add endpoint p[minmin] 
        End If

        Dim cantElem As Integer = h.Count
        ' Removes as many entries as exceed top+1, the stale ones left by pops.
        For j = top + 1 To cantElem - 1
            h.RemoveAt(top + 1)
        Next
        Return top + 1
    End Function
    Class PositionComparator
        Implements IComparer(Of PointLatLng)

        ''' <summary>
        ''' Orders by Lng, then Lat; -2 is returned only when a NaN coordinate makes every
        ''' comparison false.
        ''' </summary>
        Function Compare(ByVal p1 As PointLatLng, ByVal p2 As PointLatLng) As Integer Implements IComparer(Of GMap.NET.PointLatLng).Compare
            Dim result As New Integer
            result = -2
            If p1.Lng > p2.Lng Then
                result = 1
            End If
            If p1.Lng < p2.Lng Then
                result = -1
            End If
            If p1.Lng = p2.Lng Then
                If p1.Lat > p2.Lat Then
                    result = 1
                End If
                If p1.Lat < p2.Lat Then
                    result = -1
                End If
                If p1.Lat = p2.Lat Then
                    result = 0
                End If
            End If
            Return result
        End Function
    End Class
End Class
End Namespace
