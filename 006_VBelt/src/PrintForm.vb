' Builds a PDF of the V-belt selection result from the calculation state held by a Main form
' object. PdfOut switches the UI culture by the chosen print language, loads the A4 or Letter
' report template, then fills one VBeltPrint typed DataSet with its tables: configuration, header,
' drawing, units, recommendation, layout, per-condition drive results, service factor, tension,
' adjuster movement, spring, warnings and footer. The DataSet is bound to the report, which is
' exported to the given file. The culture is reset and the report closed on every exit path, and
' an integer status reports failure stages.
Imports ClassLibrary
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
''' <summary>
''' Holds only the shared PDF export routine; no instance state is kept between calls.
''' </summary>
Public Class PrintForm

    ''' <summary>
    ''' Returns 0 after a successful export, -9 when the culture switch or template load throws, and
    ''' -1 when the export itself throws; exceptions raised while filling the DataSet are not caught
    ''' here and leave the method after the Finally block has run.
    ''' </summary>
    Public Shared Function PdfOut(ByVal FileName As String, ByVal Main As Main) As Integer

        ' Created before the outer Try so the Finally block can always close and dispose it, even
        ' when loading or exporting fails.
        Dim cryRpt As New ReportDocument
        Try

            ' Local aliases for the calculation objects owned by Main; they are read, and Result's
            ' warning list is rebuilt, but they are not replaced.
            Dim VBelt As VBelt = Main.VBelt
            Dim Input As Input = Main.Input
            Dim Inputc As Input = Main.Inputc
            Dim ServiceFactor As ServiceFactor = Main.ServiceFactor
            Dim Recommend As Recommend = Main.Recommend
            Dim Adjust As Adjust = Main.Adjust
            Dim Result As Result = Main.Result
            Dim PreparePrint As GarneLor.PreparePrint = Main.PreparePrint
            Dim Optimize As Picture = Main.Picture

            ' Read before the culture switch below, in the culture that made Result.BeltSize.
            Dim message2 As String = My.Resources.ResourceMessage.MSG_031
            ' Only this inner block is guarded: a failure to change culture or load the template
            ' resets the culture and returns -9 before any data is built, and the outer Finally
            ' then runs as well.
            Try
                ' Language "1" selects Japanese and "2" English; the culture is switched before
                ' any resource string below is read, so all following My.Resources lookups come
                ' out in the print language.
                Select Case Main.PreparePrint.Language
                    Case "1"
                        My.Application.ChangeUICulture("ja-JP")

                        Dim crReportFileName As String
                        ' PaperSize "1" picks the A4 template, any other value the Letter
                        ' template; the Japanese and English branches make the same choice.
                        If (Main.PreparePrint.PaperSize = "1") Then
                            crReportFileName = My.Resources.ResourcePrint.ReportTemplateA4
                            cryRpt.Load(crReportFileName)
                        Else
                            crReportFileName = My.Resources.ResourcePrint.ReportTemplateLetter
                            cryRpt.Load(crReportFileName)
                        End If
                    Case "2"
                        My.Application.ChangeUICulture("en-US")

                        Dim crReportFileName As String
                        If (Main.PreparePrint.PaperSize = "1") Then
                            crReportFileName = My.Resources.ResourcePrint.ReportTemplateA4
                            cryRpt.Load(crReportFileName)
                        Else
                            crReportFileName = My.Resources.ResourcePrint.ReportTemplateLetter
                            cryRpt.Load(crReportFileName)
                        End If
                End Select
            Catch ex As Exception
                config.ReSetChangeUICulture()
                Return -9
            End Try

            ' The spec dictionary is indexed by the recommended SpecID; a missing key throws
            ' KeyNotFoundException, which escapes the method after the Finally block.
            Dim specs As Dictionary(Of Integer, Spec) = VBelt.GetSpecs
            Dim recommend1 As BeltRecommend = Recommend.GetRecommend
            Dim beltSpec As Spec = specs(recommend1.SpecID)


            ' Every table below gets its rows added to this single typed DataSet, which becomes
            ' the report's data source once filled.
            Dim printDataSet As New VBeltPrint

            Dim configRow As VBeltPrint.ConfigRow
            Dim printPrepareRow As VBeltPrint.PrintPrepareRow
            Dim printDriveRow As VBeltPrint.PrintDriveRow
            Dim printFootRow As VBeltPrint.PrintFootRow
            Dim printImageRow As VBeltPrint.PrintImageRow
            Dim printLayoutRow As VBeltPrint.PrintLayoutRow
            Dim printResultRow As VBeltPrint.PrintResultRow
            Dim printResultListRow As VBeltPrint.PrintResultListRow
            Dim printSFRow As VBeltPrint.PrintSFRow
            Dim printServiceFactorRow As VBeltPrint.PrintServiceFactorRow
            Dim printSpringRow As VBeltPrint.PrintSpringRow
            Dim printTensionRow As VBeltPrint.PrintTensionRow
            Dim printMoveInfoRow As VBeltPrint.PrintMoveInfoRow
            Dim printIdlersRow As VBeltPrint.PrintIdlersRow
            Dim printUseEnvironmentsRow As VBeltPrint.PrintUseEnvironmentsRow
            Dim printSelectRow As VBeltPrint.PrintSelectRow
            Dim printMessageRow As VBeltPrint.PrintMessageRow
            Dim printMessageCntRow As VBeltPrint.PrintMessageCntRow
            Dim printUnitRow As VBeltPrint.PrintUnitRow

            ' life holds the running-life value after capping; d holds the rounded catalog tension
            ' reused for the three tension labels.
            Dim life As Double
            Dim d As Double

            '１行目の挿入
            configRow = printDataSet.Config.NewRow
            ' A single configuration row carries the user types that the report can use to show or
            ' hide sections.
            configRow.UserType = AppConfig.UserType
            configRow.OutUserType = AppConfig.OutUserType
            printDataSet.Config.Rows.Add(configRow)

            'プリント準備
            printPrepareRow = printDataSet.PrintPrepare.NewRow
            printPrepareRow.Customer = PreparePrint.Customer
            printPrepareRow.Title = PreparePrint.Title
            printPrepareRow.DocNumber = PreparePrint.DocNumber
            printDataSet.PrintPrepare.Rows.Add(printPrepareRow)


            'プリント画像
            printImageRow = printDataSet.PrintImage.NewRow
            ' The adjuster picture box is given the canvasb image first, so the captured image is
            ' that drawing; this also changes what the on-screen control shows.
            Main.pctAdjust.Image = Optimize.canvasb
            printImageRow.Picture = GarneLor.Main.SaveControlImage(Main.pctAdjust)
            printDataSet.PrintImage.Rows.Add(printImageRow)

            'リットの単位
            printUnitRow = printDataSet.PrintUnit.NewRow
            ' Unit labels come from the current unit settings; the per-belt force unit is the
            ' force unit with the PerOne suffix appended.
            printUnitRow.UnitLength = config.Unit1
            printUnitRow.UnitForce = config.Unit3
            printUnitRow.UnitForcePerOne = config.Unit3 & My.Resources.ResourceNames1.PerOne
            printUnitRow.UnitPower = config.Unit2
            printUnitRow.UnitVelocity = config.Unit4
            printDataSet.PrintUnit.Rows.Add(printUnitRow)

            'プリント結果推奨
            Dim recomend As BeltRecommend = Recommend.GetRecommend
            printResultRow = printDataSet.PrintResult.NewRow
            ' The belt spec name follows the print language: Japanese name for Language "1",
            ' English name otherwise.
            printResultRow.lblArea = config.UIAreaTxt       '装置区分
            If (Main.PreparePrint.Language = "1") Then
                printResultRow.lblBeltSpec = beltSpec.NameJp
            Else
                printResultRow.lblBeltSpec = beltSpec.NameEn
            End If
            printResultRow.lblForm = recomend.FormName      'タイプ
            If (Result.BeltSize = message2) Then
                printResultRow.lblBeltSize = My.Resources.ResourceMessage.MSG_031
            Else
                printResultRow.lblBeltSize = Result.BeltSize
            End If
            printResultRow.lblBeltNumber = CStr(recomend.SelNum)
            ' Belt length is converted to the display unit, rounded half away from zero to two
            ' decimals and given the length unit, for example 1234.567 becomes "1234.57 mm" when
            ' Unit1 is mm.
            printResultRow.lblBeltLength = Utils.Round(config.FromLength(recomend.CalcLength), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
            ' UIForce "1" shows forces as integers and any other setting with two decimals; d is
            ' rounded the same way so the multiples below start from the printed value.
            Dim StrForceFormat As String = IIf(config.UIForce = "1", "#0", "#0.00")
            d = config.ToCatalogVal(config.FromTension(recomend.MaxInitTension))
            d = IIf(config.UIForce = "1", Utils.Round(d, 0, MidpointRounding.AwayFromZero), Utils.Round(d, 2, MidpointRounding.AwayFromZero))
            printResultRow.lblLogicTension = d.ToString(StrForceFormat) & " " & config.Unit3 & My.Resources.ResourceNames1.PerOne                                     'ベルトの規定初期張力(lblLogicTension)
            ' Install and reinstall tensions are 1.5 and 1.3 times the rounded nominal tension;
            ' with d = 100 they print as 150 and 130, and with d = 12.35 under two-decimal format
            ' as 18.53 and 16.06.
            printResultRow.lblInstallTension = (d * 1.5).ToString(StrForceFormat) & " " & config.Unit3 & My.Resources.ResourceNames1.PerOne                            'B-1	ベルトの取付時の初期張力（kN/個）
            printResultRow.lblReInstallTension = (d * 1.3).ToString(StrForceFormat) & " " & config.Unit3 & My.Resources.ResourceNames1.PerOne                           'B-2	ベルトの再取付時の初期張力（kN/個）
            ' Case 0 keeps all three tension labels, case 1 blanks only install and reinstall, and
            ' cases 2 and 3 blank all three; other values leave the computed text.
            Select Case Result.FSelectTension
                Case 0  '(設定張力無し）
                Case 1  '(バネのみ）
                    printResultRow.lblInstallTension = "-"
                    printResultRow.lblReInstallTension = "-"
                Case 2, 3   '（バネあり又はPOW）
                    printResultRow.lblLogicTension = "-"
                    printResultRow.lblInstallTension = "-"
                    printResultRow.lblReInstallTension = "-"
            End Select

            ' The service factor result is printed with two decimals, rounded half away from zero.
            printResultRow.lblSFResult = Utils.Round(Result.SafeFact, 2, MidpointRounding.AwayFromZero).ToString("0.00")                         'サービス係数(lblSFResult)
            printDataSet.PrintResult.Rows.Add(printResultRow)
            ' The row is already in the table, but a DataRow is a reference, so setting lblLife
            ' after Rows.Add still updates the stored row; for other OutUserType values lblLife
            ' stays unset.
            If "".Equals(AppConfig.OutUserType) OrElse "1".Equals(AppConfig.OutUserType) Then
                '#2874
                If Result.SpecID = 1 OrElse Result.SpecID = 3 OrElse Result.SpecID = 4 OrElse Result.SpecID = 5 OrElse (Result.SpecID = 2 And Result.FormID = 6) Then
                    printResultRow.lblLife = "-"
                Else
                    ' The cap depends on the output user type: 999999 h for "" and 48000 h for
                    ' "1", so a computed life of 60000 prints as 60000 h for "" but 48000 h for
                    ' "1".
                    If "".Equals(AppConfig.OutUserType) Then
                        If Result.Life > 999999 Then
                            life = 999999
                        Else
                            life = Result.Life
                        End If
                    ElseIf "1".Equals(AppConfig.OutUserType) Then
                        If Result.Life > 48000 Then
                            life = 48000
                        Else
                            life = Result.Life
                        End If
                    End If
                    ' A capped life of 0 is replaced by "<1h" instead of "0 h".
                    printResultRow.lblLife = CStr(life) & " h"
                    If life = 0 Then
                        '#2879
                        printResultRow.lblLife = "<1h"
                    End If
                End If
            End If

            '印刷レイアウト
            Dim layoutList As List(Of Layout) = recomend.LayoutList
            ' One layout row is written per pulley in recommendation order, with coordinates,
            ' diameter, span and centre distance converted to the display length unit and rounded
            ' to two decimals.
            For index As Integer = 0 To layoutList.Count - 1
                Dim lay As Layout = layoutList(index)
                printLayoutRow = printDataSet.PrintLayout.NewRow
                printLayoutRow.No = lay.No
                printLayoutRow.Xcoord = Utils.Round(config.FromLength(lay.Xcoord), 2, MidpointRounding.AwayFromZero)
                printLayoutRow.Ycoord = Utils.Round(config.FromLength(lay.Ycoord), 2, MidpointRounding.AwayFromZero)
                printLayoutRow.Pulley = Utils.Round(config.FromLength(lay.PulleyDia), 2, MidpointRounding.AwayFromZero)
                ' Arc of contact gets a sign from the belt side: InOut 0 keeps it positive, any
                ' other value negates it, so 170 with InOut 1 prints as -170.
                printLayoutRow.ArcContact = IIf(lay.InOut = 0, 1, -1) * lay.ArcContact
                printLayoutRow.SpanLen = Utils.Round(config.FromLength(lay.SpanLen), 2, MidpointRounding.AwayFromZero)
                printLayoutRow.CenterDistance = Utils.Round(config.FromLength(lay.CenterDistance), 2, MidpointRounding.AwayFromZero)
                printDataSet.PrintLayout.Rows.Add(printLayoutRow)
            Next
            '印刷計算・選定

            printSelectRow = printDataSet.PrintSelect.NewRow
            ' The initial-tension text has one decimal with the force unit joined without a space,
            ' for example "250.0N" when Unit3 is N.
            Dim selectInitTension As String = Result.FDInitialTension.ToString("0.0") & config.Unit3
            Dim selectSpringNo As String = My.Resources.ResourcePrint.SpringNo & Result.SpringNo.ToString

            ' The selection sentence is assembled from resource fragments by tension mode:
            ' calculated, fixed tension only, calculated with spring number, or initial tension
            ' plus spring number.
            Select Case Result.FSelectTension
                Case 0  '(設定張力無し）
                    printSelectRow.SelectTension = My.Resources.ResourcePrint.Calculated
                Case 1  '(バネのみ）
                    printSelectRow.SelectTension = My.Resources.ResourcePrint.WithoutSpring & selectInitTension
                Case 2   '（バネあり）
                    printSelectRow.SelectTension = My.Resources.ResourcePrint.CalculatedWith & selectSpringNo
                Case 3  'とりつけ＋バネ
                    printSelectRow.SelectTension = My.Resources.ResourcePrint.InitialWith & selectInitTension & selectSpringNo
            End Select
            ' The terminating fragment is appended for every mode, including values with no
            ' matching Case.
            printSelectRow.SelectTension &= My.Resources.ResourcePrint.Terminate

            ''#3155
            If Input.InputMode = 1.0 Then 'グラフ入力
                ' Graph input (mode 1) and every other mode choose between the two load-input
                ' captions; note that the result loop below tests mode 0 rather than 1.
                printSelectRow.LoadInputMethod = My.Resources.ResourcePrint.LoadInputMethod1
            Else
                printSelectRow.LoadInputMethod = My.Resources.ResourcePrint.LoadInputMethod2
            End If
            printDataSet.PrintSelect.Rows.Add(printSelectRow)

            '状態
            For Each cond As Conds In recomend.CondList
                'DriveUnit
                printDriveRow = printDataSet.PrintDrive.NewRow
                ' One drive row per operating condition; velocity is shown with two decimals when
                ' UILength is "1" and as a whole number otherwise.
                printDriveRow.Cond = cond.Cond
                Dim velocity As Double = config.FromVelocity(cond.Velocity)
                If config.UILength = "1" Then '#2988 m/s の場合、小数点第2位
                    printDriveRow.Velocity = Utils.Round(velocity, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                Else
                    printDriveRow.Velocity = Utils.Round(velocity, 0, MidpointRounding.AwayFromZero).ToString("0")
                End If
                printDriveRow.CentTension = config.FromTension(cond.CentTension)
                printDataSet.PrintDrive.Rows.Add(printDriveRow)

                'DriveUnit
                Dim resultList As Dictionary(Of Integer, Results) = cond.ResultList
                ' Mode 0 prints transmitted and design power for every pulley; any other mode
                ' prints them only for pulley 1 and applies extra rules for blanks and span
                ' tension.
                If Input.InputMode = 0 Then
                    For Each No As Integer In resultList.Keys
                        Dim result1 As Results = resultList(No)
                        printResultListRow = printDataSet.PrintResultList.NewRow
                        printResultListRow.Cond = cond.Cond
                        printResultListRow.No = No
                        printResultListRow.Rpm = result1.Rpm
                        printResultListRow.TransPower = config.FromPower(result1.TransPower, result1.Rpm)
                        printResultListRow.DesignPower = config.FromPower(result1.DesignPower, result1.Rpm)
                        Dim Layout As Layout = Input.GetLayout(No)
                        ' Outer-side pulleys (InOut 1) and pulleys with zero transmitted power in
                        ' the comparison input get "-" for the four power-rating columns instead
                        ' of computed values.
                        If Layout.InOut = 1 Or Inputc.GetTransPower(cond.Cond, No) = 0.0 Then
                            printResultListRow.TransPowerwK = "-"
                            printResultListRow.SpeedFacter = "-"
                            printResultListRow.ArcContactFacter = "-"
                            printResultListRow.TransPowerCorrect = "-"
                        Else
                            printResultListRow.TransPowerwK = Utils.Round(config.FromPower(result1.AKWBean.AKW, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.SpeedFacter = Utils.Round(config.FromPower(result1.AKWBean.Kr, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.ArcContactFacter = Utils.Round(result1.AKWBean.ArcContactFact, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.TransPowerCorrect = Utils.Round(config.FromPower(result1.AKWBean.CorrAKW, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                        End If
                        printResultListRow.LengthFacter = result1.AKWBean.LengthFact
                        printResultListRow.NeedNumber = result1.NeedNumber
                        printResultListRow.SelectNumber = result1.SelectNumber
                        ' Span tension is first converted to the catalog value, then to the
                        ' display force unit, and rounded to a whole number.
                        printResultListRow.SpanTension = Utils.Round(config.FromTension(config.ToCatalogVal(result1.SpanTension)), 0, MidpointRounding.AwayFromZero)
                        printDataSet.PrintResultList.Rows.Add(printResultListRow)
                    Next

                Else
                    For Each No As Integer In resultList.Keys
                        Dim result1 As Results = resultList(No)
                        printResultListRow = printDataSet.PrintResultList.NewRow
                        printResultListRow.Cond = cond.Cond
                        printResultListRow.No = No
                        printResultListRow.Rpm = result1.Rpm
                        ' In the non-zero input mode only pulley 1 carries power values; the other
                        ' rows leave those columns unset.
                        If No = 1 Then
                            printResultListRow.TransPower = config.FromPower(result1.TransPower, result1.Rpm)
                            printResultListRow.DesignPower = config.FromPower(result1.DesignPower, result1.Rpm)
                        End If
                        Dim Layout As Layout = Input.GetLayout(No)
                        ' Besides the outer-side and zero-power cases, a pulley whose load check
                        ' is 0 is also blanked in this mode.
                        If Layout.InOut = 1 Or Inputc.GetTransPower(cond.Cond, No) = 0.0 Or Input.GetLoadChk(No) = 0 Then
                            printResultListRow.TransPowerwK = "-"
                            printResultListRow.SpeedFacter = "-"
                            printResultListRow.ArcContactFacter = "-"
                            printResultListRow.TransPowerCorrect = "-"
                        Else
                            printResultListRow.TransPowerwK = Utils.Round(config.FromPower(result1.AKWBean.AKW, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.SpeedFacter = Utils.Round(config.FromPower(result1.AKWBean.Kr, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.ArcContactFacter = Utils.Round(result1.AKWBean.ArcContactFact, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                            printResultListRow.TransPowerCorrect = Utils.Round(config.FromPower(result1.AKWBean.CorrAKW, result1.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                        End If
                        printResultListRow.LengthFacter = result1.AKWBean.LengthFact
                        printResultListRow.NeedNumber = result1.NeedNumber
                        printResultListRow.SelectNumber = result1.SelectNumber
                        ' Span tension is printed only when the condition has exactly two pulleys;
                        ' with three or more every row shows "-".
                        If resultList.Count = 2 Then
                            printResultListRow.SpanTension = Utils.Round(config.FromTension(config.ToCatalogVal(result1.SpanTension)), 0, MidpointRounding.AwayFromZero)
                        Else
                            printResultListRow.SpanTension = "-"
                        End If
                        printDataSet.PrintResultList.Rows.Add(printResultListRow)
                    Next
                End If
            Next

            'サービス係数
            If ServiceFactor.Application > 0 And ServiceFactor.DrivingUnit > 0 And ServiceFactor.RunningTime > 0 Then
                Dim flagServiceFactor As Boolean = True

                printSFRow = printDataSet.PrintSF.NewRow
                printSFRow.lblResultService = "  "
                Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
                ' Resource managers are built from the assembly name so captions can be looked up
                ' by computed keys; ResourceManager.GetString returns Nothing for a key that does
                ' not exist.
                Dim machineResource As New System.Resources.ResourceManager(asm.GetName().Name & ".UseMachine", asm)
                Dim resource As New System.Resources.ResourceManager(asm.GetName().Name & ".ResourcePrint", asm)
                ' Keys take a two-digit suffix from the selection, for example Application 3 reads
                ' "Application03" and DrivingUnit 12 reads "DrivingUnit12".
                printSFRow.UseMachine = machineResource.GetString("Application" & ServiceFactor.Application.ToString("00"))
                printSFRow.DrivingUnit = resource.GetString("DrivingUnit" & ServiceFactor.DrivingUnit.ToString("00"))
                ' The running-time caption is the fixed label, four spaces, then the text for the
                ' selected running time.
                printSFRow.RunningTime = resource.GetString("RunningTime") & "    " & resource.GetString("RunningTime" & ServiceFactor.RunningTime.ToString("00"))
                printDataSet.PrintSF.Rows.Add(printSFRow)

                Dim useEnvironments As List(Of Integer) = ServiceFactor.UseEnvironments
                Dim sB As String = ""
                ' Each chosen environment adds its caption followed by a CRLF, so the text ends
                ' with a line break; an empty list yields an empty Env row.
                For Each i As Integer In useEnvironments
                    sB += resource.GetString("UseEnv" & i.ToString("00")) & vbCrLf
                Next
                printUseEnvironmentsRow = printDataSet.PrintUseEnvironments.NewRow
                printUseEnvironmentsRow.Env = sB
                printDataSet.PrintUseEnvironments.Rows.Add(printUseEnvironmentsRow)

                Dim idlerList As List(Of GarneLor.NumberOfIdlers) = ServiceFactor.GetNumberOfIdlers
                For i As Integer = 0 To idlerList.Count - 1
                    Dim noi As GarneLor.NumberOfIdlers = idlerList(i)
                    ' Only idler entries with a positive count are printed, captioned by their
                    ' two-digit index key.
                    If noi.Num > 0 Then
                        printIdlersRow = printDataSet.PrintIdlers.NewRow
                        printIdlersRow.Idler = resource.GetString("Idler" & idlerList(i).Idx.ToString("00"))
                        printIdlersRow.Numbers = idlerList(i).Num.ToString("#0")
                        printDataSet.PrintIdlers.Rows.Add(printIdlersRow)
                    End If
                Next
                ' When no idler row was added, one blank row is inserted so the table is never
                ' empty.
                If printDataSet.PrintIdlers.Rows.Count = 0 Then
                    printDataSet.PrintIdlers.Rows.Add("")
                End If


            End If

            'サービス係数　軸の速度
            printServiceFactorRow = printDataSet.PrintServiceFactor.NewRow
            ' The input service factor is printed with one decimal, for example 1.25 becomes "1.3"
            ' under half-away-from-zero rounding.
            printServiceFactorRow.SF = Utils.Round(Input.SF, 1, MidpointRounding.AwayFromZero).ToString("0.0")
            printDataSet.PrintServiceFactor.Rows.Add(printServiceFactorRow)
            'ベルト張力
            For Each cond As Conds In recomend.CondList
                ' Tension rows come only from conditions using the selected belt count and
                ' carrying the maximum initial tension, so conditions with lower tension are
                ' skipped.
                If cond.SelectNumber = recomend.SelNum Then
                    If cond.InitTension <> recomend.MaxInitTension Then
                        Continue For
                    End If
                    For Each No As Integer In cond.ResultList.Keys
                        Dim condResult As Results = cond.ResultList(No)
                        printTensionRow = printDataSet.PrintTension.NewRow
                        printTensionRow.Cond = cond.Cond
                        printTensionRow.No = No
                        ' Tension mode decides which measurement columns are printed: mode 0
                        ' prints all deflection loads and frequencies, mode 1 only the minimum
                        ' values, and modes 2 and 3 only the minimum frequency.
                        Select Case Result.FSelectTension
                            Case 0  '(設定張力無し）(たるみ)
                                ' Deflection uses one decimal when UILength is "1" and two
                                ' decimals otherwise.
                                If config.UILength = "1" Then '#2988
                                    printTensionRow.DefLength = Utils.Round(config.FromLength(condResult.Deflection), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                Else
                                    printTensionRow.DefLength = Utils.Round(config.FromLength(condResult.Deflection), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                                End If
                                printTensionRow.DefTensionNew = Utils.Round(config.FromTension(condResult.DeflectionLoadNew), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                printTensionRow.DefTensionRe = Utils.Round(config.FromTension(condResult.DeflectionLoadRe), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                printTensionRow.DefTensionMin = Utils.Round(config.FromTension(condResult.DeflectionLoadMin), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                printTensionRow.FrequencyNew = Utils.Round(condResult.FrequencyNew, 0, MidpointRounding.AwayFromZero).ToString("0")
                                printTensionRow.FrequencyRe = Utils.Round(condResult.FrequencyRe, 0, MidpointRounding.AwayFromZero).ToString("0")
                                printTensionRow.FrequencyMin = Utils.Round(condResult.FrequencyMin, 0, MidpointRounding.AwayFromZero).ToString("0")
                            Case 1  '(バネのみ）
                                If config.UILength = "1" Then '#2988
                                    printTensionRow.DefLength = Utils.Round(config.FromLength(condResult.Deflection), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                Else
                                    printTensionRow.DefLength = Utils.Round(config.FromLength(condResult.Deflection), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                                End If
                                printTensionRow.DefTensionNew = "-"
                                printTensionRow.DefTensionRe = "-"
                                printTensionRow.DefTensionMin = Utils.Round(config.FromTension(condResult.DeflectionLoadMin), 1, MidpointRounding.AwayFromZero).ToString("0.0")
                                printTensionRow.FrequencyNew = "-"
                                printTensionRow.FrequencyRe = "-"
                                printTensionRow.FrequencyMin = Utils.Round(condResult.FrequencyMin, 0, MidpointRounding.AwayFromZero).ToString("0")
                            Case 2, 3   '（バネあり）、とりつけ＋バネ
                                printTensionRow.DefLength = "-"
                                printTensionRow.DefTensionNew = "-"
                                printTensionRow.DefTensionRe = "-"
                                printTensionRow.DefTensionMin = "-"
                                printTensionRow.FrequencyNew = "-"
                                printTensionRow.FrequencyRe = "-"
                                printTensionRow.FrequencyMin = Utils.Round(condResult.FrequencyMin, 0, MidpointRounding.AwayFromZero).ToString("0")
                        End Select
                        ' Static and dynamic shaft loads are printed for every row regardless of
                        ' tension mode, converted and rounded to whole numbers.
                        printTensionRow.ShaftLoadStatic = Utils.Round(config.FromTension(condResult.PullyLoadStatic), 0, MidpointRounding.AwayFromZero).ToString("0")
                        printTensionRow.ShaftLoadDynamic = Utils.Round(config.FromTension(condResult.PullyLoadDynamic), 0, MidpointRounding.AwayFromZero).ToString("0")
                        printDataSet.PrintTension.Rows.Add(printTensionRow)
                    Next
                End If
            Next

            '移動情報テーブル
            printMoveInfoRow = printDataSet.PrintMoveInfo.NewRow()
            ' Adjuster movement is described only when a spring is selected, its length and
            ' tension are non-zero and the tension mode is not 0; otherwise MoveType is -1.
            If Adjust.SpringChk <> 0 AndAlso Adjust.SpringMove.Length <> 0 AndAlso Adjust.SpringMove.Tension <> 0 AndAlso Result.FSelectTension <> 0 Then
                'DrawMode=2
                If Adjust.FMoveType = 0 AndAlso Adjust.FLinearMove <> 0 Then
                    printMoveInfoRow.MoveType = Adjust.FMoveType.ToString
                    printMoveInfoRow.TargetLength = Utils.Round(config.FromLength(Adjust.FTargetLength), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                    printMoveInfoRow.LinearMove = Adjust.FLinearMove.ToString
                    printMoveInfoRow.Direction = Math.Round(Adjust.LinearMove.FDirection, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                ElseIf Adjust.FMoveType = 1 AndAlso Adjust.FRotationalMove <> 0 Then
                    printMoveInfoRow.MoveType = Adjust.FMoveType.ToString
                    printMoveInfoRow.TargetLength = Utils.Round(config.FromLength(Adjust.FTargetLength), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                    ' Rotation value 0 takes the first rotation caption and any other value the
                    ' second.
                    printMoveInfoRow.Rotation = IIf(Adjust.RotationalMove.FRotation = 0, My.Resources.ResourceNames1.cboRotation_1, My.Resources.ResourceNames1.cboRotation_2)
                    printMoveInfoRow.RotationalMove = Adjust.FRotationalMove.ToString
                    printMoveInfoRow.X = Math.Round(config.FromLength(Adjust.RotationalMove.X), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                    printMoveInfoRow.Y = Math.Round(config.FromLength(Adjust.RotationalMove.Y), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                    printMoveInfoRow.Length = Math.Round(config.FromLength(Adjust.RotationalMove.Length), 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                Else
                    printMoveInfoRow.MoveType = -1
                End If
            Else
                printMoveInfoRow.MoveType = -1
            End If
            printDataSet.PrintMoveInfo.Rows.Add(printMoveInfoRow)

            '印刷バネ印加
            printSpringRow = printDataSet.PrintSpring.NewRow
            ' The spring row is always added but left empty unless the same four spring conditions
            ' as the movement table hold.
            If Adjust.SpringChk <> 0 And Adjust.SpringMove.Length <> 0 And Adjust.SpringMove.Tension <> 0 And Result.FSelectTension <> 0 Then
                ' Spring length and tension are formatted with the display unit labels without
                ' calling the unit conversion used elsewhere.
                printSpringRow.Length = Utils.Round(Adjust.SpringMove.FDLength, 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit1
                printSpringRow.BeltTension = Utils.Round(Adjust.SpringMove.FDTension, 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit3
                printSpringRow.AngleTension = Utils.Round(Adjust.AngleTension, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                printSpringRow.AngleSpring = Utils.Round(Adjust.AngleSpring, 2, MidpointRounding.AwayFromZero).ToString("0.00")
                printSpringRow.BeltForce = Utils.Round(Adjust.BeltForce, 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit3
                printSpringRow.SpringForce = Utils.Round(Adjust.SpringForce, 2, MidpointRounding.AwayFromZero).ToString("0.00") & " " & config.Unit3
            End If
            printDataSet.PrintSpring.Rows.Add(printSpringRow)


            'ワーニングメッセージ
            Dim Msg() As String
            Dim No1 As Integer
            ' Warning generation is run against the recommended condition list immediately before
            ' Result.WarningMessage is enumerated.
            Result.ViewWarningMsg(recomend.CondList, True)
            For Each Warning As String In Result.WarningMessage
                ' Warnings are split on CRLF or LF; the first row holds the marker plus the whole
                ' warning, and each following line is added as its own indented row.
                Msg = Warning.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                printMessageRow = printDataSet.PrintMessage.NewRow
                printMessageRow.Message = My.Resources.ResourcePrint.Astah & Warning
                printDataSet.PrintMessage.Rows.Add(printMessageRow)

                ' With a warning "A" & vbCrLf & "B" this writes the marker row and one indented
                ' row containing "B", giving two rows; a single-line warning gives only the marker
                ' row.
                For No1 = 1 To Msg.Length - 1
                    printMessageRow = printDataSet.PrintMessage.NewRow
                    printMessageRow.Message = "　 " & Msg(No1)
                    printDataSet.PrintMessage.Rows.Add(printMessageRow)
                Next
            Next
            printMessageCntRow = printDataSet.PrintMessageCnt.NewRow()
            ' The stored count is the total number of message rows, continuation lines included,
            ' not the number of warnings.
            printMessageCntRow.MessageCnt = printDataSet.PrintMessage.Count()
            printDataSet.PrintMessageCnt.Rows.Add(printMessageCntRow)

            'プリントフッター

            printFootRow = printDataSet.PrintFoot.NewRow
            printFootRow.PrintFoot = My.Resources.ResourceNames1.Print_Foot
            ' The footer shows the application version after "Ver . " and embeds the logo as a
            ' byte array.
            printFootRow.PritntFootVer = "Ver . " & AppConfig.Version_Vi
            printFootRow.PrintFootLogo = Utils.ImageToByte(My.Resources.ResourcePrint.Logo)
            printDataSet.PrintFoot.Rows.Add(printFootRow)

            ' The data source is bound only after every table is filled; rows added after this
            ' call would not be guaranteed to reach the report.
            cryRpt.SetDataSource(printDataSet)
            Dim ctqDiskFileDestinationOptions As New CrystalDecisions.Shared.DiskFileDestinationOptions()
            Dim ctqPdfRtfWordFormatOptions1 As New CrystalDecisions.Shared.PdfRtfWordFormatOptions()
            'Set File Path and Name
            ctqDiskFileDestinationOptions.DiskFileName = FileName
            'Set ExportOptions
            With cryRpt.ExportOptions
                ' Export goes to a disk file in PDF format at the path passed in, overwriting
                ' nothing else.
                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                .ExportDestinationOptions = ctqDiskFileDestinationOptions
                .ExportFormatOptions = ctqPdfRtfWordFormatOptions1
            End With
            Try
                ' An export failure returns -1; the Finally block still resets the culture and
                ' releases the report.
                cryRpt.Export()
            Catch ex As Exception
                Return -1
            End Try

            Return 0
        Finally
            ' Runs on every path, including the -9 and -1 returns, so the application's UI culture
            ' is restored after each call and the report's resources are released.
            Call config.ReSetChangeUICulture()
            cryRpt.Close()
            cryRpt.Dispose()
        End Try
    End Function

End Class
