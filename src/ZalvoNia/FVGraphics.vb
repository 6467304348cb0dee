' Draws a floor plan's rectangular column grid onto a Graphics surface, and maps mouse positions
' back to the beam under the cursor. DrawFloorPlan must run first, because it rebuilds the column
' positions and the scale that ReturnPosition uses to invert screen coordinates. Until then
' ReturnPosition returns an empty result. Hovering sets the highlighted row or column and raises
' INeedRefresh so the owner redraws. SetSelected then copies that highlight into the selection,
' which the next DrawFloorPlan paints in red. Model coordinates start at the bottom-left column
' and are flipped to screen Y by one shared transform.
Option Explicit

Public Class FVGraphics
    ''' <summary>
    ''' Pixels per model unit, taken as the smaller of the horizontal and vertical fits so the whole
    ''' grid fits both ways.
    ''' </summary>
    Private mScale As Double
    Private mEdgeX As Integer
    Private mEdgeY As Integer
    Private mSize As Size
    ''' <summary>
    ''' Column positions in model units, indexed (X grid line, Y grid line), with (0,0) at the
    ''' origin; rebuilt on every draw.
    ''' </summary>
    Private mPoints(,) As PointF
    Private mMaxY As Double
    Private mMaxX As Double
    Private gr1 As Graphics
    ''' <summary>
    ''' Highlight and selection indices use -1 for none; a row index is a Y bay, coloured on
    ''' segments along Y, and a column index is an X bay, coloured on segments along X.
    ''' </summary>
    Private mHighlightedRow As Integer
    Private mHighlightedCol As Integer
    Private mSelectedRow As Integer
    Private mSelectedCol As Integer
    Private mSelected As Boolean

    Friend Event INeedRefresh()

    ''' <summary>
    ''' Keeps callers from creating an instance without margins.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Sub New(ByVal marginX As Integer, ByVal marginY As Integer)
        mEdgeX = marginX
        mEdgeY = marginY
        mSize = New Size(100, 100)
        mHighlightedRow = -1
        mHighlightedCol = -1
        ' Row 0 starts as selected, so the first Y-bay segments draw red until the selection
        ' changes.
        mSelectedRow = 0
        mSelectedCol = -1
        mSelected = False
    End Sub

    Public Sub DrawFloorPlan(ByRef gr As Graphics, ByRef size As Size, ByRef id As FVSMain)
        Dim p1 As New PointF
        Dim p2 As New PointF
        Dim p3 As New PointF
        Dim p4 As New PointF

        ' The latest size is kept because DrawLine, DrawColumn and ReturnPosition all flip Y about
        ' this height.
        mSize = size
        gr1 = gr

        ' Rebuilds mPoints and mScale; everything below depends on them, so this must come first.
        CalculateScale(id)

        gr1.Clear(FloorVibrationInterface.RalderixAdvancedPictureBox1.BackColor)

        Dim i As Integer
        Dim j As Integer

        'draw secondary beams
        If Not (id.FVSBeamArrangements.SecondaryBeamArrangement = ZalvoNia.FVSMain.SecondaryBeamArrangements.No_secondary_beams) Then
            Dim pen As New Pen(Color.Black)
            pen.DashStyle = Drawing2D.DashStyle.Dash
            pen.DashCap = Drawing2D.DashCap.Flat
            ' Lengths are in multiples of the pen width: long dash, gap, dot, gap.
            Dim dmpf() As Single = {8, 3, 1, 3}

            pen.DashPattern = dmpf

            ' One start/end pair per secondary beam; the row count is bays times the arrangement's
            ' numeric value, so with two beams bay i fills rows 2i-2 and 2i-1.
            Dim pointsSecB(CInt(id.FVSNumberofBaysX * id.FVSBeamArrangements.SecondaryBeamArrangement - 1), 1) As PointF
            Dim x As Double
            For i = 1 To id.FVSNumberofBaysX
                Select Case id.FVSBeamArrangements.SecondaryBeamArrangement
                    Case ZalvoNia.FVSMain.SecondaryBeamArrangements.One_secondary_beam
                        ' Single beam at midspan: a bay from x=0 to x=6 gives x=3.
                        x = mPoints(i - 1, 0).X + (mPoints(i, 0).X - mPoints(i - 1, 0).X) / 2
                        pointsSecB(i - 1, 0) = New PointF(CSng(x), 0)
                        pointsSecB(i - 1, 1) = New PointF(CSng(x), CSng(mMaxY))
                    Case ZalvoNia.FVSMain.SecondaryBeamArrangements.Two_secondary_beams
                        ' Two beams at the third points: a bay from 0 to 6 gives x=2 here and x=4
                        ' below.
                        x = mPoints(i - 1, 0).X + (mPoints(i, 0).X - mPoints(i - 1, 0).X) / 3
                        pointsSecB(i * 2 - 2, 0) = New PointF(CSng(x), 0)
                        pointsSecB(i * 2 - 2, 1) = New PointF(CSng(x), CSng(mMaxY))
                        x = mPoints(i - 1, 0).X + (mPoints(i, 0).X - mPoints(i - 1, 0).X) / 3 * 2
                        pointsSecB(i * 2 - 1, 0) = New PointF(CSng(x), 0)
                        pointsSecB(i * 2 - 1, 1) = New PointF(CSng(x), CSng(mMaxY))
                End Select
            Next
            ' Each secondary beam runs the full plan height, from y=0 to mMaxY.
            For i = 0 To pointsSecB.GetUpperBound(0)
                DrawLine(pointsSecB(i, 0), pointsSecB(i, 1), pen)
            Next
            pen.Dispose()
        End If
        ' Thin normal, thick highlight, thick red selection, and a medium pen for the dimension
        ' arrow.
        Dim pen1, pen2, pen3, pen4 As Pen
        pen1 = New Pen(Color.Black)
        pen2 = New Pen(Color.Black, 3)
        pen3 = New Pen(Color.Red, 3)
        pen4 = New Pen(Color.Black, 2)

        Dim tpen As Pen
        ' Draws segments along Y on every column line, coloured by the Y-bay index j-1.
        For i = 0 To id.FVSNumberofBaysX
            For j = 1 To id.FVSNumberofBaysY
                ' Select Case takes the first match, so a selected bay outranks a highlighted one;
                ' -1 never equals a loop index.
                Select Case j - 1
                    Case mSelectedRow
                        tpen = pen3
                    Case mHighlightedRow
                        tpen = pen2
                    Case Else
                        tpen = pen1
                End Select
                DrawLine(mPoints(i, j - 1), mPoints(i, j), tpen)
            Next
        Next
        ' Draws segments along X on every row line, coloured by the X-bay index i-1.
        For i = 1 To id.FVSNumberofBaysX
            For j = 0 To id.FVSNumberofBaysY
                Select Case i - 1
                    Case mSelectedCol
                        tpen = pen3
                    Case mHighlightedCol
                        tpen = pen2
                    Case Else
                        tpen = pen1
                End Select
                DrawLine(mPoints(i - 1, j), mPoints(i, j), tpen)
            Next
        Next

        'Draw Dimension
        If CSng(mScale * mPoints(1, 0).X) > 24 And CSng(mScale * mPoints(0, 1).Y) > 24 Then
            ' With first X span 5 and first Y span 4: p1=(1,2), p2=(4,2), and the arrowhead ends
            ' are p3=(1.5,2.4) and p4=(3.5,1.6).
            p1.X = CSng((mPoints(1, 0).X - mPoints(0, 0).X) * 0.2)
            p1.Y = mPoints(0, 1).Y / 2
            p2.X = CSng(mPoints(1, 0).X - (mPoints(1, 0).X - mPoints(0, 0).X) * 0.2)
            p2.Y = mPoints(0, 1).Y / 2
            p3.X = CSng(1.5 * p1.X)
            p3.Y = CSng(1.2 * p1.Y)
            DrawLine(p1, p2, pen4)

            DrawLine(p1, p3, pen4)
            p4.X = CSng(p2.X - 0.5 * p1.X)
            p4.Y = CSng(0.8 * p1.Y)
            DrawLine(p2, p4, pen4)
        End If

        'draw columns
        Dim brush As Brush = Brushes.Black
        ' Columns are drawn last so the dots sit on top of the beam lines.
        For i = 0 To id.FVSNumberofBaysX
            For j = 0 To id.FVSNumberofBaysY
                DrawColumn(mPoints(i, j), brush)
            Next
        Next
        ' Only the pens created here are disposed; Brushes.Black is a shared system brush.
        pen1.Dispose()
        pen2.Dispose()
        pen3.Dispose()
        pen4.Dispose()

    End Sub

    ''' <summary>
    ''' Accumulates spans into absolute positions. X spans come from FVSColumn, Y spans from id's
    ''' default indexer; X spans 6 and 4 give column X values 0, 6 and 10.
    ''' </summary>
    Private Sub GetColumnsPositions(ByRef id As FVSMain)
        Dim i As Integer
        Dim j As Integer
        mPoints = Nothing
        ReDim mPoints(id.FVSNumberofBaysX, id.FVSNumberofBaysY)

        mPoints(0, 0) = New PointF(0, 0)
        Dim totalX As Double
        For i = 1 To id.FVSNumberofBaysX
            totalX = totalX + id.FVSColumn(i - 1).Span
            mPoints(i, 0) = New PointF(CSng(totalX), 0)
        Next
        Dim totalY As Double
        For i = 0 To id.FVSNumberofBaysX
            totalY = 0
            For j = 1 To id.FVSNumberofBaysY
                totalY = totalY + id(j - 1).Span
                mPoints(i, j) = New PointF(mPoints(i, 0).X, CSng(totalY))
            Next
            ' Each pass writes the same total, so mMaxY ends as the sum of the Y spans.
            mMaxY = totalY
        Next
        mMaxX = totalX
    End Sub

    Private Sub CalculateScale(ByRef id As FVSMain)
        GetColumnsPositions(id)
        Dim y As Double
        Dim x As Double

        ' Example: a 400x300 area with 20-pixel margins, mMaxX 10 and mMaxY 8 gives y=32.5 and
        ' x=36, so the scale is 32.5.
        y = (mSize.Height - 2 * mEdgeY) / mMaxY
        x = (mSize.Width - 2 * mEdgeX) / mMaxX
        If y > x Then
            mScale = x
        Else
            mScale = y
        End If

    End Sub

    ''' <summary>
    ''' Screen X is scale*x+edgeX and screen Y is height-scale*y-edgeY, so with scale 32.5 and
    ''' height 300 the model point (10,8) lands at pixel (345,20).
    ''' </summary>
    Private Sub DrawLine(ByRef P1 As PointF, ByRef P2 As PointF, ByRef pen As Pen)
        'Convert graph coordintes
        gr1.DrawLine(pen, CSng(mScale * P1.X + mEdgeX), CSng(mSize.Height - mScale * P1.Y - mEdgeY), CSng(mScale * P2.X + mEdgeX), CSng(mSize.Height - mScale * P2.Y - mEdgeY))
    End Sub

    Private Sub DrawColumn(ByRef p As PointF, ByRef brush As Brush)
        ' Fixed 10-pixel dot centred on the column, whatever the zoom.
        Dim siz As Single = 10
        gr1.FillEllipse(brush, CSng(mScale * p.X + mEdgeX) - siz / 2, CSng(mSize.Height - mScale * p.Y - mEdgeY) - siz / 2, siz, siz)
    End Sub

    ''' <summary>
    ''' Hit-tests a mouse point against grid lines, updates the highlight, and returns the model
    ''' point, the beam direction and the (X line, Y line) index of the hit.
    ''' </summary>
    Public Function ReturnPosition(ByRef location As Point) As MouseAndBeamPositionInfo
        If mPoints Is Nothing Then
            Return New MouseAndBeamPositionInfo(New PointF, BeamDirection.X, New Point)
        End If
        Dim pt As PointF
        ' Inverse of the DrawLine transform, giving model units.
        pt.X = CSng((location.X - mEdgeX) / mScale)
        pt.Y = CSng((mSize.Height - location.Y - mEdgeY) / mScale)

        Dim j As Integer
        Dim i As Integer
        For j = 0 To mPoints.GetUpperBound(1)
            ' The tolerance is 0.5 model units rather than pixels, so the on-screen hit band
            ' widens as the scale grows.
            If pt.Y < mPoints(0, j).Y + 0.5 Then
                If pt.Y > (mPoints(0, j).Y - 0.5) Then
                    ' Strict comparisons: a point exactly on a column line matches no X bay here.
                    For i = 0 To mPoints.GetUpperBound(0) - 1
                        If pt.X < mPoints(i + 1, 0).X Then
                            If pt.X > mPoints(i, 0).X Then
                                mHighlightedCol = i
                                mHighlightedRow = -1
                                ' Raised on every hit, even when the highlight has not changed.
                                RaiseEvent INeedRefresh()
                                Return New MouseAndBeamPositionInfo(pt, BeamDirection.X, New Point(i, j))
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' Column lines are tested only when no row line matched, so near a crossing the
        ' X-direction beam wins if the point lies inside a bay.
        For i = 0 To mPoints.GetUpperBound(0)
            If pt.X < mPoints(i, 0).X + 0.5 Then
                If pt.X > (mPoints(i, 0).X - 0.5) Then
                    For j = 0 To mPoints.GetUpperBound(1) - 1
                        If pt.Y < mPoints(0, j + 1).Y Then
                            If pt.Y > mPoints(0, j).Y Then
                                mHighlightedRow = j
                                mHighlightedCol = -1
                                RaiseEvent INeedRefresh()
                                Return New MouseAndBeamPositionInfo(pt, BeamDirection.Y, New Point(i, j))
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' Clears and refreshes only when something was highlighted, avoiding a redraw on every
        ' move over empty space.
        If mHighlightedCol <> -1 Or mHighlightedRow <> -1 Then
            mHighlightedCol = -1
            mHighlightedRow = -1
            RaiseEvent INeedRefresh()
        End If
        Return New MouseAndBeamPositionInfo(pt, BeamDirection.NA, New Point(0, 0))
    End Function

    ''' <summary>
    ''' Promotes the current highlight to the selection; the returned point holds -1 for whichever
    ''' index is unset, and the direction is Y only when just a row is set.
    ''' </summary>
    Public Function SetSelected() As BeamPositionInfo
        mSelectedCol = mHighlightedCol
        mSelectedRow = mHighlightedRow
        If (mSelectedCol = -1 And mSelectedRow = -1) Then
            Return New BeamPositionInfo(BeamDirection.NA, New Point(mSelectedCol, mSelectedRow))
        ElseIf mSelectedCol = -1 Then
            Return New BeamPositionInfo(BeamDirection.Y, New Point(mSelectedCol, mSelectedRow))
        Else
            Return New BeamPositionInfo(BeamDirection.X, New Point(mSelectedCol, mSelectedRow))
        End If
    End Function

    ''' <summary>
    ''' Sets the selection directly without raising INeedRefresh, so it shows on the next
    ''' DrawFloorPlan.
    ''' </summary>
    Public WriteOnly Property SetSelectedRow() As Integer
        Set(ByVal value As Integer)
            mSelectedRow = value
        End Set
    End Property

    Public WriteOnly Property SetSelectedColumn() As Integer
        Set(ByVal value As Integer)
            mSelectedCol = value
        End Set
    End Property
End Class
