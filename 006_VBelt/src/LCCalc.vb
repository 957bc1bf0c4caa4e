' Moves pulleys against the belt length from the inherited CalcBelt, which takes a count and a
' 1-based layout array. CallCalcBelt shifts a list into that array. LinearCal slides one pulley
' and RotationalCal swings one about a center until the length is within 0.005 of FTargetLength;
' both mark failure by setting No to 0 on the returned layout. CalcInstalAllow measures the length
' one pulley adds. CalcArmRotationAngle reads the angle a successful RotationalCal leaves in
' radMagl, so it must follow that call.
Imports ClassLibrary

Public Class LCCalc
    Inherits Calc

#Region " 定数 "
    Private Const ROTATION_ANGLE As Decimal = 2
#End Region

#Region " メソッド "
    ''' <summary>
    ''' ベルト長を計算する
    ''' </summary>
    ''' <param name="LayoutList"></param>
    ''' <param name="VBeltBean"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function CallCalcBelt(ByVal LayoutList As List(Of Layout), ByVal VBeltBean As VBeltBean) As GarneLor.BeltLength

        ' 23 slots with slot 0 unused, so at most 22 layouts fit.
        Dim Layout(22) As Layout
        For i As Integer = 1 To LayoutList.Count
            Layout(i) = LayoutList(i - 1)
        Next

        Return CalcBelt(LayoutList.Count, Layout, VBeltBean)

    End Function

    ''' <summary>
    ''' マニュアル　直線調整
    ''' </summary>
    ''' <param name="adjust"></param>
    ''' <param name="bean"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LinearCal(ByVal adjust As Adjustments, ByVal bean As VBeltBean) As Layout

        '目標のベルト長との差をセット
        Dim Def As Double = adjust.FTargetLength - adjust.CalcLength
        '現在のベルトの長さの誤差
        Dim DefNow As Double = 0
        '１つ前のベルトの長さの誤差をセット
        Dim DefZen As Double = 0
        'ループカウントの初期化
        Dim iCnt As Integer = 0
        ' Each move's step equals the remaining length error, so the first move tries to close the
        ' whole gap along Move.Direction.
        Dim Move As GarneLor.LinearMove = adjust.LinearMove

        Dim Layout(22) As Layout
        Dim BeltLength As GarneLor.BeltLength

        For i As Integer = 0 To adjust.LayoutListW.Count - 1
            Layout(i + 1) = adjust.LayoutListW(i)
        Next

        ' Start position of the moving pulley, used to reject a solution that lies behind the
        ' start along the direction.
        Dim EndX As Single = Layout(Move.No).Xcoord
        Dim EndY As Single = Layout(Move.No).Ycoord

        For i As Integer = 1 To 100000
            '現在の座標を取得
            Layout(Move.No).Xcoord = Layout(Move.No).Xcoord + Def * Math.Cos(config.ToRadian(Move.Direction))
            Layout(Move.No).Ycoord = Layout(Move.No).Ycoord + Def * Math.Sin(config.ToRadian(Move.Direction))

            'ベルトの長さを計算する
            BeltLength = CalcBelt(adjust.LayoutListW.Count, Layout, bean)
            ' A length above 100000 aborts with No set to 0.
            If BeltLength.Length > 100000 Then
                Layout(Move.No).No = 0
                Return Layout(Move.No)
            End If
            '誤差を定義する
            DefNow = CSng(adjust.FTargetLength) - BeltLength.Length
            '最終的に誤差が 0.005未満なら終了
            If Math.Abs(DefNow) < 0.005 Then
                '開始と終了の座標から判定する
                If ((Math.Cos(ClassLibrary.config.ToRadian(Move.Direction)) * (CSng(Layout(Move.No).Xcoord) - EndX)) >= 0) And (Math.Sin(ClassLibrary.config.ToRadian(Move.Direction)) * (CSng(Layout(Move.No).Ycoord) - EndY)) >= 0 Then
                    ' Accepted only when the displacement from the start has a nonnegative
                    ' component along both the cosine and the sine of the direction.
                    Return Layout(Move.No)
                Else
                    Layout(Move.No).No = 0
                    Return Layout(Move.No)
                End If
            End If

            '誤差の絶対値が現在から１つ前より小さければ
            If Math.Abs(DefNow) <= Math.Abs(DefZen) Then
                '符号が違う場合
                If DefNow * DefZen < 0 Then
                    ' The step reverses and halves when the error grows or changes sign, and is
                    ' kept when it shrinks on the same side; with DefZen 0 on the first pass it
                    ' always halves. Example: gap 10 moves +10, error -8 gives -5, error -4 keeps
                    ' -5, error +1 gives +2.5.
                    Def = -Def / 2
                End If
            Else
                Def = -Def / 2
            End If

            '誤差を入れ替える
            DefZen = DefNow
            'カウント数を上げる
            iCnt = iCnt + 1

        Next i

        ' Exhausting all 100000 iterations without converging also returns failure.
        Layout(Move.No).No = 0
        Return Layout(Move.No)

    End Function

    ''' <summary>
    ''' マニュアル　回転調整
    ''' </summary>
    ''' <param name="adjust"></param>
    ''' <param name="bean"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RotationalCal(ByVal adjust As Adjustments, ByVal bean As VBeltBean) As Layout

        '回転調整
        Dim Rotation As GarneLor.RotationalMove = adjust.RotationalMove
        Dim Direction As Integer = Rotation.Rotation ' 回転方向(Rotation) 0=CW,1=CCW
        Dim Length As Double = Rotation.Length ' 調整を行うプーリの長さ(Length)
        Dim X As Double = Rotation.X ' 回転中心のX座標(X)
        Dim Y As Double = Rotation.Y ' 回転中心のY座標(Y)
        Dim Increment As Double ' 回転角度の増分
        Dim Dffrn As Double

        Dim DirFlg As Boolean = False
        Dim TryCount As Double = 0
        Dim T As Boolean = False
        Dim Limit As Double = 0.0
        Dim Layout(22) As Layout

        Dim BeltLength As GarneLor.BeltLength
        Dim elapse As Double
        Dim radian As Double

        For i As Integer = 0 To adjust.LayoutListW.Count - 1
            Layout(i + 1) = adjust.LayoutListW(i)
        Next

        ' Holds the previous step's length error, with Double.MinValue meaning none yet.
        Dim MinIncrement As Double = Double.MinValue
        Dim Init As Boolean = False
        Dim Iteration2 As Integer = 0

        ' Direction 1 starts with +2 degrees per step and 0 with -2; any other value fails at once
        ' and returns slot 0, which holds Nothing.
        Select Case Direction
            Case 1
                Increment = 2
            Case 0
                Increment = -2
            Case Else
                Rotation.No = 0
                Return Layout(Rotation.No)
        End Select

        Dim SaveIncrement As Double = Increment

        Do
            TryCount += 1
            ' elapse starts at 0 degrees, and each pass places the pulley on the circle of radius
            ' Length around (X, Y) at that angle.
            radian = config.ToRadian(elapse)
            '現在の座標を取得
            Layout(Rotation.No).Xcoord = X + (Length * Math.Cos(radian))
            Layout(Rotation.No).Ycoord = Y + (Length * Math.Sin(radian))
            BeltLength = CalcBelt(adjust.LayoutListW.Count, Layout, bean)

            ' A zero length counts as an invalid position: while the error is shrinking, it
            ' reverses and halves the step and records the first turning angle in Limit.
            If BeltLength.Length <> 0 Then
                If TryCount = 1 Then
                    T = True
                End If
                '上限チェック
                If BeltLength.Length > 100000 Then
                    Exit Do
                End If

                '目標値との誤差
                Dffrn = adjust.FTargetLength - BeltLength.Length
                '最終的に誤差が 0.005未満なら終了
                If Math.Abs(Dffrn) < 0.005 Then
                    ' Stores the angle in radians normalized into 0 to 2π, e.g. -30 degrees
                    ' becomes 330, for CalcArmRotationAngle.
                    radMagl = CDbl(IIf(Math.Sign(radian) >= 0, radian, config.ToRadian(360) - Math.Abs(radian)))
                    Return Layout(Rotation.No)
                End If

                If MinIncrement > Double.MinValue Then
                    ' Init tracks a shrinking error; when the error grows again after shrinking,
                    ' the sweep has passed a minimum, so the step reverses and halves and Limit
                    ' keeps the first such angle.
                    If Math.Abs(Dffrn) <= Math.Abs(MinIncrement) Then
                        Init = True
                    ElseIf Init = True Then
                        Increment = -Increment / 2.0
                        Init = False
                        Iteration2 = 0
                        If Limit = 0 Then
                            Limit = elapse
                        End If
                    End If
                End If

                MinIncrement = Dffrn

                If T = False And DirFlg = False Then
                    Init = True
                    DirFlg = True
                End If
            ElseIf Init = True Then
                If Limit = 0.0 Then
                    Limit = elapse
                End If
                Increment = -Increment / 2.0
                Init = False
                Iteration2 = 0
            End If

            ' Keeps the sweep within one turn: stepping past ±360 while approaching reverses the
            ' step, and any angle past 360 sets Limit to 360.
            If Init = True AndAlso Math.Abs(elapse + Increment) > 360 Then
                Increment = -Increment / 2.0
                Init = False
                Iteration2 = 0
                Limit = 360
            ElseIf Math.Abs(elapse) > 360 Then
                Limit = 360
            End If

            ' Once the step is below 1e-7 at a turning point, the search restarts from Limit with
            ' the initial 2-degree step to look further round, and a Limit of 360 ends the sweep.
            If Math.Abs(Increment) < 0.0000001 And Math.Abs(Limit) <> 0 Then
                If Math.Abs(Limit) <> 360 Then
                    Increment = SaveIncrement
                    elapse = Limit
                    Limit = 0
                    Iteration2 = 0
                    Init = False
                End If
                If Math.Abs(Limit) >= 360 Then
                    Exit Do
                End If
            End If

            elapse = elapse + Increment
            Iteration2 = Iteration2 + 1
        Loop While Iteration2 <= 5000 AndAlso Not (Math.Abs(Increment) < Math.Pow(10, -10))

        ' More than 5000 steps since the last reset, a step below 1e-10, or an over-long length
        ' all end here with No set to 0.
        Layout(Rotation.No).No = 0
        Return Layout(Rotation.No)

    End Function

    ''' <summary>
    ''' ベルト張り余裕代の計算
    ''' </summary>
    ''' <param name="LayoutList"></param>
    ''' <param name="No">上げる・降ろすするプーリ番号</param>
    ''' <returns>余裕増分</returns>
    ''' <remarks>
    ''' プーリ位置変更分を返す
    ''' </remarks>
    Public Function CalcInstalAllow(ByVal LayoutList As List(Of Layout), ByVal No As Integer) As Double
        Dim VBeltBean As New VBeltBean
        VBeltBean.SpecID = -1

        Try
            ' Builds a compact array without pulley No and one with every pulley; the result is
            ' how much longer the full path is, e.g. 1235 with and 1200 without gives 35.
            Dim Layout(22) As Layout
            Dim LayoutCount As Integer = 0
            For i As Integer = 1 To LayoutList.Count
                If LayoutList(i - 1).No <> No Then
                    LayoutCount += 1
                    Layout(LayoutCount) = LayoutList(i - 1)
                End If
            Next

            Dim TargetBeltLength As GarneLor.BeltLength = CalcBelt(LayoutList.Count - 1, Layout, VBeltBean)

            Dim Layout1(22) As Layout
            For i As Integer = 1 To LayoutList.Count
                Layout1(i) = LayoutList(i - 1)
            Next

            Dim BeltLength As GarneLor.BeltLength = CalcBelt(LayoutList.Count, Layout1, VBeltBean)
            ' -1 is returned when the reduced layout gives zero length or when either calculation
            ' throws.
            If TargetBeltLength.Length = 0 Then
                Return -1
            Else
                Return BeltLength.Length - TargetBeltLength.Length
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' アームが回転した角度の計算
    ''' </summary>
    ''' <param name="Layout"></param>
    ''' <param name="RotationalMove">回転方向</param>
    ''' <returns>回転した角度</returns>
    ''' <remarks>
    ''' 象限における角度を返す
    ''' </remarks>
    Public Function CalcArmRotationAngle(ByVal Layout As Layout, ByVal RotationalMove As GarneLor.RotationalMove) As Double
        Dim radian As Double
        Dim totalangle As Double
        Try
            ' Converts radMagl with config.ToAngle; Layout and the rotation center serve only the
            ' quadrant test, and any exception yields 0.0.
            radian = config.ToAngle(radMagl)

            '第四象限の時360を加える
            If (Layout.Xcoord - RotationalMove.X > 0) _
                AndAlso (Layout.Ycoord - RotationalMove.Y < 0) _
                AndAlso (radian < 0) Then
                ' When the pulley lies right of and below the center with a negative angle, 360 is
                ' added, e.g. -45 becomes 315.
                radian = 360 + radian
            End If

            totalangle = radian
            Return totalangle
        Catch ex As Exception
            Return 0.0
        End Try

    End Function

#End Region

End Class
