' Builds rectangle outlines with optionally rounded corners, as a GraphicsPath positioned by a
' Rectangle or as a Region anchored at the origin with a given Size. Both methods double the
' radius to a diameter and clamp it to the shorter side. A non-positive diameter yields a plain
' rectangle. Corners are added clockwise from top right: each one is either a quarter arc or, when
' excluded, a zero-length line at the sharp corner. The figure is then closed, so straight edges
' join consecutive corners and the last corner joins the first. RoundedRegion also draws each arc
' box one pixel smaller and adds explicit straight edges.
Imports System.Drawing.Drawing2D

Public Class Shape

    Public Shared Function RoundedRectangle(ByVal rec As Rectangle, ByVal r As Integer, _
        Optional ByVal exclude_TopLeft As Boolean = False, _
        Optional ByVal exclude_TopRight As Boolean = False, _
        Optional ByVal exclude_BottomRight As Boolean = False, _
        Optional ByVal exclude_BottomLeft As Boolean = False) As GraphicsPath

        Dim gp As New GraphicsPath

        ' d is the arc diameter, e.g. r=5 gives d=10.
        Dim d As Integer = r * 2

        ' Zero-length lines at the four corners connect within one figure into a plain rectangle.
        If 0 >= d Then
            gp.StartFigure()
            gp.AddLine(rec.Right, rec.Y, rec.Right, rec.Y)
            gp.AddLine(rec.Right, rec.Bottom, rec.Right, rec.Bottom)
            gp.AddLine(rec.X, rec.Bottom, rec.X, rec.Bottom)
            gp.AddLine(rec.X, rec.Y, rec.X, rec.Y)
            gp.CloseAllFigures()

            Return gp
        End If

        ' Clamping to the shorter side keeps the arcs inside the rectangle, e.g. a 100x30
        ' rectangle with r=20 gives d=40, cut to 30, so the short ends become full semicircles.
        If rec.Height <= rec.Width Then
            If d > rec.Height Then d = rec.Height
        Else
            If d > rec.Width Then d = rec.Width
        End If

        gp.StartFigure()

        ' Start angle 270 with a 90-degree sweep is the top-right quarter, and the following
        ' corners continue clockwise.
        If Not exclude_TopRight Then
            gp.AddArc(rec.Right - d, rec.Y, d, d, 270, 90)
        Else
            ' Adding a point at the corner makes the neighbouring edges meet there at a right
            ' angle.
            gp.AddLine(rec.Right, rec.Y, rec.Right, rec.Y)
        End If

        If Not exclude_BottomRight Then
            gp.AddArc(rec.Right - d, rec.Bottom - d, d, d, 0, 90)
        Else
            gp.AddLine(rec.Right, rec.Bottom, rec.Right, rec.Bottom)
        End If

        If Not exclude_BottomLeft Then
            gp.AddArc(rec.X, rec.Bottom - d, d, d, 90, 90)
        Else
            gp.AddLine(rec.X, rec.Bottom, rec.X, rec.Bottom)
        End If

        If Not exclude_TopLeft Then
            gp.AddArc(rec.X, rec.Y, d, d, 180, 90)
        Else
            gp.AddLine(rec.X, rec.Y, rec.X, rec.Y)
        End If

        gp.CloseAllFigures()

        Return gp
    End Function

    Public Shared Function RoundedRegion(ByVal rSize As Size, ByVal r As Integer, _
        Optional ByVal exclude_TopLeft As Boolean = False, _
        Optional ByVal exclude_TopRight As Boolean = False, _
        Optional ByVal exclude_BottomRight As Boolean = False, _
        Optional ByVal exclude_BottomLeft As Boolean = False) As Region

        Dim d As Integer = r * 2
        Dim gp As New GraphicsPath

        If 0 >= d Then
            gp.StartFigure()
            gp.AddLine(rSize.Width, 0, rSize.Width, 0) 'startpoint
            gp.AddLine(rSize.Width, rSize.Height, rSize.Width, rSize.Height)
            gp.AddLine(0, rSize.Height, 0, rSize.Height)
            gp.AddLine(0, 0, 0, 0)
            gp.CloseAllFigures()

            Return New Region(gp)
        End If

        If rSize.Height < rSize.Width Then
            If d > rSize.Height Then d = rSize.Height
        Else
            If d > rSize.Width Then d = rSize.Width
        End If
        ' r is recomputed from the clamped diameter so the straight edges end where the arcs do,
        ' e.g. d=30 gives r=15.
        r = d \ 2

        gp.StartFigure()

        If Not exclude_TopRight Then
            ' The d-1 arc box starting at Width-d ends at Width-1, one pixel inside the Width line
            ' used by the straight edges.
            gp.AddArc(rSize.Width - d, 0, d - 1, d - 1, 270, 90)
        Else
            gp.AddLine(rSize.Width, 0, rSize.Width, 0)
        End If

        If Not exclude_BottomRight Then
            ' This is the right edge, running from the end of the top-right arc down to the start
            ' of the bottom-right arc.
            gp.AddLine(rSize.Width, r, rSize.Width, rSize.Height - r)
            gp.AddArc(rSize.Width - d, rSize.Height - d, d - 1, d - 1, 0, 90)
        Else
            gp.AddLine(rSize.Width, rSize.Height, rSize.Width, rSize.Height)
        End If

        If Not exclude_BottomLeft Then
            ' This is the bottom edge, drawn right to left toward the bottom-left arc.
            gp.AddLine(rSize.Width - r, rSize.Height, r, rSize.Height)
            gp.AddArc(0, rSize.Height - d, d - 1, d - 1, 90, 90)
        Else
            gp.AddLine(0, rSize.Height, 0, rSize.Height)
        End If

        If Not exclude_TopLeft Then
            gp.AddArc(0, 0, d - 1, d - 1, 180, 90)
        Else
            gp.AddLine(0, 0, 0, 0)
        End If

        ' Closing joins the top-left arc back to the top-right start, which forms the top edge.
        gp.CloseAllFigures()

        Return New Region(gp)
    End Function
End Class
