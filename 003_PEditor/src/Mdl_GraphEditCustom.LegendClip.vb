' Draws the graph legend onto a PictureBox and clips line segments to the graph area.
' DrawExplanatoryAll lays the legend entries out left to right, wrapping to new rows. It calls
' DrawExplanatory for each entry, which paints a caption, a marker and a short line sample into
' the background bitmap that AutoGraphicsBackgroundImage supplies. EditLIne works on its own: it
' turns two endpoints into one to three integer Points inside the rectangle given by the gc_sngGA_
' constants, either as a straight clipped line or as a two-leg step path. Every call reallocates
' its output array, so the caller never receives leftover points.
Imports System.Drawing.Drawing2D

Namespace EditCustom
Partial Module Mdl_GraphEditCustom

    ''' <summary>
    ''' Height in pixels of the box each legend caption is drawn into; the box starts 7 pixels above
    ''' the entry's y, so the text sits about centred on the marker line.
    ''' </summary>
    Public Const gc_intDrawStringHeigh As Integer = 13


    ''' <summary>
    ''' Each enabled entry takes a 120-pixel slot whose anchor x is the sngLeft value at the time of
    ''' the call. The caption lies to the left of the anchor and the marker and line sample to the
    ''' right, all at the anchor's y.
    ''' </summary>
    Public Sub DrawExplanatoryAll(ByRef picSource As PictureBox)

        ' Anchor of the first slot; DrawExplanatory draws from x-35 up to x+95, so the first
        ' caption starts at 15.
        Dim sngLeft As Single = 50
        Dim sngTop As Single = 10

        Dim intLangSelect As Integer = g_PrgInit.PrgInit.lngType

        ' The temperature entry is always drawn. The series named by g_GEI.int_Kind gets the
        ' saturated colour and the others get the pale one; humidity, pressure and wall
        ' temperature below use the same scheme. There is no wrap check here because 170 can never
        ' exceed 620.
        DrawExplanatory(rm.getString("EXPLANATORY_TEMP"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Red, Color.LightCoral), sngLeft, sngTop, picSource)
        sngLeft += 120
        ' The sample-temperature entry is drawn only when lngSample is 1.
        If g_PrgInit.PrgInit.lngSample = 1 Then
            DrawExplanatory(rm.getString("EXPLANATORY_TEMP_SAMPLE"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Orange, Color.Moccasin), sngLeft, sngTop, picSource)
            sngLeft += 120
            ' Wrap rule: anchors run 50, 170, 290, 410, 530. The next value, 650, exceeds 620, so
            ' it resets to 50 and moves down 20 pixels, which gives at most five entries per row.
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If
        End If
        If g_PrgInit.PrgInit.lngPress = 1 Then
            ' This dark colour is one of the four that DrawExplanatory draws with a dotted line
            ' and a larger marker.
            DrawExplanatory(rm.getString("EXPLANATORY_TEMP_NOT"), Color.DarkRed, sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If
        End If

        ' Each enabled measurement adds a pair of entries: its own curve in the kind-dependent
        ' colour, then its _NOT counterpart in a fixed dark colour.
        If g_PrgInit.PrgInit.lngHumi = 1 Then
            DrawExplanatory(rm.getString("EXPLANATORY_HUMI"), IIf(g_GEI.int_Kind = enmKind.kindHumi, Color.Blue, Color.LightBlue), sngLeft, sngTop, picSource)

            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If

            DrawExplanatory(rm.getString("EXPLANATORY_HUMI_NOT"), Color.Purple, sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If
        End If

        If g_PrgInit.PrgInit.lngPress = 1 Then
            DrawExplanatory(rm.getString("EXPLANATORY_PRESS"), IIf(g_GEI.int_Kind = enmKind.kindPress, Color.LimeGreen, Color.PaleGreen), sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If

            DrawExplanatory(rm.getString("EXPLANATORY_PRESS_NOT"), Color.DarkGreen, sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If
        End If

        If g_PrgInit.PrgInit.lngWallTemp = 1 Then
            DrawExplanatory(rm.getString("EXPLANATORY_WALLTEMP"), IIf(g_GEI.int_Kind = enmKind.kindWallTemp, Color.Chocolate, Color.Tan), sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If

            DrawExplanatory(rm.getString("EXPLANATORY_WALLTEMP_NOT"), Color.SaddleBrown, sngLeft, sngTop, picSource)
            sngLeft += 120
            If sngLeft > 620 Then
                sngLeft = 50
                sngTop += 20
            End If
        End If

        ' The entries were drawn straight into the bitmap rather than through a Paint handler, so
        ' the control must be repainted to show them.
        picSource.Refresh()

    End Sub

    ''' <summary>
    ''' Draws one legend entry with its anchor at (vsngX, vsngY). The font, pen, StringFormat and
    ''' Graphics are created and disposed on each call.
    ''' </summary>
    Private Sub DrawExplanatory(ByVal vstrDrawString As String, ByVal vColor As Color, ByVal vsngX As Single, ByVal vsngY As Single, ByRef pic_Graph As PictureBox)

        ' The font family name comes from the resource string FONT, at 8 points.
        Dim DrawFont As Font = New Font(rm.getString("FONT").ToString, 8)
        ' Draws on the background layer and creates that bitmap on first use.
        Dim Grpgh As Graphics = AutoGraphicsBackgroundImage(pic_Graph)

        Dim CrYanPen As Pen = New Pen(Color.Black)
        ' The Single coordinates convert to Integer here. With far alignment, the caption ends at
        ' the right edge of a box that starts 35 pixels left of the anchor.
        Dim CrRectangle As Rectangle = New Rectangle(vsngX - 35, vsngY - 7, gc_intDrawStringWidth, gc_intDrawStringHeigh)
        Dim ColorBrush As Brush
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far

        Grpgh.DrawString(vstrDrawString, DrawFont, Brushes.Black, CrRectangle, sf)

FunctionFine:

        ' The pen starts solid with the entry's colour; the Select below may switch it to dotted.
        With CrYanPen
            .Width = 2
            .Color = vColor
            .DashStyle = DashStyle.Solid
        End With

        ' Picks the stock brush for the marker by matching vColor. DarkRed, Purple, DarkGreen and
        ' SaddleBrown also switch the pen to dotted. A colour not listed gets a black marker,
        ' while its line still uses vColor.
        Select Case vColor

            Case Color.Red
                ColorBrush = Brushes.Red
                GoTo MakeLineExit

            Case Color.DarkRed
                ColorBrush = Brushes.DarkRed
                CrYanPen.DashStyle = DashStyle.Dot
                GoTo MakeLineExit

            Case Color.Fuchsia
                ColorBrush = Brushes.Fuchsia
                GoTo MakeLineExit

            Case Color.Blue
                ColorBrush = Brushes.Blue
                GoTo MakeLineExit

            Case Color.Aqua
                ColorBrush = Brushes.Aqua
                GoTo MakeLineExit

            Case Color.Pink
                ColorBrush = Brushes.Pink
                GoTo MakeLineExit

            Case Color.LightCoral
                ColorBrush = Brushes.LightCoral
                GoTo MakeLineExit

            Case Color.LightBlue
                ColorBrush = Brushes.LightBlue
                GoTo MakeLineExit

            Case Color.Purple
                ColorBrush = Brushes.Purple
                CrYanPen.DashStyle = DashStyle.Dot
                GoTo MakeLineExit

            Case Color.Orange
                ColorBrush = Brushes.Orange
                GoTo MakeLineExit

            Case Color.Moccasin
                ColorBrush = Brushes.Moccasin
                GoTo MakeLineExit

            Case Color.LimeGreen
                ColorBrush = Brushes.LimeGreen
                GoTo MakeLineExit

            Case Color.DarkGreen
                ColorBrush = Brushes.DarkGreen
                CrYanPen.DashStyle = DashStyle.Dot
                GoTo MakeLineExit

            Case Color.PaleGreen
                ColorBrush = Brushes.PaleGreen
                GoTo MakeLineExit

            Case Color.DarkGoldenrod
                ColorBrush = Brushes.DarkGoldenrod
                GoTo MakeLineExit

            Case Color.Tan
                ColorBrush = Brushes.Tan
                GoTo MakeLineExit

            Case Color.SaddleBrown
                ColorBrush = Brushes.SaddleBrown
                CrYanPen.DashStyle = DashStyle.Dot
                GoTo MakeLineExit

            Case Color.Chocolate
                ColorBrush = Brushes.Chocolate
                GoTo MakeLineExit

            Case Else
                ColorBrush = Brushes.Black
                GoTo MakeLineExit

        End Select

MakeLineExit:

        With CrYanPen

            ' Finds those same four dark colours by comparing against the Brushes members assigned
            ' above. They get a 10x10 marker and the others a 6x6 one, both centred on (x+65, y).
            ' For example, x=50 and y=10 give a large marker spanning 110–120 horizontally and
            ' 5–15 vertically.
            If ColorBrush.Equals(Brushes.DarkRed) Or ColorBrush.Equals(Brushes.Purple) Or _
                ColorBrush.Equals(Brushes.SaddleBrown) Or ColorBrush.Equals(Brushes.DarkGreen) Then
                Grpgh.FillEllipse(ColorBrush, vsngX + 65 - 5, vsngY - 5, 10, 10)
            Else
                Grpgh.FillEllipse(ColorBrush, vsngX + 65 - 3, vsngY - 3, 6, 6)
            End If

            ' A 30-pixel line sample runs from the marker centre to x+95, so the dotted or solid
            ' style shows beside the marker.
            Grpgh.DrawLine(CrYanPen, vsngX + 65, vsngY, vsngX + 95, vsngY)
        End With

        ' Only objects created in this method are disposed. The stock brush from Brushes is shared
        ' and is left alone.
        sf.Dispose()
        CrYanPen.Dispose()
        Grpgh.Dispose()
        DrawFont.Dispose()

    End Sub

    ''' <summary>
    ''' Returns a Graphics on the background image and creates a bitmap the size of the client area
    ''' if none exists. That bitmap keeps its size later, so it does not grow when the control is
    ''' enlarged. The caller must dispose the returned Graphics.
    ''' </summary>
    Private Function AutoGraphicsBackgroundImage(ByVal picSource As PictureBox) As Graphics

        If picSource.BackgroundImage Is Nothing Then picSource.BackgroundImage = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)

        Return (Graphics.FromImage(picSource.BackgroundImage))

    End Function

    ''' <summary>
    ''' Same as above but for the foreground Image. A PictureBox paints this over the background
    ''' image, so drawing here overlays the legend layer without erasing it.
    ''' </summary>
    Private Function AutoGraphics(ByVal picSource As PictureBox) As Graphics

        If picSource.Image Is Nothing Then picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)

        Return (Graphics.FromImage(picSource.Image))

    End Function


    '--------------------------------------------------------------
    '   Function namae  : EditLine
    '   Input        	: sngX1, sngY1
    '               	  sngX2, sngY2
    '              	  bleIncl - if TRUE include first point
    '                         if FALSE exclude first point
    '                         for clipping
    '                   bleNot - if TRUE clip out area
    '                         if FALSE clip in area
    '   Output          : ByRef Points() - array of points defining the line
    '   Function value  : True if there is something to drow
    '                     False if the line is entirely outside
    '  Explanation      : Clipping rectangle is Defined gc_sngGA_**
    '--------------------------------------------------------------
    Public Function EditLIne(ByVal sngX1 As Single, ByVal sngY1 As Single, _
                             ByVal sngX2 As Single, ByVal sngY2 As Single, _
                             ByVal bleIncl As Boolean, ByVal bleNot As Boolean, _
                             ByRef Points() As System.Drawing.Point) As Boolean

        ' Right and bottom edges of the clip rectangle; the later code writes the bottom edge
        ' again as Top + Height.
        Dim sngXMax As Single = gc_sngGA_Left + gc_sngGA_Width
        Dim sngYMax As Single = gc_sngGA_Top + gc_sngGA_Height
        Dim i, v As Single
        Dim sngRetVal As Single = 0

        ' Resets the output to one default point and the result to False. Each early exit below
        ' therefore reports nothing to draw.
        ReDim Points(0)
        EditLIne = False

        '----- the whole line is on one side of the rectangle

        If (sngX1 < gc_sngGA_Left And sngX2 < gc_sngGA_Left) Then Exit Function
        If (sngX1 > sngXMax And sngX2 > sngXMax) Then Exit Function
        If (sngY1 < gc_sngGA_Top And sngY2 < gc_sngGA_Top) Then Exit Function
        If (sngY1 > sngYMax And sngY2 > sngYMax) Then Exit Function


        '----- Clipping in

        If bleIncl = True And bleNot = False Then
            ' In step-in mode, a first point left of the area drops the vertical leg and leaves
            ' only the horizontal leg at Y2. If Y2 is above or below the area, nothing is visible.
            If (sngX1 < gc_sngGA_Left) And (sngY2 < gc_sngGA_Top OrElse sngY2 > sngYMax) Then Exit Function
        End If

        '===== Clipping out

        If bleNot = True Then
            ' Mirror case for clip-out mode. A second point right of the area leaves only the
            ' horizontal leg at Y1, which is invisible when Y1 is outside vertically.
            If (sngX2 > sngXMax) And (sngY1 < gc_sngGA_Top OrElse sngY1 > sngYMax) Then Exit Function
        End If

        '----- Clipping out

        If bleNot = True Then
            ' Clip-out mode builds a horizontal-first step: along Y1 from X1 to X2, then
            ' vertically to Y2. An x end beyond the left or right edge is replaced by that edge. A
            ' second point past the right edge drops the vertical leg, because that leg would lie
            ' outside.
            If (sngX1 < gc_sngGA_Left) And (sngX2 > sngXMax) Then
                '--- double intercept back
                ReDim Points(1)
                Points(0).X = gc_sngGA_Left
                Points(0).Y = sngY1
                Points(1).X = sngXMax
                Points(1).Y = sngY1
            ElseIf (sngX1 < gc_sngGA_Left) Then
                '--- single intercept back, single intercept out front
                ReDim Points(2)
                Points(0).X = gc_sngGA_Left
                Points(0).Y = sngY1
                Points(1).X = sngX2
                Points(1).Y = sngY1
                Points(2).X = sngX2
                Points(2).Y = sngY2
            ElseIf (sngX2 > sngXMax) Then
                '--- single intercept back, single intercept out front
                ReDim Points(1)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngXMax
                Points(1).Y = sngY1
            Else
                '--- no interception back
                '--- single intercept out front, double intercept out back
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX2
                Points(1).Y = sngY1
                Points(2).X = sngX2
                Points(2).Y = sngY2
            End If

            ' Vertical clipping works by trimming, then clamping. This loop counts how many points
            ' lie above the top.
            For i = 0 To UBound(Points)
                If (Points(i).Y < gc_sngGA_Top) Then
                    sngRetVal += 1
                End If
            Next i

            ' If two or more points are above the top, a whole leg is outside, so only the two
            ' points of the other leg are kept. ReDim Preserve only cuts from the end, so the
            ' reverse-trim-reverse sequence keeps the last two. Example: with Y1 above the top and
            ' (X1,Y1),(X2,Y1),(X2,Y2), the result is (X2,Y1),(X2,Y2).
            If (sngRetVal > 1) Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(1)
                End If
            End If

            ' Any point still above the top moves onto the top edge; in the example above, (X2,Y1)
            ' becomes (X2,Top).
            For v = 0 To UBound(Points)
                If (Points(v).Y < gc_sngGA_Top) Then
                    Points(v).Y = gc_sngGA_Top
                End If
            Next v

            sngRetVal = 0

            ' Repeats the count, trim and clamp against the bottom edge, using the already
            ' top-clipped points.
            For i = 0 To UBound(Points)
                If (Points(i).Y > gc_sngGA_Top + gc_sngGA_Height) Then
                    sngRetVal += 1
                End If
            Next i

            If (sngRetVal > 1) Then
                If sngY1 > gc_sngGA_Top + gc_sngGA_Height Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 > gc_sngGA_Top + gc_sngGA_Height Then
                    ReDim Preserve Points(1)
                End If
            End If

            For v = 0 To UBound(Points)
                If (Points(v).Y > gc_sngGA_Top + gc_sngGA_Height) Then
                    Points(v).Y = gc_sngGA_Top + gc_sngGA_Height
                End If
            Next v
            '----- Clipping in

        ElseIf bleIncl = True Then
            ' Step-in mode builds a vertical-first step: along X1 from Y1 to Y2, then along Y2 to
            ' X2. A first point left of the area drops the vertical leg, and a second point past
            ' the right edge ends the path at the right edge.
            If (sngX1 < gc_sngGA_Left) And (sngX2 > sngXMax) Then
                '--- double intercept back
                ReDim Points(1)
                Points(0).X = gc_sngGA_Left
                Points(0).Y = sngY2
                Points(1).X = sngXMax
                Points(1).Y = sngY2
            ElseIf (sngX1 < gc_sngGA_Left) Then
                '--- single intercept back, single intercept out front
                ReDim Points(1)
                Points(0).X = gc_sngGA_Left
                Points(0).Y = sngY2
                Points(1).X = sngX2
                Points(1).Y = sngY2
            ElseIf (sngX2 > sngXMax) Then
                '--- single intercept back, single intercept out front
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX1
                Points(1).Y = sngY2
                Points(2).X = sngXMax
                Points(2).Y = sngY2
            Else
                '--- no interception back
                '--- single intercept out front, double intercept out back
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX1
                Points(1).Y = sngY2
                Points(2).X = sngX2
                Points(2).Y = sngY2
            End If

            ' Same top and bottom trimming and clamping as in the clip-out branch.
            For i = 0 To UBound(Points)
                If (Points(i).Y < gc_sngGA_Top) Then
                    sngRetVal += 1
                End If
            Next i

            If (sngRetVal > 1) Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(1)
                End If
            End If

            For v = 0 To UBound(Points)
                If (Points(v).Y < gc_sngGA_Top) Then
                    Points(v).Y = gc_sngGA_Top
                End If
            Next v

            sngRetVal = 0

            For i = 0 To UBound(Points)
                If (Points(i).Y > gc_sngGA_Top + gc_sngGA_Height) Then
                    sngRetVal += 1
                End If
            Next i

            If (sngRetVal > 1) Then
                If sngY1 > gc_sngGA_Top + gc_sngGA_Height Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 > gc_sngGA_Top + gc_sngGA_Height Then
                    ReDim Preserve Points(1)
                End If
            End If

            For v = 0 To UBound(Points)
                If (Points(v).Y > gc_sngGA_Top + gc_sngGA_Height) Then
                    Points(v).Y = gc_sngGA_Top + gc_sngGA_Height
                End If
            Next v

        Else

            '----- Clip the x Coordinate

            '----- Clip left
            If (sngX1 < gc_sngGA_Left) Then
                ' - Clip the coordinate to the left edge but avoid a null divisor
                If sngY2 <> sngY1 Then sngY1 = sngY1 + ((sngY2 - sngY1) / ((sngX2 - sngX1) / (gc_sngGA_Left - sngX1)))
                ' The left clip moves Y1 along the line by the fraction (Left - X1)/(X2 - X1). For
                ' example, (0,0)-(100,50) with Left 20 gives Y1 = 50/(100/20) = 10. A horizontal
                ' line keeps its Y. Only the first point is tested against the left edge.
                sngX1 = gc_sngGA_Left
            End If

            '----- Clip right
            If (sngX2 > sngXMax) Then
                '----- Clip the coordinate to the right edge but avoid a null divisor
                If sngY2 <> sngY1 Then sngY2 = sngY2 - ((sngY2 - sngY1) / ((sngX2 - sngX1) / (sngX2 - sngXMax)))
                ' The right clip moves the second point back along the line. For example,
                ' (0,0)-(100,50) with XMax 80 gives Y2 = 50 - 50/(100/20) = 40. Only the second
                ' point is tested against the right edge.
                sngX2 = sngXMax
            End If

            '----- Clip the y Coordinate

            '----- Clip top
            ' Perform only if Clip top orclip bottom are not true
            If (sngY1 < gc_sngGA_Top) Then
                ' Clip the coordinate to the top edge
                If sngY2 - sngY1 <> 0 Then sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                ' Top and bottom clipping run after the x clip and use the moved coordinates, with
                ' X = X1 + (X2-X1)/(Y2-Y1)*(edge - Y1). For example, (0,0)-(40,40) with Top 10
                ' gives X1 = 10 and Y1 = 10. The top block and the bottom block are separate, so a
                ' line crossing both edges is cut at both.
                sngY1 = gc_sngGA_Top
            ElseIf (sngY2 < gc_sngGA_Top) Then
                ' Clip the coordinate to the top edge
                If sngY2 - sngY1 <> 0 OrElse sngY1 > sngYMax Then sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                sngY2 = gc_sngGA_Top

            End If
            '----- Clip bottom
            ' - Perform only if Clip top orclip bottom are not trues
            If (sngY1 > sngYMax) Then
                ' - Clip the coordinate to the bottom edge
                If sngY2 - sngY1 <> 0 Then sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (sngYMax - sngY1) + sngX1
                ' The bottom edge uses the same slope form with sngYMax as the edge; only one
                ' endpoint per edge is moved.
                sngY1 = sngYMax

            ElseIf (sngY2 > sngYMax) Then
                ' - Clip the coordinate to the bottom edge
                If sngY2 - sngY1 <> 0 Then sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (sngYMax - sngY1) + sngX1
                sngY2 = sngYMax
            End If
            ' Assigning to Point converts the Single coordinates to Integer, so the result is
            ' rounded to whole pixels.
            ReDim Points(1)
            Points(0).X = sngX1
            Points(0).Y = sngY1
            Points(1).X = sngX2
            Points(1).Y = sngY2

        End If

        ' All three modes reach this point, so True means a path was produced, even if clamping
        ' has laid it along an edge.
        EditLIne = True

    End Function

End Module
End Namespace
