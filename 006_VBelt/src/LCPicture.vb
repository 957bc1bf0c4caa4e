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
        ' Holds the sign of the first pulley's scaled pitch: 1 or -1.
        Dim plflag As Integer = 0 'プーリ符号のフラグプラス1
        Dim g As Graphics = Nothing
        Try
            canvas = New System.Drawing.Bitmap(pcb.Width, pcb.Height)
            g = Graphics.FromImage(canvas)
            Dim csize As Double

            Dim amin As Single = 0.0
            Dim amax As Single
            Dim emin As Single = 0.0
            Dim emax As Single
            Dim asize As Single = 0.0

            emax = 0.0
            amax = 0.0
            emin = 0.0
            amin = 0.0
            asize = 0.0

            Dim wCalcLength As CalcLength = Main.LCCalc.CalcLength
            ' Reset so that only a flag set by length_cal counts. A nonzero flag is returned as
            ' is, and no image is assigned.
            wCalcLength.lflag = 0
            For i As Integer = 1 To LayoutList.Count
                Dim layout = LayoutList(i - 1) '0スタート
                If layout.InOut = 0 Then
                    ' Arrays start at index 2 for pulley 1. Inner pulleys (InOut 0) get a positive
                    ' R and outer pulleys a negative one; the sign also decides which side the
                    ' belt line passes on.
                    wCalcLength.R(i + 1) = layout.Pitch
                Else
                    wCalcLength.R(i + 1) = layout.Pitch * -1
                End If
                wCalcLength.X(i + 1) = layout.Xcoord
                wCalcLength.Y(i + 1) = layout.Ycoord
            Next
            wCalcLength.pullyNoMax = LayoutList.Count

            '  ベルトの倍角度計算
            Dim VCalc As New LCCalc
            Dim wVBeltBean As New VBeltBean
            wVBeltBean.SpecID = InputData.SpecID
            wVBeltBean.FormID = InputData.FormID
            wCalcLength = VCalc.length_cal(wCalcLength, wVBeltBean)
            If wCalcLength.lflag <> 0 Then
                Return wCalcLength.lflag
            End If

            '座標の最大最小値と画面補正
            csize = Math.Abs(wCalcLength.R(2))
            ' The bounds start at pulley 1 and extend half of |R| on each side of every centre.
            emax = wCalcLength.X(2) + (csize / 2)
            emin = wCalcLength.X(2) - (csize / 2)
            asize = wCalcLength.Y(2) + (csize / 2)
            amin = wCalcLength.Y(2) - (csize / 2)

            For i As Integer = 3 To wCalcLength.pullyNoMax + 1
                csize = Math.Abs(wCalcLength.R(i))
                If wCalcLength.X(i) + (csize / 2) > emax Then
                    emax = wCalcLength.X(i) + (csize / 2)
                End If
                If wCalcLength.X(i) - (csize / 2) < emin Then
                    emin = wCalcLength.X(i) - (csize / 2)
                End If
                If wCalcLength.Y(i) + (csize / 2) > asize Then
                    asize = wCalcLength.Y(i) + (csize / 2)
                End If
                If wCalcLength.Y(i) - (csize / 2) < amin Then
                    amin = wCalcLength.Y(i) - (csize / 2)
                End If
            Next

            ' Arm.No 0 means there is no arm. Otherwise the arm point also widens the bounds.
            If Arm.No <> 0 Then
                'アーム部分の最大値
                Dim axemax_A As Single = CSng(Arm.X)
                Dim axemin_A As Single = CSng(Arm.X)
                Dim aysize_A As Single = CSng(Arm.Y)
                Dim aymin_A As Single = CSng(Arm.Y)

                If axemax_A > emax Then
                    emax = axemax_A
                End If
                If axemin_A < emin Then
                    emin = axemin_A
                End If
                If aysize_A > asize Then
                    asize = aysize_A
                End If
                If aymin_A < amin Then
                    amin = aymin_A
                End If

            End If

            '最大座標幅
            amax = asize - amin
            ' From here on emax and amax are the width and height of the bounds. xmin and ymax
            ' keep the origin so that AdjustScale can reverse the mapping.
            emax = emax - emin
            p.xmin = emin
            p.ymax = asize

            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                p.gx(i) = wCalcLength.X(i) - emin
                p.gy(i) = wCalcLength.Y(i) - asize
                ' Y is negated because screen Y grows downward.
                p.gy(i) = -p.gy(i)
            Next

            p.gx(wCalcLength.pullyNoMax + 2) = 0
            p.gy(wCalcLength.pullyNoMax + 2) = 0

            If Arm.No <> 0 Then
                p.ax = CSng(Arm.X - emin)
                p.ay = CSng(Arm.Y - asize)
                p.ay = -p.ay
            End If


            '画面に入れる位置と倍率
            Dim scrWk1 As Single = pcb.Height / amax * 0.9
            ' The smaller ratio keeps the aspect ratio at 90% of the box. For example, a 400x300
            ' box and a 1000x500 layout give 0.36 and 0.54, so the scale is 0.36.
            Dim scrWk2 As Single = pcb.Width / emax * 0.9
            If scrWk1 < scrWk2 Then
                p.www = scrWk1
            Else
                p.www = scrWk2
            End If

            p.max = wCalcLength.pullyNoMax

            '１番目のプーリは列座標を補正する
            For i As Integer = 1 To wCalcLength.pullyNoMax + 1
                p.wd(i) = CSng(wCalcLength.R(i) * p.www)
            Next
            ' The slot after the last pulley repeats pulley 1, so the final span closes the loop
            ' back to it.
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
            csize = Math.Abs(p.wd(1) / 2)
            emax = p.gx(1) + csize
            asize = p.gy(1) + csize
            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                csize = Math.Abs(p.wd(i) / 2)
                If p.gx(i) + csize > emax Then
                    emax = p.gx(i) + csize
                End If
                If p.gy(i) + csize > asize Then
                    asize = p.gy(i) + csize
                End If
            Next

            If Arm.No <> 0 Then
                If p.ax > emax Then
                    emax = p.ax
                End If
                If p.ay > asize Then
                    asize = p.ay
                End If
            End If

            '中央にプーリがくるよう座標調整
            p.xdif = (450 - emax) / 2
            ' Centring uses a fixed 450x260 area, not the size of the picture box.
            p.ydif = (260 - asize) / 2

            For i As Integer = 2 To wCalcLength.pullyNoMax + 1
                p.gx(i) = p.gx(i) + p.xdif
                p.gy(i) = p.gy(i) + p.ydif
            Next

            ' Set after the shift so that the closing slot matches pulley 1's moved position.
            p.gx(wCalcLength.pullyNoMax + 2) = p.gx(2)
            p.gy(wCalcLength.pullyNoMax + 2) = p.gy(2)


            If Arm.No <> 0 Then
                p.ax = p.ax + p.xdif
                p.ay = p.ay + p.ydif
            End If

            Dim SolidBrush As New System.Drawing.SolidBrush(GetArgbCollor("#0071bb"))
            Dim pen As New Pen(Color.Black, 1)
            Dim peng As New Pen(Color.Black, 1)
            Dim penb As New Pen(Color.Blue, 1)
            Dim penac As New Pen(Color.White, 2)
            Dim penc As New Pen(Color.White, 2)
            Dim pend As New Pen(Color.Red, 1)

            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            peng.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(3, 3)
            penc.CustomEndCap = New System.Drawing.Drawing2D.AdjustableArrowCap(3, 3)

            Dim rslt As Single
            Dim zsize As Single
            Dim z As Single
            Dim w As Single
            Dim bi As Integer
            For i As Integer = 2 To wCalcLength.pullyNoMax + 1

                zsize = CSng(p.gx(i) - Math.Abs(p.wd(i) / 2) / 1.2)
                z = CSng(p.gy(i) - Math.Abs(p.wd(i) / 2) / 1.2)
                rslt = CSng(Math.Abs(p.wd(i)) / 1.2)
                w = CSng(Math.Abs(p.wd(i)) / 1.2)

                '半径と回転の方向(1プーリ・2プーリ　同じ条件で描く)
                If i = 2 Then
                    g.FillEllipse(SolidBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                    If p.wd(i) < 0 Then
                        plflag = -1
                    Else
                        plflag = 1
                    End If
                End If

                If p.wd(i) * plflag < 0 Then
                    g.FillEllipse(SolidBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                Else
                    g.FillEllipse(SolidBrush, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))
                End If

                g.DrawEllipse(pen, CSng((p.gx(i) - Math.Abs(p.wd(i) / 2))), CSng((p.gy(i)) - Math.Abs(p.wd(i) / 2)), CSng(Math.Abs(p.wd(i))), CSng(Math.Abs(p.wd(i))))

                Dim DF As New Font("consolas", 7)
                ' Labels number the pulleys from 1.
                bi = i - 1
                g.DrawString(bi.ToString(), DF, Brushes.White, p.gx(i), p.gy(i))
                DF.Dispose()

                '直線経路描画
                z = CSng(p.gx(i) - p.wd(i) / 2 * Math.Sin(wCalcLength.ang3(i - 1)))
                ' Tangent points are offset half a diameter along ang3. For the last pulley, i+1
                ' is the closing slot, i.e. pulley 1.
                w = CSng(p.gy(i) - p.wd(i) / 2 * Math.Cos(wCalcLength.ang3(i - 1)))
                rslt = CSng(p.gx(i + 1) - p.wd(i + 1) / 2 * Math.Sin(wCalcLength.ang3(i - 1)))
                zsize = CSng(p.gy(i + 1) - p.wd(i + 1) / 2 * Math.Cos(wCalcLength.ang3(i - 1)))
                g.DrawLine(penb, z, w, rslt, zsize)
            Next

            '角度保持線描画
            If Arm.No <> 0 Then

                ' p.az is kept for DrawTension. The arm line ends at pulley Arm.No, which sits at
                ' index az+1.
                p.az = Arm.No

                g.DrawLine(pend, p.ax, p.ay, p.gx(p.az + 1), p.gy(p.az + 1))

            End If


            '左下のｘｙ軸の描画
            g.DrawLine(peng, 10, pcb.Height - 10, 60, pcb.Height - 10)
            g.DrawLine(peng, 10, pcb.Height - 10, 10, pcb.Height - 50)

            Dim SystemFont As New Font("Source Code Pro", 6)
            g.DrawString("Y", SystemFont, Brushes.Black, 1, pcb.Height - 30)
            g.DrawString("X", SystemFont, Brushes.Black, 30, pcb.Height - 10)
            SystemFont.Dispose()

            pen.Dispose()
            peng.Dispose()
            penb.Dispose()
            penac.Dispose()
            penc.Dispose()
            pend.Dispose()
            g.Dispose()
            SolidBrush.Dispose()

            pcb.Image = canvas

            ' 0 means drawn. A nonzero value is the flag from length_cal.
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
        ' ret refers to the same list as layoutList, so the caller's list is changed in place.
        ret = layoutList

        ' layoutList needs at least pictureField.max entries. Picture index i+2 maps to list index
        ' i.
        For i As Integer = 0 To pictureField.max - 1 Step 1

            Dim layout As Layout = layoutList(i)
            'Picture Fieldからからレイアウト座標系に戻す
            'Imageから原点にして、スケールを1にする
            '座標変換
            'm_xxx　＝　(gx - xdif) / www ＋ xmin
            layout.Xcoord = (p.gx(i + 2) - p.xdif) / p.www + p.xmin

            'm_yyy　＝　(gy - ydif) / www （but,Y軸反転のため) ＋ ymax
            Dim cm_Yyy As Single = p.gy(i + 2) - p.ydif
            ' Undoes DrawPicture's Y flip. For X, gx 100, xdif 20, www 0.5 and xmin 10 give
            ' (100-20)/0.5+10 = 170.
            cm_Yyy = -cm_Yyy
            layout.Ycoord = cm_Yyy / p.www + p.ymax
            ' Layout is written back because the loop edits a copy of the structure.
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

        ' Draws onto the canvas and p.az left by DrawPicture, so DrawPicture must run first.
        Dim g As Graphics = Graphics.FromImage(canvas)

        Dim tension As Integer

        tension = arm.No

        ' 受け渡し配列数変更
        Dim qpxrq(2) As Single
        qpxrq = ToGraphic(p, calcTension.qx, calcTension.qy)

        Dim penc As New Pen(Color.Aqua, 1)

        ' The line runs from the arm's pulley to the tension point, converted to picture
        ' coordinates.
        g.DrawLine(penc, p.gx(p.az + 1), p.gy(p.az + 1), qpxrq(0), qpxrq(1))
        penc.Dispose()
        g.Dispose()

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

        Dim tension As Integer

        tension = arm.No

        ' 受け渡し配列数変更
        Dim qpxrq(2) As Single
        Dim qpxrq2(2) As Single

        ' The spring ends are in layout coordinates and are mapped onto the same picture as the
        ' pulleys.
        qpxrq = ToGraphic(p, calcSpring.sx0, calcSpring.sy0)


        qpxrq2 = ToGraphic(p, calcSpring.sx1, calcSpring.sy1)

        Dim penc As New Pen(Color.Green, 1)

        g.DrawLine(penc, qpxrq(0), qpxrq(1), qpxrq2(0), qpxrq2(1))
        penc.Dispose()
        g.Dispose()

        pcb.Image = canvas

        Return 0

    End Function

End Class
