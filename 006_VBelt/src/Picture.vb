Public Class Picture
    Inherits GarneLor.Picture

    ''' <summary>
    ''' Returns the nonzero lflag from length_cal when the belt calculation fails, otherwise 0.
    ''' Pulley n of LayoutList is kept at index n+1 in cl and p.
    ''' </summary>
    Public Function DrawPicture(ByRef pcb As PictureBox, InputData As InputData, LayoutList As List(Of Layout), Arm As GarneLor.RotationalMove) As Integer
        Try
            Me.canvas = New Bitmap(pcb.Width, pcb.Height)
            Dim g As Graphics = Graphics.FromImage(Me.canvas)

            Dim i As Integer
            Dim sb As SolidBrush
            Dim pent As Pen
            Dim penl As Pen
            Dim pena As Pen

            Dim cl As CalcLength

            Dim x As Single, w As Single, l As Single, cx As Single, cy As Single

            Dim mx As Double
            Dim amx As Single
            Dim my As Single
            Dim amy As Single
            Dim segx As Single
            Dim segy As Single
            Dim sega As Single

            Dim YRatio As Single
            Dim XRatio As Single

            my = 0.0
            l = 0.0
            w = 0.0
            segy = 0.0
            segx = 0.0
            sega = 0.0

            Dim CircleDiameter As Single

            Dim layoutItem As Layout
            Dim lay As Integer


            Dim txtA As Single
            Dim txtW As Single
            Dim texty As Single
            Dim textx As Single

            Dim Font As Font
            Dim txtCaption As Integer

            cl = Main.Calc.CalcLength 'Retrieve information from Main.Calc, and add it into cl variable
            cl.lflag = 0

            '================================================================================================
            For lay = 1 To LayoutList.Count

                layoutItem = LayoutList(lay - 1)

                ' A negative pitch marks a pulley with InOut other than 0. Sizes use the absolute
                ' value, while the sign decides the arrow direction and which side the belt span
                ' touches.
                If layoutItem.InOut = 0 Then cl.R(lay + 1) = layoutItem.Pitch Else cl.R(lay + 1) = layoutItem.Pitch * -1

                cl.X(lay + 1) = layoutItem.Xcoord
                cl.Y(lay + 1) = layoutItem.Ycoord

            Next

            cl.pullyNoMax = LayoutList.Count

            Dim u As New Calc
            Dim beanV As New VBeltBean
            beanV.SpecID = InputData.SpecID
            beanV.FormID = InputData.FormID

            cl = u.length_cal(cl, beanV)

            If cl.lflag <> 0 Then
                g.Dispose()
                Return cl.lflag
            End If

            ' The bounding box in layout units uses half of |R| around each centre, so whole discs
            ' fit.
            mx = Math.Abs(cl.R(2)) 'interpolation

            segx = cl.X(2) + mx / 2
            sega = cl.X(2) - mx / 2
            segy = cl.Y(2) + mx / 2
            my = cl.Y(2) - mx / 2

            For i = 3 To cl.pullyNoMax + 1

                mx = Math.Abs(cl.R(i))

                If cl.X(i) + mx / 2 > segx Then segx = cl.X(i) + mx / 2
                If cl.X(i) - mx / 2 < sega Then sega = cl.X(i) - mx / 2

                If cl.Y(i) + mx / 2 > segy Then
                    segy = cl.Y(i) + mx / 2
                End If

                If cl.Y(i) - mx / 2 < my Then
                    my = cl.Y(i) - mx / 2
                End If

            Next

            'If With Arm ton
            If Arm.No <> 0 Then
                cx = Arm.X
                amx = Arm.X
                cy = Arm.Y
                amy = Arm.Y
                If cx > segx Then segx = cx
                If amx < sega Then sega = amx
                If cy > segy Then segy = cy
                If amy < my Then
                    my = amy
                End If
            End If

            ' Height and width of the box that gets scaled into the picture box.
            l = segy - my   'basic size
            w = segx - sega

            'rounding
            p.xmin = sega
            p.ymax = segy

            For i = 2 To cl.pullyNoMax + 1

                p.gx(i) = cl.X(i) - sega
                p.gy(i) = cl.Y(i) - segy
                ' Screen Y grows downward. After subtracting the top edge every value is 0 or
                ' less, and negating makes it 0 or more.
                p.gy(i) = p.gy(i) * -1   'Rotation upside down

            Next
            ' Placeholder only. After centering it is overwritten with pulley 1's position.
            p.gx(cl.pullyNoMax + 2) = 0
            p.gy(cl.pullyNoMax + 2) = 0

            If Arm.No <> 0 Then
                p.ax = Arm.X - sega
                p.ay = Arm.Y - segy
                p.ay = p.ay * -1   'Rotation upside down
            End If

            ' The factor 0.9 leaves a 10% margin. For example, a 450x260 box with l=200 and w=500
            ' gives YRatio 1.17 and XRatio 0.81, so www=0.81. The smaller ratio keeps both axes
            ' inside.
            YRatio = (pcb.Height / l) * 0.9
            XRatio = (pcb.Width / w) * 0.9

            If YRatio < XRatio Then
                p.www = YRatio
            Else
                p.www = XRatio
            End If

            p.max = cl.pullyNoMax

            For i = 1 To cl.pullyNoMax + 1

                p.wd(i) = cl.R(i) * p.www

            Next

            ' The slot after the last pulley repeats pulley 1's signed size, so the last belt span
            ' closes the loop onto pulley 1.
            p.wd(cl.pullyNoMax + 2) = cl.R(2) * p.www

            For i = 2 To cl.pullyNoMax + 1
                p.gx(i) = p.gx(i) * p.www
                p.gy(i) = p.gy(i) * p.www

            Next

            'If With Arm ton
            If Arm.No <> 0 Then
                p.ax = p.ax * p.www
                p.ay = p.ay * p.www
                ' The arm values are scaled by the same factor as the pulleys so they stay
                ' aligned.
                p.al = p.al * p.www
            End If

            mx = Math.Abs(p.wd(1) / 2)
            segx = p.gx(1) + mx
            segy = p.gy(1) + mx

            For i = 2 To cl.pullyNoMax + 1
                mx = Math.Abs(p.wd(i) / 2)
                If p.gx(i) + mx > segx Then segx = p.gx(i) + mx
                If p.gy(i) + mx > segy Then
                    segy = p.gy(i) + mx
                End If
            Next

            'If With Arm ton
            If Arm.No <> 0 Then
                If p.ax > segx Then segx = p.ax
                If p.ay > segy Then segy = p.ay
            End If


            'Centering the Layout coordinate system
            p.xdif = (450 - segx) / 2
            p.ydif = (260 - segy) / 2

            For i = 2 To cl.pullyNoMax + 1
                p.gx(i) = p.gx(i) + p.xdif
                p.gy(i) = p.gy(i) + p.ydif
            Next

            p.gx(cl.pullyNoMax + 2) = p.gx(2)
            p.gy(cl.pullyNoMax + 2) = p.gy(2)

            'If With Arm ton
            If Arm.No <> 0 Then
                p.ax = p.ax + p.xdif
                p.ay = p.ay + p.ydif
            End If

            sb = New SolidBrush(Me.GetArgbCollor("#0071bb"))
            pent = New Pen(Color.Black, 1)
            penl = New Pen(Color.Black, 1)
            pena = New Pen(Color.Blue, 1)
            Dim pen2 As Pen = New Pen(Color.White, 2)

            Dim pen3 As Pen = New Pen(Color.White, 2)
            Dim pen4 As Pen = New Pen(Color.Red, 1)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            'Create the Arrow
            penl.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3)
            pen3.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3)

            ' Pulleys whose pitch sign differs from pulley 1 turn the opposite way, so their arrow
            ' sweep is reversed.
            Dim lastdir As Integer

            For i = 2 To cl.pullyNoMax + 1

                ' The arrow arc sits inside the disc at 1/1.2 of its diameter. It starts at the
                ' top (-90) and sweeps a quarter turn.
                x = p.gx(i) - (Math.Abs(p.wd(i) / 2) / 1.2)

                txtW = p.gy(i) - (Math.Abs(p.wd(i) / 2) / 1.2)

                CircleDiameter = Math.Abs(p.wd(i)) / 1.2
                txtA = Math.Abs(p.wd(i)) / 1.2

                If i = 2 Then
                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    If InputData.Rotation = 0 Then '⇐
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, 90)

                    Else '⇒
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, -90)

                    End If

                    'The last direction will always be the same as the first pully direction
                    If p.wd(i) < 0 Then lastdir = -1 Else lastdir = 1

                End If

                '============================
                If p.wd(i) * lastdir < 0 Then

                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    If InputData.Rotation = 0 Then
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, -90)
                    Else
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, 90)
                    End If

                Else
                    g.FillEllipse(sb, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                    If InputData.Rotation = 0 Then '⇐
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, 90)

                    Else '⇒
                        g.DrawArc(pen3, x, txtW, CircleDiameter, txtA, -90, -90)

                    End If
                End If

                g.DrawEllipse(pent, p.gx(i) - Math.Abs(p.wd(i) / 2), p.gy(i) - Math.Abs(p.wd(i) / 2), Math.Abs(p.wd(i)), Math.Abs(p.wd(i)))

                Font = New Font("consolas", 7)
                txtCaption = i - 1
                g.DrawString(txtCaption.ToString, Font, Brushes.White, p.gx(i), p.gy(i))
                Font.Dispose()

                ' Tangent points use signed sizes, so a negative pulley is touched on the opposite
                ' side. When i is the last pulley, i+1 is the copy of pulley 1.
                x = p.gx(i) - (p.wd(i) / 2 * Math.Sin((cl.ang3(i - 1))))

                txtW = p.gy(i) - (p.wd(i) / 2 * Math.Cos(cl.ang3(i - 1)))

                textx = p.gx(i + 1) - (p.wd(i + 1) / 2 * Math.Sin(cl.ang3(i - 1)))
                texty = p.gy(i + 1) - (p.wd(i + 1) / 2 * Math.Cos(cl.ang3(i - 1)))

                g.DrawLine(pena, x, txtW, textx, texty)

            Next i

            'If With Arm ton
            If Arm.No <> 0 Then
                p.az = Arm.No
                ' Pulley Arm.No is stored at index Arm.No+1. p.az is kept for DrawTension.
                g.DrawLine(pen4, p.ax, p.ay, p.gx(p.az + 1), p.gy(p.az + 1))
            End If

            ' The axis arrows are fixed at the bottom-left corner: 50 px for X and 40 px for Y.
            g.DrawLine(penl, 10, pcb.Height - 10, 60, pcb.Height - 10)
            g.DrawLine(penl, 10, pcb.Height - 10, 10, pcb.Height - 50)

            Dim f As Font
            f = New Font("Source Code Pro", 6)

            g.DrawString("Y", f, Brushes.Black, 1, pcb.Height - 30)
            g.DrawString("X", f, Brushes.Black, 30, pcb.Height - 10)
            f.Dispose()

            pent.Dispose()
            penl.Dispose()
            pena.Dispose()
            pen2.Dispose()
            pen3.Dispose()
            pen4.Dispose()
            g.Dispose()
            sb.Dispose()

            ' The canvas stays in Me.canvas so DrawTension and DrawSpring can draw over it. They
            ' must run after this method.
            pcb.Image = Me.canvas

            Return 0

        Finally

        End Try


    End Function

    ''' <summary>
    ''' This inverts the DrawPicture transform using the p values it left behind. For example,
    ''' gx=125, xdif=25, www=0.5 and xmin=10 give X=210. The returned list is the same instance as
    ''' LayoutList, so the caller's list changes too.
    ''' </summary>
    Public Function AdjustScale(PictureField As GarneLor.PictureField, LayoutList As List(Of Layout)) As List(Of Layout)
        Dim result As New List(Of Layout)
        result = LayoutList

        For intIndex As Integer = 0 To PictureField.max - 1
            Dim Layout As Layout = LayoutList(intIndex)
            Layout.Xcoord = ((p.gx(intIndex + 2) - p.xdif) / p.www) + p.xmin
            Dim yCoord As Single = p.gy(intIndex + 2)
            yCoord -= p.ydif
            ' Undoes the upside-down flip applied in DrawPicture.
            yCoord = -yCoord
            Layout.Ycoord = (yCoord / p.www) + p.ymax
            LayoutList(intIndex) = Layout
        Next

        Return result
    End Function

    ''' <summary>
    ''' Draws a line from the arm pulley (p.az+1) to the tension point over the existing canvas.
    ''' CInt rounds the point to whole layout units before conversion.
    ''' </summary>
    Public Function DrawTension(ByRef pcb As PictureBox, Arm As GarneLor.RotationalMove, CalcTension As GarneLor.CalcTension) As Integer
        Dim g As Graphics = Graphics.FromImage(Me.canvas)
        Dim No As Integer

        No = Arm.No
        Dim q() As Single = New Single(2) {}

        q = ToGraphic(p, CInt(CalcTension.qx), CInt(CalcTension.qy))

        Dim pen4 As Pen
        pen4 = New Pen(Color.Aqua, 1)
        g.DrawLine(pen4, p.gx(p.az + 1), p.gy(p.az + 1), q(0), q(1))
        pen4.Dispose()
        g.Dispose()

        pcb.Image = Me.canvas
        Return 0
    End Function

    ''' <summary>
    ''' Draws a line between the two spring end points over the existing canvas, after rounding them
    ''' with CInt.
    ''' </summary>
    Public Function DrawSpring(ByRef pcb As PictureBox, Arm As GarneLor.RotationalMove, CalcSpring As GarneLor.CalcSpring) As Integer
        Dim g As Graphics = Graphics.FromImage(Me.canvas)
        Dim No As Integer

        No = Arm.No
        Dim xy0() As Single = New Single(2) {}
        Dim xy1() As Single = New Single(2) {}

        xy0 = ToGraphic(p, CInt(CalcSpring.sx0), CInt(CalcSpring.sy0))
        xy1 = ToGraphic(p, CInt(CalcSpring.sx1), CInt(CalcSpring.sy1))

        Dim pen4 As Pen
        pen4 = New Pen(Color.Green, 1)
        g.DrawLine(pen4, xy0(0), xy0(1), xy1(0), xy1(1))
        pen4.Dispose()
        g.Dispose()
        pcb.Image = Me.canvas
        Return 0
    End Function

End Class
