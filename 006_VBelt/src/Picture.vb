''' <summary>
''' Renders a V-belt pulley layout onto a PictureBox and maps points between layout and screen
''' coordinates. DrawPicture copies the layouts into the CalcLength arrays and runs the belt-length
''' calculation. It then shifts, flips, scales and centres the pulleys in the inherited p fields
''' before drawing pulleys, rotation arrows, belt segments, an optional arm and axis markers on
''' Me.canvas. AdjustScale reverses that same transform to turn screen positions held in p back into
''' layout coordinates. DrawTension and DrawSpring add lines to the canvas left by DrawPicture and
''' reuse its p state, so DrawPicture has to run first.
''' </summary>
Public Class Picture
    Inherits GarneLor.Picture

    ''' <summary>
    ''' Returns 0 after drawing, or the nonzero lflag from length_cal, in which case nothing is
    ''' drawn and pcb keeps its previous image.
    ''' </summary>
    Public Function DrawPicture(ByRef pcb As PictureBox, InputData As InputData, LayoutList As List(Of Layout), Arm As GarneLor.RotationalMove) As Integer
        Try
            Me.canvas = New Bitmap(pcb.Width, pcb.Height)
            Dim g As Graphics = Graphics.FromImage(Me.canvas)

            Dim i As Integer
            Dim sb As SolidBrush
            Dim outlinePen As Pen
            Dim axisPen As Pen
            Dim beltPen As Pen

            Dim cl As CalcLength

            Dim x1 As Single, width As Single, height As Single, armX As Single, armY As Single

            Dim pulleySize As Double
            Dim yMin As Single
            Dim xMax As Single
            Dim yMax As Single
            Dim xMin As Single

            Dim YRatio As Single
            Dim XRatio As Single

            yMin = 0.0
            height = 0.0
            width = 0.0
            yMax = 0.0
            xMax = 0.0
            xMin = 0.0

            Dim arcSize As Single

            Dim layoutItem As Layout
            Dim lay As Integer


            Dim y1 As Single
            Dim y2 As Single
            Dim x2 As Single

            Dim labelFont As Font
            Dim txtCaption As Integer

            cl = Main.Calc.CalcLength 'Retrieve information from Main.Calc, and add it into cl variable
            ' Clearing lflag first means any nonzero value seen after length_cal was set by this
            ' call.
            cl.lflag = 0

            '================================================================================================
            For lay = 1 To LayoutList.Count

                layoutItem = LayoutList(lay - 1)

                ' Pulleys occupy indices 2 to Count+1 in the cl arrays; an InOut other than 0
                ' stores the pitch negated, and that sign later decides which side the belt
                ' touches and which way the arrow turns.
                If layoutItem.InOut = 0 Then cl.R(lay + 1) = layoutItem.Pitch Else cl.R(lay + 1) = layoutItem.Pitch * -1

                cl.X(lay + 1) = layoutItem.Xcoord
                cl.Y(lay + 1) = layoutItem.Ycoord

            Next

            cl.pullyNoMax = LayoutList.Count

            Dim u As New Calc
            Dim beanV As New VBeltBean
            beanV.SpecID = InputData.SpecID
            beanV.FormID = InputData.FormID

            ' The returned cl carries the ang3 angles that the drawing loop uses to place belt
            ' segments.
            cl = u.length_cal(cl, beanV)

            If cl.lflag <> 0 Then
                g.Dispose()
                Return cl.lflag
            End If

            ' Pitch is treated as a diameter, so half its absolute value bounds each pulley; a
            ' pulley at X=100 with pitch -80 spans X 60 to 140.
            pulleySize = Math.Abs(cl.R(2))

            xMax = cl.X(2) + pulleySize / 2
            xMin = cl.X(2) - pulleySize / 2
            yMax = cl.Y(2) + pulleySize / 2
            yMin = cl.Y(2) - pulleySize / 2

            For i = 3 To cl.pullyNoMax + 1

                pulleySize = Math.Abs(cl.R(i))

                If cl.X(i) + pulleySize / 2 > xMax Then xMax = cl.X(i) + pulleySize / 2
                If cl.X(i) - pulleySize / 2 < xMin Then xMin = cl.X(i) - pulleySize / 2

                If cl.Y(i) + pulleySize / 2 > yMax Then
                    yMax = cl.Y(i) + pulleySize / 2
                End If

                If cl.Y(i) - pulleySize / 2 < yMin Then
                    yMin = cl.Y(i) - pulleySize / 2
                End If

            Next

            ' With an arm
            If Arm.No <> 0 Then
                ' The arm pivot widens the bounding box so it stays inside the picture.
                armX = Arm.X
                armY = Arm.Y
                If armX > xMax Then xMax = armX
                If armX < xMin Then xMin = armX
                If armY > yMax Then yMax = armY
                If armY < yMin Then
                    yMin = armY
                End If
            End If

            height = yMax - yMin
            width = xMax - xMin

            ' xMin and yMax are kept in p so AdjustScale can undo the shift.
            p.xmin = xMin
            p.ymax = yMax

            For i = 2 To cl.pullyNoMax + 1

                ' Subtracting xMin and yMax and then negating Y puts the box's top-left corner at
                ' the origin, with Y growing downward as screen pixels do.
                p.gx(i) = cl.X(i) - xMin
                p.gy(i) = cl.Y(i) - yMax
                p.gy(i) = p.gy(i) * -1   'Rotation upside down

            Next
            p.gx(cl.pullyNoMax + 2) = 0
            p.gy(cl.pullyNoMax + 2) = 0

            If Arm.No <> 0 Then
                p.ax = Arm.X - xMin
                p.ay = Arm.Y - yMax
                p.ay = p.ay * -1   'Rotation upside down
            End If

            ' The factor 0.9 leaves a 10% margin. For example, a 450x260 box with height=200 and
            ' width=500 gives YRatio 1.17 and XRatio 0.81, so www=0.81. The smaller ratio keeps
            ' both axes inside.
            YRatio = (pcb.Height / height) * 0.9
            XRatio = (pcb.Width / width) * 0.9

            If YRatio < XRatio Then
                p.www = YRatio
            Else
                p.www = XRatio
            End If

            p.max = cl.pullyNoMax

            For i = 1 To cl.pullyNoMax + 1

                ' wd keeps the sign of R, so scaled widths still mark which pulleys are negated.
                p.wd(i) = cl.R(i) * p.www

            Next

            ' The slot after the last pulley repeats the first pulley's width so the final belt
            ' segment can close the loop back to pulley 1.
            p.wd(cl.pullyNoMax + 2) = cl.R(2) * p.www

            For i = 2 To cl.pullyNoMax + 1
                p.gx(i) = p.gx(i) * p.www
                p.gy(i) = p.gy(i) * p.www

            Next

            ' With an arm
            If Arm.No <> 0 Then
                p.ax = p.ax * p.www
                p.ay = p.ay * p.www
                p.al = p.al * p.www
            End If

            pulleySize = Math.Abs(p.wd(1) / 2)
            ' The right and bottom edges of the scaled drawing are found again so it can be
            ' centred.
            xMax = p.gx(1) + pulleySize
            yMax = p.gy(1) + pulleySize

            For i = 2 To cl.pullyNoMax + 1
                pulleySize = Math.Abs(p.wd(i) / 2)
                If p.gx(i) + pulleySize > xMax Then xMax = p.gx(i) + pulleySize
                If p.gy(i) + pulleySize > yMax Then
                    yMax = p.gy(i) + pulleySize
                End If
            Next

            ' With an arm
            If Arm.No <> 0 Then
                If p.ax > xMax Then xMax = p.ax
                If p.ay > yMax Then yMax = p.ay
            End If


            'Centering the Layout coordinate system
            p.xdif = (450 - xMax) / 2
            p.ydif = (260 - yMax) / 2

            For i = 2 To cl.pullyNoMax + 1
                p.gx(i) = p.gx(i) + p.xdif
                p.gy(i) = p.gy(i) + p.ydif
            Next

            ' Copying the first pulley's final position into the extra slot lets the loop's i+1
            ' lookup at the last pulley reach back to pulley 1.
            p.gx(cl.pullyNoMax + 2) = p.gx(2)
            p.gy(cl.pullyNoMax + 2) = p.gy(2)

            ' With an arm
            If Arm.No <> 0 Then
                p.ax = p.ax + p.xdif
                p.ay = p.ay + p.ydif
            End If

            sb = New SolidBrush(Me.GetArgbCollor("#0071bb"))
            outlinePen = New Pen(Color.Black, 1)
            axisPen = New Pen(Color.Black, 1)
            beltPen = New Pen(Color.Blue, 1)
            Dim arrowPen As Pen = New Pen(Color.White, 2)
            Dim armPen As Pen = New Pen(Color.Red, 1)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            'Create the Arrow
            axisPen.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3)
            arrowPen.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3)

            Dim lastdir As Integer

            ' Each pass draws pulley i, its direction arrow, its number and the belt segment from
            ' it to the next pulley.
            For i = 2 To cl.pullyNoMax + 1

                ' The arrow arc sits on a circle 1/1.2 of the pulley diameter, so a 60-pixel
                ' pulley gets a 50-pixel arc square inside its rim.
                x1 = p.gx(i) - (Math.Abs(p.wd(i) / 2) / 1.2)

                y1 = p.gy(i) - (Math.Abs(p.wd(i) / 2) / 1.2)

                arcSize = Math.Abs(p.wd(i)) / 1.2

                If i = 2 Then
                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    ' Arcs start at -90 degrees, the top of the circle; in GDI+'s Y-down
                    ' coordinates a sweep of 90 runs clockwise and -90 counterclockwise.
                    If InputData.Rotation = 0 Then '⇐
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, 90)

                    Else '⇒
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, -90)

                    End If

                    'The last direction will always be the same as the first pully direction
                    If p.wd(i) < 0 Then lastdir = -1 Else lastdir = 1

                End If

                '============================
                If p.wd(i) * lastdir < 0 Then

                    ' A pulley whose sign differs from the first pulley's is wrapped from the
                    ' other side of the belt and turns the opposite way, so its arc sweep is
                    ' reversed relative to the Rotation setting.
                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    If InputData.Rotation = 0 Then
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, -90)
                    Else
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, 90)
                    End If

                Else
                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    If InputData.Rotation = 0 Then '⇐
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, 90)

                    Else '⇒
                        g.DrawArc(arrowPen, x1, y1, arcSize, arcSize, -90, -90)

                    End If
                End If

                g.DrawEllipse(outlinePen, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                labelFont = New Font("consolas", 7)
                ' Labels count from 1 because pulleys start at index 2.
                txtCaption = i - 1
                g.DrawString(txtCaption.ToString, labelFont, Brushes.White, p.gx(i), p.gy(i))
                labelFont.Dispose()

                ' Contact points are offset from each centre by half the signed width along ang3,
                ' so a negative width puts the contact on the opposite side of that pulley.
                x1 = p.gx(i) - (p.wd(i) / 2 * Math.Sin((cl.ang3(i - 1))))

                y1 = p.gy(i) - (p.wd(i) / 2 * Math.Cos(cl.ang3(i - 1)))

                x2 = p.gx(i + 1) - (p.wd(i + 1) / 2 * Math.Sin(cl.ang3(i - 1)))
                y2 = p.gy(i + 1) - (p.wd(i + 1) / 2 * Math.Cos(cl.ang3(i - 1)))

                g.DrawLine(beltPen, x1, y1, x2, y2)

            Next i

            ' With an arm
            If Arm.No <> 0 Then
                p.az = Arm.No
                ' The arm line ends at pulley number Arm.No, stored in p.az for DrawTension to
                ' reuse.
                g.DrawLine(armPen, p.ax, p.ay, p.gx(p.az + 1), p.gy(p.az + 1))
            End If

            ' The axis markers sit at fixed pixel offsets from the bottom-left corner and ignore
            ' the layout scaling.
            g.DrawLine(axisPen, 10, pcb.Height - 10, 60, pcb.Height - 10)
            g.DrawLine(axisPen, 10, pcb.Height - 10, 10, pcb.Height - 50)

            Dim axisFont As Font
            axisFont = New Font("Source Code Pro", 6)

            g.DrawString("Y", axisFont, Brushes.Black, 1, pcb.Height - 30)
            g.DrawString("X", axisFont, Brushes.Black, 30, pcb.Height - 10)
            axisFont.Dispose()

            outlinePen.Dispose()
            axisPen.Dispose()
            beltPen.Dispose()
            arrowPen.Dispose()
            armPen.Dispose()
            g.Dispose()
            sb.Dispose()

            ' The bitmap stays in Me.canvas so DrawTension and DrawSpring can draw onto it later.
            pcb.Image = Me.canvas

            Return 0

        Finally

        End Try


    End Function

    ''' <summary>
    ''' Returns the same list object it was given, with each of the first PictureField.max items
    ''' overwritten from the screen positions in p.
    ''' </summary>
    Public Function AdjustScale(PictureField As GarneLor.PictureField, LayoutList As List(Of Layout)) As List(Of Layout)
        Dim result As New List(Of Layout)
        result = LayoutList

        For intIndex As Integer = 0 To PictureField.max - 1
            Dim Layout As Layout = LayoutList(intIndex)
            ' Inverse of DrawPicture's transform: with www 0.81, xdif 10 and xmin -50, a gx of 91
            ' gives (91-10)/0.81 - 50 = 50.
            Layout.Xcoord = ((p.gx(intIndex + 2) - p.xdif) / p.www) + p.xmin
            Dim yCoord As Single = p.gy(intIndex + 2)
            yCoord -= p.ydif
            ' Removing the centring offset and negating restores upward Y before unscaling and
            ' adding back ymax.
            yCoord = -yCoord
            Layout.Ycoord = (yCoord / p.www) + p.ymax
            ' Writing the item back keeps the change even if Layout is a value type.
            LayoutList(intIndex) = Layout
        Next

        Return result
    End Function

    Public Function DrawTension(ByRef pcb As PictureBox, Arm As GarneLor.RotationalMove, CalcTension As GarneLor.CalcTension) As Integer
        ' Draws on the bitmap from DrawPicture, which must already have run with an arm so that
        ' canvas and p.az are set.
        Dim g As Graphics = Graphics.FromImage(Me.canvas)
        Dim q() As Single = New Single(2) {}

        ' CInt rounds the calculated point to whole units before ToGraphic maps it into picture
        ' coordinates.
        q = ToGraphic(p, CInt(CalcTension.qx), CInt(CalcTension.qy))

        Dim tensionPen As Pen
        tensionPen = New Pen(Color.Aqua, 1)
        ' The tension line runs from the arm's pulley to the mapped point.
        g.DrawLine(tensionPen, p.gx(p.az + 1), p.gy(p.az + 1), q(0), q(1))
        tensionPen.Dispose()
        g.Dispose()

        pcb.Image = Me.canvas
        Return 0
    End Function

    Public Function DrawSpring(ByRef pcb As PictureBox, Arm As GarneLor.RotationalMove, CalcSpring As GarneLor.CalcSpring) As Integer
        Dim g As Graphics = Graphics.FromImage(Me.canvas)
        Dim xy0() As Single = New Single(2) {}
        Dim xy1() As Single = New Single(2) {}

        ' Both spring endpoints go through the same rounding and mapping as the tension point, and
        ' the line joins them directly.
        xy0 = ToGraphic(p, CInt(CalcSpring.sx0), CInt(CalcSpring.sy0))
        xy1 = ToGraphic(p, CInt(CalcSpring.sx1), CInt(CalcSpring.sy1))

        Dim springPen As Pen
        springPen = New Pen(Color.Green, 1)
        g.DrawLine(springPen, xy0(0), xy0(1), xy1(0), xy1(1))
        springPen.Dispose()
        g.Dispose()
        pcb.Image = Me.canvas
        Return 0
    End Function

End Class
