' Produces a PDF report for a belt layout calculation by filling a typed print dataset from the
' calculation objects and exporting it through a Crystal Reports document. PdfOut first switches
' the UI culture and loads a report template chosen from the print settings. It then fills the
' tables one after another: config, header, canvas image, units, result summary, layout,
' adjustment movement, spring, warning messages with their count, and footer. Finally it binds the
' dataset and exports it to FileName. It returns 0 on success, -9 if the culture or template step
' throws, and -1 if the export throws; other exceptions propagate to the caller.
Imports ClassLibrary
Imports GarneLor

Public Class LCPrintForm
    ''' <summary>
    ''' Besides writing the file, it puts the canvas image into the main form's pctLCAdjust control
    ''' and has result rebuild its warning messages.
    ''' </summary>
    Public Shared Function PdfOut(ByVal FileName As String,
                                  ByRef vBelt As VBelt,
                                  ByRef recommend As LCRecommend,
                                  ByRef adjust As LCAdjust,
                                  ByRef result As LCResult,
                                  ByRef preparePrint As PreparePrint,
                                  ByRef picture As LCPicture) As Integer

        ' Created outside the Try so the Finally block can close and dispose it on every exit
        ' path, including the early returns.
        Dim RptDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try

            Dim dsLC As VBeltPrint
            Dim drConfig As VBeltPrint.ConfigRow
            Dim Fdrp As VBeltPrint.PrintFootRow
            Dim imageld As VBeltPrint.PrintImageRow
            Dim lstLayout As List(Of Layout)
            Dim row As VBeltPrint.PrintLayoutRow
            Dim MessageCntRow As VBeltPrint.PrintMessageCntRow
            Dim MessageRow As VBeltPrint.PrintMessageRow
            Dim spec As Spec
            Dim recomd As BeltRecommend
            Dim ReportTemplatePath As String
            Dim sformat As String
            Dim springrow As VBeltPrint.PrintSpringRow
            Dim resultrow As VBeltPrint.PrintResultRow
            Dim moveInfoRow As VBeltPrint.PrintMoveInfoRow
            Dim prepareRow As VBeltPrint.PrintPrepareRow
            Dim unitRow As VBeltPrint.PrintUnitRow
            ' Read before the culture switch below, so this text is in the UI culture active when
            ' the method is entered.
            Dim message2 As String = My.Resources.ResourceMessage.MSG_031
            Dim tmp As Double
            Try
                ' "1" selects Japanese and "2" English; in both, PaperSize "1" loads the A4
                ' template and any other value loads Letter. Any other Language value matches no
                ' case, so no culture change and no template load happen here.
                Select Case preparePrint.Language
                    Case "1"
                        My.Application.ChangeUICulture("ja-JP")
                        If preparePrint.PaperSize = "1" Then
                            ReportTemplatePath = My.Resources.ResourcePrint.ReportTemplateA4
                            RptDocument.Load(ReportTemplatePath)
                        Else
                            ReportTemplatePath = My.Resources.ResourcePrint.ReportTemplateLetter
                            RptDocument.Load(ReportTemplatePath)
                        End If
                    Case "2"
                        My.Application.ChangeUICulture("en-US")
                        If preparePrint.PaperSize = "1" Then
                            ReportTemplatePath = My.Resources.ResourcePrint.ReportTemplateA4
                            RptDocument.Load(ReportTemplatePath)
                        Else
                            ReportTemplatePath = My.Resources.ResourcePrint.ReportTemplateLetter
                            RptDocument.Load(ReportTemplatePath)
                        End If
                End Select
            Catch ex As Exception
                ' The Finally block resets the culture again and disposes the report after this
                ' return.
                ReSetChangeUICulture()
                Return -9
            End Try

            ' Belt names for the result table come from the spec matching the recommendation's
            ' SpecID.
            spec = vBelt.GetSpecs(recommend.GetRecommend.SpecID)
            dsLC = New VBeltPrint
            drConfig = dsLC.Config.NewRow
            drConfig.UserType = AppConfig.UserType
            drConfig.LDFlag = True
            dsLC.Config.Rows.Add(drConfig)


            'Prepareテーブルへのデータ設定
            prepareRow = dsLC.PrintPrepare.NewRow
            prepareRow.Customer = preparePrint.Customer
            prepareRow.Title = preparePrint.Title
            prepareRow.DocNumber = preparePrint.DocNumber
            dsLC.PrintPrepare.Rows.Add(prepareRow)

            ' The canvas bitmap goes through the main form's picture control so that
            ' SaveControlImage can capture it; the captured value becomes the report image.
            imageld = dsLC.PrintImage.NewRow
            Main.pctLCAdjust.Image = picture.canvasb
            imageld.Picture = GarneLor.Main.SaveControlImage(Main.pctLCAdjust)
            dsLC.PrintImage.Rows.Add(imageld)

            'unitテーブルへのデータ設定
            unitRow = dsLC.PrintUnit.NewRow
            ' Unit1 is the length unit, Unit2 power, Unit3 force and Unit4 velocity. The per-one
            ' force label is Unit3 followed by the PerOne resource text.
            unitRow.UnitLength = Unit1
            unitRow.UnitForce = Unit3
            unitRow.UnitForcePerOne = String.Concat(Unit3, My.Resources.ResourceNames1.PerOne)
            unitRow.UnitPower = Unit2
            unitRow.UnitVelocity = Unit4
            dsLC.PrintUnit.Rows.Add(unitRow)

            recomd = recommend.GetRecommend

            'resultテーブルへのデータ設定
            resultrow = dsLC.PrintResult.NewRow
            resultrow.lblArea = UIAreaTxt
            'タイトルを日本語で選択されていれば日本語をいれる
            If preparePrint.Language = "1" Then
                ' Japanese output uses the spec's Japanese name; every other language uses the
                ' English name.
                resultrow.lblBeltSpec = spec.NameJp
            Else
                resultrow.lblBeltSpec = spec.NameEn
            End If

            resultrow.lblForm = recomd.FormName

            ' When the belt size is the MSG_031 text, the resource is read again, now under the
            ' culture selected above.
            If (result.BeltSize = message2) Then
                resultrow.lblBeltSize = My.Resources.ResourceMessage.MSG_031
            Else
                resultrow.lblBeltSize = result.BeltSize
            End If
            resultrow.lblBeltNumber = Nothing

            ' The calculated length is converted by FromLength, rounded to two decimals away from
            ' zero and always shown with two decimals, followed by a space and the length unit.
            resultrow.lblBeltLength = String.Concat(Utils.Round(CDec(FromLength(recomd.CalcLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                    " ", Unit1)

            ' Text5 and the belt length label move up to the vertical positions of Text4 and the
            ' belt number label, so the length line takes the place of the belt number, which is
            ' cleared above.
            RptDocument.ReportDefinition.ReportObjects.Item("Text5").Top = RptDocument.ReportDefinition.ReportObjects.Item("Text4").Top
            RptDocument.ReportDefinition.ReportObjects.Item("lblBeltLengthText1").Top = RptDocument.ReportDefinition.ReportObjects.Item("lblBeltNumberText1").Top


            sformat = IIf(UIForce = "1", "#0", "#0.00")

            tmp = ToCatalogVal(FromTension(recomd.MaxInitTension))
            tmp = IIf(UIForce = "1", Utils.Round(CDec(tmp), 0, MidpointRounding.AwayFromZero), Utils.Round(CDec(tmp), 2, MidpointRounding.AwayFromZero))


            ' These result labels are left empty, so the report has no values for them.
            resultrow.lblLogicTension = Nothing
            resultrow.lblInstallTension = Nothing
            resultrow.lblReInstallTension = Nothing
            resultrow.lblSFResult = Nothing
            dsLC.PrintResult.Rows.Add(resultrow)


            'Layoutテーブルへのデータ設定
            lstLayout = recomd.LayoutList
            ' Each layout entry becomes one PrintLayout row. Coordinates, pulley diameter, span
            ' length and center distance are converted by FromLength and rounded to two decimals.
            For i = 0 To lstLayout.Count - 1
                row = dsLC.PrintLayout.NewRow()
                row.No = lstLayout.Item(i).No
                row.Xcoord = CDbl(Utils.Round(CDec(FromLength(lstLayout.Item(i).Xcoord)), 2, MidpointRounding.AwayFromZero))
                row.Ycoord = CDbl(Utils.Round(CDec(FromLength(lstLayout.Item(i).Ycoord)), 2, MidpointRounding.AwayFromZero))
                row.Pulley = CDbl(Utils.Round(CDec(FromLength(lstLayout.Item(i).PulleyDia)), 2, MidpointRounding.AwayFromZero))
                ' InOut 0 keeps ArcContact positive and any other value negates it: ArcContact 170
                ' with InOut 1 is stored as -170.
                row.ArcContact = (IIf((lstLayout.Item(i).InOut = 0), 1, -1)) * (lstLayout.Item(i).ArcContact)
                row.SpanLen = CDbl(Utils.Round(CDec(FromLength(lstLayout.Item(i).SpanLen)), 2, MidpointRounding.AwayFromZero))
                row.CenterDistance = CDbl(Utils.Round(CDec(FromLength(lstLayout.Item(i).CenterDistance)), 2, MidpointRounding.AwayFromZero))
                dsLC.PrintLayout.Rows.Add(row)
            Next i
            ' These three detail sections of the template are always hidden in this output.
            RptDocument.ReportDefinition.Sections.Item("DetailSection3").SectionFormat.EnableSuppress = True
            RptDocument.ReportDefinition.Sections.Item("DetailSection4").SectionFormat.EnableSuppress = True
            RptDocument.ReportDefinition.Sections.Item("DetailSection5").SectionFormat.EnableSuppress = True

            'ADJUST
            moveInfoRow = dsLC.PrintMoveInfo.NewRow()

            ' Movement details are written only when the spring check is on and the spring length,
            ' spring tension and selected tension are all nonzero. Otherwise MoveType is -1 and no
            ' other move fields are set.
            If (adjust.SpringChk <> 0 AndAlso adjust.SpringMove.Length <> 0 AndAlso adjust.SpringMove.Tension <> 0 AndAlso result.FSelectTension <> 0) Then
                ' MoveType 0 with a nonzero linear move fills the linear fields. MoveType 1 with a
                ' nonzero rotational move fills the rotational fields. Any other combination falls
                ' to MoveType -1.
                If ((adjust.FMoveType = 0) AndAlso (adjust.FLinearMove <> 0)) Then
                    moveInfoRow.MoveType = adjust.FMoveType.ToString
                    moveInfoRow.TargetLength = String.Concat(Utils.Round(CDec(FromLength(adjust.FTargetLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                                           " ", Unit1)
                    moveInfoRow.LinearMove = adjust.FLinearMove.ToString
                    ' Direction uses Math.Round away from zero and has no unit: 2.125 becomes
                    ' "2.13".
                    moveInfoRow.Direction = Math.Round(adjust.LinearMove.FDirection, 2, MidpointRounding.AwayFromZero).ToString("0.00")

                ElseIf ((adjust.FMoveType = 1) AndAlso (adjust.FRotationalMove <> 0)) Then
                    moveInfoRow.MoveType = adjust.FMoveType.ToString
                    moveInfoRow.TargetLength = String.Concat(Utils.Round(CDec(FromLength(adjust.FTargetLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                                           " ", Unit1)
                    ' FRotation 0 selects the first rotation caption; any other value selects the
                    ' second.
                    moveInfoRow.Rotation = IIf(adjust.RotationalMove.FRotation = 0,
                                                                                  My.Resources.ResourceNames1.cboRotation_1,
                                                                                  My.Resources.ResourceNames1.cboRotation_2)
                    moveInfoRow.RotationalMove = adjust.FRotationalMove.ToString
                    ' X, Y and Length are formatted as stored, without the FromLength conversion
                    ' that TargetLength goes through.
                    moveInfoRow.X = String.Concat(adjust.RotationalMove.FDX.ToString("0.00"), " ", Unit1)
                    moveInfoRow.Y = String.Concat(adjust.RotationalMove.FDY.ToString("0.00"), " ", Unit1)
                    moveInfoRow.Length = String.Concat(adjust.RotationalMove.FDLength.ToString("0.00"), " ", Unit1)
                Else
                    moveInfoRow.MoveType = -1
                End If
            Else
                moveInfoRow.MoveType = -1
            End If
            dsLC.PrintMoveInfo.Rows.Add(moveInfoRow)

            'spring
            springrow = dsLC.PrintSpring.NewRow()

            ' Same four conditions as the movement block, but with And instead of AndAlso, so
            ' every operand is evaluated. The spring row is added even when the check fails, so
            ' the table always has one row, empty in that case.
            If (adjust.SpringChk <> 0 And adjust.SpringMove.Length <> 0 And adjust.SpringMove.Tension <> 0 And result.FSelectTension <> 0) Then

                springrow.Length = String.Concat(Utils.Round(CDec(adjust.SpringMove.FDLength), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                 " ", Unit1)
                springrow.BeltTension = String.Concat(Utils.Round(CDec(adjust.SpringMove.FDTension), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                      " ", Unit3)
                springrow.AngleTension = Utils.Round(CDec(adjust.AngleTension), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                springrow.AngleSpring = Utils.Round(CDec(adjust.AngleSpring), 2, MidpointRounding.AwayFromZero).ToString("0.00")
                springrow.BeltForce = String.Concat(Utils.Round(CDec(adjust.BeltForce), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                    " ", Unit3)
                springrow.SpringForce = String.Concat(Utils.Round(CDec(adjust.SpringForce), 2, MidpointRounding.AwayFromZero).ToString("0.00"),
                                                      " ", Unit3)
            End If
            dsLC.PrintSpring.Rows.Add(springrow)

            'Message
            result.ViewWarningMsg(recomd.CondList, True)


            Dim Msg As String
            For Each Msg In result.WarningMessage
                MessageRow = dsLC.PrintMessage.NewRow
                ' Each message is prefixed with the Astah resource text.
                MessageRow.Message = String.Concat(My.Resources.ResourcePrint.Astah, Msg)
                dsLC.PrintMessage.Rows.Add(MessageRow)
            Next

            ' The minimum-pulley warning from Main.LCCalc is added after the other warnings, so it
            ' always comes last.
            If recommend.FlgMinPulley = True Then
                MessageRow = dsLC.PrintMessage.NewRow
                MessageRow.Message = String.Concat(My.Resources.ResourcePrint.Astah, Main.LCCalc.WarningMinPulley)
                dsLC.PrintMessage.Rows.Add(MessageRow)
            End If

            MessageCntRow = dsLC.PrintMessageCnt.NewRow
            ' Counts rows after every message is added: two warnings plus the minimum-pulley
            ' message give 3.
            MessageCntRow.MessageCnt = dsLC.PrintMessage.Count
            dsLC.PrintMessageCnt.Rows.Add(MessageCntRow)


            Fdrp = dsLC.PrintFoot.NewRow
            Fdrp.PrintFoot = My.Resources.ResourceNames1.Print_Foot
            ' The version line is "Ver . " followed by AppConfig.Version_Vi.
            Fdrp.PritntFootVer = String.Concat("Ver . ", ClassLibrary.AppConfig.Version_Vi)
            Fdrp.PrintFootLogo = ClassLibrary.Utils.ImageToByte(My.Resources.ResourcePrint.Logo)
            dsLC.PrintFoot.Rows.Add(Fdrp)


            ' Binds the dataset only after every table is filled.
            RptDocument.SetDataSource(dsLC)

            ' The export goes to a disk file at FileName in PDF format, using default PDF options.
            Dim DOpt As New CrystalDecisions.Shared.DiskFileDestinationOptions
            Dim PdfOpt As New CrystalDecisions.Shared.PdfRtfWordFormatOptions


            Dim expOpt As CrystalDecisions.Shared.ExportOptions
            DOpt.DiskFileName = FileName
            expOpt = RptDocument.ExportOptions
            With expOpt
                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                .ExportDestinationOptions = DOpt
                .ExportFormatOptions = PdfOpt
            End With

            Try
                ' An export failure returns -1; cleanup still runs in the Finally block.
                RptDocument.Export()
            Catch ex As Exception
                Return -1
            End Try
            Return 0
        Finally
            ' Runs on every exit, so the culture is always restored and the report always closed
            ' and disposed, even after the -9 path has already reset the culture once.
            ReSetChangeUICulture()
            RptDocument.Close()
            RptDocument.Dispose()
        End Try
    End Function
End Class
