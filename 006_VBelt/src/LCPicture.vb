' Draws a pulley layout into a new bitmap shown in a PictureBox, and maps points between layout
' coordinates and that drawing. DrawPicture loads the layouts into the shared CalcLength object
' and runs length_cal to get the belt angles. It then fits the pulleys and the optional arm point
' into the picture: it shifts them by the minimum x and maximum y, flips y, scales, centres and
' draws. The origin, scale and offsets it leaves in p are what AdjustScale uses to turn drawn
' positions back into layout coordinates. DrawTension and DrawSpring each add one line onto the
' same canvas, so they rely on DrawPicture having run first.
Imports ClassLibrary

Public Class LCPicture
    Inherits GarneLor.LCPicture

    ''' <summary>
    ''' プーリレイアウト図面の作成
    ''' </summary>
    ''' <param name="pcb"></param>
    ''' <param name="LayoutList"></param>
    ''' <param name="Arm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function DrawPicture(ByRef pcb As System.Windows.Forms.PictureBox,
                                          ByVal InputData As InputData,
                                          ByVal LayoutList As List(Of Layout),
                                          ByVal Arm As GarneLor.RotationalMove) As Integer
        Dim firstSign As Integer = 0 'プーリ符号のフラグプラス1
        Dim g As Graphics = Nothing
        Try
            canvas = New System.Drawing.Bitmap(pcb.Width, pcb.Height)
            g = Graphics.FromImage(canvas)
            Dim pulleySize As Double

            Dim yMin As Single = 0.0
            Dim height As Single
            Dim xMin As Single = 0.0
            Dim xMax As Single
            Dim yMax As Single = 0.0

            xMax = 0.0
            height = 0.0
            xMin = 0.0
            yMin = 0.0
            yMax = 0.0

            Dim wCalcLength As CalcLength = Main.LCCalc.CalcLength
            ' lflag starts at 0. Any non-zero value after length_cal ends the drawing and is
            ' returned.
            wCalcLength.lflag = 0
            For i As Integer = 1 To LayoutList.Count
                Dim layout = LayoutList(i - 1) '0スタート
                ' List entry k (0-based) goes to array index k + 2: the first layout goes to index
                ' 2, the third to index 4. The stored value is the pitch, negated when InOut is
                ' non-zero. That sign later decides which side of the pulley the belt line
                ' touches.
                If layout.InOut = 0 Then
                    wCalcLength.R(i + 1) = layout.Pitch
                Else
                    wCalcLength.R(i + 1) = layout.Pitch * -1
                End If
                wCalcLength.X(i + 1) = layout.Xcoord
                wCalcLength.Y(i + 1) = layout.Ycoord
            Next
            ' pullyNoMax is the pulley count, so the filled indices run from 2 to pullyNoMax + 1.
            wCalcLength.pullyNoMax = LayoutList.Count

            '  ベルトの倍角度計算
            Dim VCalc As New LCCalc
            Dim wVBeltBean As New VBeltBean
            wVBeltBean.SpecID = InputData.SpecID
            wVBeltBean.FormID = InputData.FormID
            ' The bean passes the spec and form of InputData to length_cal. The returned object
            ' replaces wCalcLength and supplies the ang3 angles used for the belt lines.
            wCalcLength = VCalc.length_cal(wCalcLength, wVBeltBean)
            If wCalcLength.lflag <> 0 Then
                ' A non-zero lflag is returned before anything is drawn, so pcb.Image keeps its
                ' previous image. A result of 0 means the picture was drawn.
                Return wCalcLength.lflag
            End If

            '座標の最大最小値と画面補正
            pulleySize = Math.Abs(wCalcLength.R(2))
            xMax = wCalcLength.X(2) + (pulleySize / 2)
            xMin = wCalcLength.X(2) - (pulleySize / 2)
            yMax = wCalcLength.Y(2) + (pulleySize / 2)
            yMin = wCalcLength.Y(2) - (pulleySize / 2)

            For i As Integer = 3 To wCalcLength.pullyNoMax + 1
                pulleySize = Math.Abs(wCalcLength.R(i))
                If wCalcLength.X(i) + (pulleySize / 2) > xMax Then
                    xMax = wCalcLength.X(i) + (pulleySize / 2)
                End If
                If wCalcLength.X(i) - (pulleySize / 2) < xMin Then
                    xMin = wCalcLength.X(i) - (pulleySize / 2)
                End If
                If wCalcLength.Y(i) + (pulleySize / 2) > yMax Then
                    yMax = wCalcLength.Y(i) + (pulleySize / 2)
                End If
                If wCalcLength.Y(i) - (pulleySize / 2) < yMin Then
                    yMin = wCalcLength.Y(i) - (pulleySize / 2)
                End If
            Next

            ' When Arm.No is non-zero, the arm point is added to the bounds as a single point with
            ' no size.
            If Arm.No <> 0 Then
                'アーム部分の最大値
                Dim armX As Single = CSng(Arm.X)
                Dim armY As Single = CSng(Arm.Y)

                If armX > xMax Then
                    xMax = armX
                End If
                If armX < xMin Then
                    xMin = armX
                End If
                If armY > yMax Then
                    yMax = armY
                End If
                If armY < yMin Then
                    yMin = armY
                End If

            End If

            '最大座標幅
            height = yMax - yMin
            ' From here on xMax holds the width of the bounds and height their height. xmin and
            ' ymax keep the origin so that AdjustScale can reverse the mapping.
            xMax = xMax - xMin
            ' Only xMin and yMax are kept as the origin, because the mapping below measures x from
            ' the left edge and y down from the top edge.
            p.xmin = xMin
            p.ymax = yMax

            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                p.gx(i) = wCalcLength.X(i) - xMin
                ' Subtracting yMax and then negating flips the y axis for screen drawing. With
                ' yMax 100, a pulley at y 40 gets 60, which is 60 units below the top.
                p.gy(i) = wCalcLength.Y(i) - yMax
                p.gy(i) = -p.gy(i)
            Next

            ' The slot after the last pulley is zeroed here and later set to a copy of the first
            ' pulley. This lets the loop that draws belt lines from i to i + 1 close back onto
            ' pulley 1.
            p.gx(wCalcLength.pullyNoMax + 2) = 0
            p.gy(wCalcLength.pullyNoMax + 2) = 0

            If Arm.No <> 0 Then
                p.ax = CSng(Arm.X - xMin)
                p.ay = CSng(Arm.Y - yMax)
                p.ay = -p.ay
            End If


            '画面に入れる位置と倍率
            Dim yRatio As Single = pcb.Height / height * 0.9
            ' The scale is 90 percent of the smaller fit ratio, so the layout fits both ways with
            ' a margin. For a 450 by 260 box and a 500 by 200 extent, xRatio is 0.81 and yRatio is
            ' about 1.17, so www becomes 0.81.
            Dim xRatio As Single = pcb.Width / xMax * 0.9
            If yRatio < xRatio Then
                p.www = yRatio
            Else
                p.www = xRatio
            End If

            p.max = wCalcLength.pullyNoMax

            '１番目のプーリは列座標を補正する
            For i As Integer = 1 To wCalcLength.pullyNoMax + 1
                ' Each value is scaled by www with its sign kept. Drawing uses its absolute value
                ' as the circle size.
                p.wd(i) = CSng(wCalcLength.R(i) * p.www)
            Next
            ' The extra slot gets the first pulley's scaled value, so the closing belt line ends
            ' on pulley 1 with the right offset.
            p.wd(wCalcLength.pullyNoMax + 2) = CSng(wCalcLength.R(2) * p.www)

            '座標補正
            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                p.gx(i) = p.gx(i) * p.www
                p.gy(i) = p.gy(i) * p.www
            Next

            If Arm.No <> 0 Then
                p.ax = p.ax * p.www
                p.ay = p.ay * p.www
                p.al = p.al * p.www
            End If

            '中心に寄せる
            pulleySize = Math.Abs(p.wd(1) / 2)
            ' The scaled extents are measured again on the right and bottom only. After the origin
            ' shift, the left and top edges already sit at 0.
            xMax = p.gx(1) + pulleySize
            yMax = p.gy(1) + pulleySize
            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                pulleySize = Math.Abs(p.wd(i) / 2)
                If p.gx(i) + pulleySize > xMax Then
                    xMax = p.gx(i) + pulleySize
                End If
                If p.gy(i) + pulleySize > yMax Then
                    yMax = p.gy(i) + pulleySize
                End If
            Next

            If Arm.No <> 0 Then
                If p.ax > xMax Then
                    xMax = p.ax
                End If
                If p.ay > yMax Then
                    yMax = p.ay
                End If
            End If

            '中央にプーリがくるよう座標調整
            p.xdif = (450 - xMax) / 2
            ' The offsets centre the extent in a fixed 450 by 260 area rather than in the
            ' PictureBox size. For example, an extent 400 wide gives xdif 25, which places the
            ' drawing from 25 to 425.
            p.ydif = (260 - yMax) / 2

            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                p.gx(i) = p.gx(i) + p.xdif
                p.gy(i) = p.gy(i) + p.ydif
            Next

            ' The slot after the last pulley now mirrors the centred position of the first pulley,
            ' ready for the closing belt line.
            p.gx(wCalcLength.pullyNoMax + 2) = p.gx(2)
            p.gy(wCalcLength.pullyNoMax + 2) = p.gy(2)


            ' The arm point gets the same scale and offsets as the pulleys, so it lines up with
            ' them.
            If Arm.No <> 0 Then
                p.ax = p.ax + p.xdif
                p.ay = p.ay + p.ydif
            End If

            Dim pulleyBrush As New System.Drawing.SolidBrush(GetArgbCollor("#0071bb"))
            Dim outlinePen As New Pen(Color.Black, 1)
            Dim axisPen As New Pen(Color.Black, 1)
            Dim beltPen As New Pen(Color.Blue, 1)
            Dim armPen As New Pen(Color.Red, 1)

            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            ' Only axisPen gets the arrow cap, so only the two axis lines end in arrows.
            axisPen.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(3, 3)

            Dim x2 As Single
            Dim y2 As Single
            Dim x1 As Single
            Dim y1 As Single
            Dim pulleyNo As Integer
            For i As Integer = 2 To wCalcLength.pullyNoMax + 1


                '半径と回転の方向(1プーリ・2プーリ　同じ条件で描く)
                If i = 2 Then
                    ' FillEllipse and DrawEllipse take a top-left corner and a size. The centre is
                    ' therefore moved back by half the absolute scaled value on both axes.
                    g.FillEllipse(pulleyBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                    ' firstSign keeps the sign of the first pulley's scaled value, which the later
                    ' pulleys are compared against.
                    If p.wd(i) < 0 Then
                        firstSign = -1
                    Else
                        firstSign = 1
                    End If
                End If

                If p.wd(i) * firstSign < 0 Then
                    g.FillEllipse(pulleyBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                Else
                    g.FillEllipse(pulleyBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                End If

                g.DrawEllipse(outlinePen, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))

                Dim labelFont As New Font("consolas", 7)
                ' Labels are 1-based: array index 2 is drawn as pulley 1, in white, with the text
                ' starting at the pulley centre.
                pulleyNo = i - 1
                g.DrawString(pulleyNo.ToString(), labelFont, Brushes.White, p.gx(i), p.gy(i))
                labelFont.Dispose()

                '直線経路描画
                x1 = CSng(p.gx(i) - p.wd(i) / 2 * Math.Sin(wCalcLength.ang3(i - 1)))
                ' Each belt segment runs from pulley i to pulley i + 1 at angle ang3(i - 1). Both
                ' ends are offset from their centres by half the signed scaled value along the
                ' sine and cosine of that angle, so a negative value puts the end on the opposite
                ' side. The last segment reaches the extra slot, which holds the first pulley.
                y1 = CSng(p.gy(i) - p.wd(i) / 2 * Math.Cos(wCalcLength.ang3(i - 1)))
                x2 = CSng(p.gx(i + 1) - p.wd(i + 1) / 2 * Math.Sin(wCalcLength.ang3(i - 1)))
                y2 = CSng(p.gy(i + 1) - p.wd(i + 1) / 2 * Math.Cos(wCalcLength.ang3(i - 1)))
                g.DrawLine(beltPen, x1, y1, x2, y2)
            Next

            '角度保持線描画
            If Arm.No <> 0 Then

                ' p.az stays set after drawing, and DrawTension uses it to pick its pulley. Arm.No
                ' n selects array index n + 1, which is the pulley labelled n.
                p.az = Arm.No

                g.DrawLine(armPen, p.ax, p.ay, p.gx(p.az + 1), p.gy(p.az + 1))

            End If


            '左下のｘｙ軸の描画
            g.DrawLine(axisPen, 10, pcb.Height - 10, 60, pcb.Height - 10)
            ' The two axis lines start 10 pixels in from the bottom-left corner. X runs 50 pixels
            ' to the right and Y runs 40 pixels up.
            g.DrawLine(axisPen, 10, pcb.Height - 10, 10, pcb.Height - 50)

            Dim axisFont As New Font("Source Code Pro", 6)
            g.DrawString("Y", axisFont, Brushes.Black, 1, pcb.Height - 30)
            g.DrawString("X", axisFont, Brushes.Black, 30, pcb.Height - 10)
            axisFont.Dispose()

            outlinePen.Dispose()
            axisPen.Dispose()
            beltPen.Dispose()
            armPen.Dispose()
            g.Dispose()
            pulleyBrush.Dispose()

            ' The bitmap stays in canvas, so DrawTension and DrawSpring can draw onto it
            ' afterwards.
            pcb.Image = canvas

            Return 0
        Finally
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 図面から座標を取り込み、レイアウトデータの再設定処理
    ''' </summary>
    ''' <param name="pictureField">図面データ</param>
    ''' <param name="layoutList">レイアウト入力データ</param>
    ''' <returns>レイアウト入力データ</returns>
    ''' <remarks></remarks>
    Public Overloads Function AdjustScale(ByVal pictureField As GarneLor.PictureField, ByVal layoutList As List(Of Layout)) As List(Of Layout)

        Dim ret As New List(Of Layout)
        ' ret is the same list object as layoutList. The entries written back below therefore
        ' update the caller's list, and that list is what is returned.
        ret = layoutList

        ' pictureField.max sets how many layouts are mapped. List index i reads drawn slot i + 2,
        ' matching the layout-to-slot mapping in DrawPicture.
        For i As Integer = 0 To pictureField.max - 1 Step 1

            Dim layout As Layout = layoutList(i)
            'Picture Fieldからからレイアウト座標系に戻す
            'Imageから原点にして、スケールを1にする
            '座標変換
            'm_xxx　＝　(gx - xdif) / www ＋ xmin
            layout.Xcoord = (p.gx(i + 2) - p.xdif) / p.www + p.xmin

            'm_yyy　＝　(gy - ydif) / www （but,Y軸反転のため) ＋ ymax
            Dim y As Single = p.gy(i + 2) - p.ydif
            ' This undoes the DrawPicture mapping. With ymax 100, www 2 and ydif 10, a drawn y of
            ' 130 becomes 120, then -120 when negated, then -60 after dividing by 2, and finally
            ' 40 after adding 100.
            y = -y
            layout.Ycoord = y / p.www + p.ymax
            ' The edited layout is assigned back so that the change reaches the list entry.
            layoutList(i) = layout

        Next

        Return ret

    End Function

    ''' <summary>
    ''' テンション枠描画処理
    ''' </summary>
    ''' <param name="pcb">場所(直線でなく座標で指定)</param>
    ''' <param name="arm">アーム情報データ</param>
    ''' <param name="calcTension">テンション器具データ</param>
    ''' <remarks></remarks>
    Public Overloads Function DrawTension(ByRef pcb As System.Windows.Forms.PictureBox,
                                          ByVal arm As GarneLor.RotationalMove,
                                          ByVal calcTension As GarneLor.CalcTension) As Integer

        ' Draws onto the canvas left by DrawPicture. The start point is the pulley at slot p.az +
        ' 1, as last set there.
        Dim g As Graphics = Graphics.FromImage(canvas)

        ' 受け渡し配列数変更
        Dim tensionPoint(2) As Single
        ' ToGraphic converts the tension point using p. Index 0 of its result is used as x and
        ' index 1 as y.
        tensionPoint = ToGraphic(p, calcTension.qx, calcTension.qy)

        Dim tensionPen As New Pen(Color.Aqua, 1)

        g.DrawLine(tensionPen, p.gx(p.az + 1), p.gy(p.az + 1), tensionPoint(0), tensionPoint(1))
        tensionPen.Dispose()
        g.Dispose()

        ' Assigning pcb.Image again shows the updated canvas.
        pcb.Image = canvas

        Return 0

    End Function

    ''' <summary>
    ''' スプリング枠描画処理
    ''' </summary>
    ''' <param name="pcb">場所(直線でなく座標で指定)</param>
    ''' <param name="arm">アーム情報データ</param>
    ''' <param name="calcSpring">スプリング器具データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function DrawSpring(ByRef pcb As System.Windows.Forms.PictureBox,
                                         ByVal arm As GarneLor.RotationalMove,
                                         ByVal calcSpring As GarneLor.CalcSpring) As Integer

        Dim g As Graphics = Graphics.FromImage(canvas)

        ' 受け渡し配列数変更
        Dim springStart(2) As Single
        Dim springEnd(2) As Single

        ' Both spring ends go through the same ToGraphic conversion, so the line lands in the same
        ' frame as the pulleys.
        springStart = ToGraphic(p, calcSpring.sx0, calcSpring.sy0)


        springEnd = ToGraphic(p, calcSpring.sx1, calcSpring.sy1)

        Dim springPen As New Pen(Color.Green, 1)

        g.DrawLine(springPen, springStart(0), springStart(1), springEnd(0), springEnd(1))
        springPen.Dispose()
        g.Dispose()

        pcb.Image = canvas

        Return 0

    End Function

End Class
