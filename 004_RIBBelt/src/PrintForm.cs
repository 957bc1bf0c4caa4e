/*
 * Builds a belt-design report as a PDF: it picks a Crystal Reports template by language and paper
 * size, then fills a typed RIBBeltPrint dataset table by table. The data comes from the
 * calculation objects on the passed Main form and from the static config and AppConfig settings.
 * The dataset is then bound to the report and exported to a disk file. PdfOut switches the
 * application UI culture before any text is read for the report, and the finally block always
 * resets it and closes and disposes the report. It returns 0 on success, -9 when the template
 * cannot be loaded, and -1 when the export fails; any other exception leaves the method after the
 * finally block has run.
 */
using ClassLibrary;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Reflection;
using Microsoft.VisualBasic.CompilerServices;
using RIB_Belt.My;
using RIB_Belt.My.Resources;
using GarneLor;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;
using Utils = ClassLibrary.Utils;
using System.Windows.Forms;

namespace RIB_Belt
{
    /// <summary>
    /// Holds only the static PdfOut; the parameterless constructor does nothing, so no instance
    /// state exists between calls.
    /// </summary>
    public class PrintForm
    {
        public PrintForm()
        {
        }
        /// <summary>
        /// FileName is the PDF destination passed to the disk export options. Main supplies every
        /// input object read below and also receives the adjustment image in its pctAdjust box as a
        /// side effect.
        /// </summary>
        public static int PdfOut(string FileName, Main Main)
        {
            // In a checked block, explicit numeric conversions such as the (int)Math.Round casts
            // below throw OverflowException instead of wrapping when the value falls outside the
            // int range.
            checked
            {
                int result;
                // Starts as null so the finally block can tell whether a report was created before
                // it calls Close and Dispose.
                ReportDocument reportDocument = null;
                try
                {
                    RibBelt aRibBelt = Main.RibBelt;
                    Input aInput = Main.Input;
                    Input aInputc = Main.Inputc;
                    ServiceFactor aServiceFactor = Main.ServiceFactor;
                    Recommend aRecommend = Main.Recommend;
                    Adjust aAdjust = Main.Adjust;
                    Result aResult = Main.Result;
                    PreparePrint aPreparePrint = Main.PreparePrint;
                    Picture aPicture = Main.Picture;

                    reportDocument = new ReportDocument();
                    // This text is read before the UI culture is switched below. It serves only as
                    // the comparison value for aResult.BeltSize; the row itself gets MSG_031
                    // re-read after the switch.
                    string beltSizeMessage = ResourceMessage.MSG_031;
                    // Language 1 selects the ja-JP culture and 2 selects en-US. For any other
                    // value no culture change is made and no template is loaded.
                    int @int = Conversions.ToInteger(Main.PreparePrint.Language);
                    try
                    {
                        if (@int == 1)
                        {
                            My.MyProject.Application.ChangeUICulture("ja-JP");
                            // PaperSize 1 selects the A4 template and any other value selects
                            // Letter. Both language branches use the same template names, so only
                            // the culture differs between them.
                            if (Main.PreparePrint.PaperSize == Conversions.ToDouble("1"))
                            {
                                string name = ResourcePrint.ReportTemplateA4;
                                reportDocument.Load(name);
                            }
                            else
                            {
                                string name = ResourcePrint.ReportTemplateLetter;
                                reportDocument.Load(name);
                            }
                        }
                        else if (@int == 2)
                        {
                            My.MyProject.Application.ChangeUICulture("en-US");
                            if (Main.PreparePrint.PaperSize == Conversions.ToDouble("1"))
                            {
                                string name = ResourcePrint.ReportTemplateA4;
                                reportDocument.Load(name);
                            }
                            else
                            {
                                string name = ResourcePrint.ReportTemplateLetter;
                                reportDocument.Load(name);
                            }
                        }
                    }
                    catch (Exception)
                    {
                        // A template load failure resets the culture here and returns -9. The
                        // finally block still runs afterwards, so it resets the culture again and
                        // disposes the report.
                        config.ReSetChangeUICulture();
                        result = -9;
                        ProjectData.ClearProjectError();
                        return result;
                    }
                    // The spec is looked up by the SpecID of the recommended belt; GetRecommend is
                    // called again below to get the same recommendation for the result rows.
                    Spec aSpec = aRibBelt.GetSpecs[aRecommend.GetRecommend().SpecID];
                    RIBBeltPrint PrintDataSet = new RIBBeltPrint();

                    // Each single-row table gets exactly one row built with NewRow and then added.
                    // The layout, drive, result-list, tension, idler and message tables get one
                    // row per item instead.
                    var configRow = (RIBBeltPrint.ConfigRow)PrintDataSet.Config.NewRow();
                    configRow.UserType = AppConfig.UserType;
                    PrintDataSet.Config.Rows.Add(configRow);

                    var printPrepareRow = (RIBBeltPrint.PrintPrepareRow)PrintDataSet.PrintPrepare.NewRow();
                    printPrepareRow.Customer = aPreparePrint.Customer;
                    printPrepareRow.Title = aPreparePrint.Title;
                    printPrepareRow.DocNumber = aPreparePrint.DocNumber;
                    PrintDataSet.PrintPrepare.Rows.Add(printPrepareRow);

                    var printImageRow1 = (RIBBeltPrint.PrintImageRow)PrintDataSet.PrintImage.NewRow();
                    // The adjustment canvas is put into the picture box on the passed Main. The
                    // control image saved from the project's default Main form's pctAdjust is then
                    // stored as the report picture.
                    Main.pctAdjust.Image = aPicture.canvasb;
                    printImageRow1.Picture = GarneLor.Main.SaveControlImage(RIB_Belt.My.MyProject.Forms.Main.pctAdjust);
                    PrintDataSet.PrintImage.Rows.Add(printImageRow1);

                    var printUnitRow = (RIBBeltPrint.PrintUnitRow)PrintDataSet.PrintUnit.NewRow();
                    printUnitRow.UnitLength = config.Unit1;
                    printUnitRow.UnitForce = config.Unit3;
                    // The force-per-one unit label is Unit3 with the PerOne suffix; the same
                    // string is reused below through printUnitRow.UnitForcePerOne.
                    printUnitRow.UnitForcePerOne = config.Unit3 + ResourceNames1.PerOne;
                    printUnitRow.UnitPower = config.Unit2;
                    printUnitRow.UnitVelocity = config.Unit4;
                    printUnitRow.UnitHz = "Hz";
                    PrintDataSet.PrintUnit.Rows.Add(printUnitRow);

                    var printResultRow = (RIBBeltPrint.PrintResultRow)PrintDataSet.PrintResult.NewRow();
                    BeltRecommend recommend = aRecommend.GetRecommend();

                    printResultRow.lblArea = config.UIAreaTxt;

                    // Language 1 prints the Japanese spec name; every other value, including 2,
                    // prints the English name.
                    if (Main.PreparePrint.Language == Conversions.ToDouble("1"))
                    {
                        printResultRow.lblBeltSpec = aSpec.NameJp;
                    }
                    else
                    {
                        printResultRow.lblBeltSpec = aSpec.NameEn;
                    }
                    printResultRow.lblForm = recommend.FormName;
                    // The comparison is binary (case-sensitive, not culture-aware) because the
                    // third argument is false.
                    if (Operators.CompareString(aResult.BeltSize, beltSizeMessage, false) == 0)
                    {
                        printResultRow.lblBeltSize = ResourceMessage.MSG_031;
                    }
                    else
                    {
                        printResultRow.lblBeltSize = aResult.BeltSize;
                    }
                    // At least 3 ribs are always printed. A SelMaxNum of 1 or 2 is shown as 3, and
                    // the same floor is used for ribNumber further down.
                    if (recommend.SelMaxNum < 3)
                    {
                        printResultRow.lblRibNumber = Conversions.ToString(3);
                    }
                    else
                    {
                        printResultRow.lblRibNumber = Conversions.ToString(recommend.SelMaxNum);
                    }
                    // The calculated length is converted to the display unit by config.FromLength
                    // and rounded to 2 decimals away from zero; for example 1234.565 becomes
                    // "1234.57" followed by a space and Unit1.
                    printResultRow.lblBeltLength = Utils.Round(new decimal(config.FromLength(recommend.CalcLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit1;
                    // When UIForce is "1", tensions are shown with one decimal; otherwise they are
                    // shown with two.
                    string numFormat = Conversions.ToString(Interaction.IIf(Operators.CompareString(config.UIForce, "1", false) == 0, "#0.0", "#0.00"));
                    double num = config.FromTension(recommend.MaxInitTension);
                    // The tension is rounded first, and the installation values are derived from
                    // the rounded number. With one decimal, 10.2 gives 10.2, installation 15.3
                    // (×1.5) and re-installation 13.26, which is printed as "13.3" (×1.3).
                    num = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(config.UIForce, "1", false) == 0, Utils.Round(new decimal(num), 1, MidpointRounding.AwayFromZero), Utils.Round(new decimal(num), 2, MidpointRounding.AwayFromZero)));
                    printResultRow.lblLogicTension = num.ToString(numFormat) + " " + config.Unit3 + ResourceNames1.PerOne;
                    printResultRow.lblInstallTension = (num * 1.5).ToString(numFormat) + " " + config.Unit3 + ResourceNames1.PerOne;
                    printResultRow.lblReInstallTension = (num * 1.3).ToString(numFormat) + " " + config.Unit3 + ResourceNames1.PerOne;
                    // Auto keeps all three tensions. SetDefectionLoad blanks only the installation
                    // and re-installation values, and both deflection modes blank all three. Any
                    // other mode value leaves all three as computed.
                    switch (aResult.FSelectTension)
                    {
                        case (int)SelectTension.Auto:
                            {

                                break;
                            }
                        case (int)SelectTension.SetDefectionLoad:
                            {
                                printResultRow.lblInstallTension = "-";
                                printResultRow.lblReInstallTension = "-";
                                break;
                            }
                        case (int)SelectTension.SetDefection:
                        case (int)SelectTension.SetDeflectionAndDeflectionLoad:
                            {
                                printResultRow.lblLogicTension = "-";
                                printResultRow.lblInstallTension = "-";
                                printResultRow.lblReInstallTension = "-";
                                break;
                            }
                    }
                    // The safety factor is always printed with two decimals, independent of the
                    // unit settings.
                    printResultRow.lblSFResult = Utils.Round(new decimal(aResult.SafeFact), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                    PrintDataSet.PrintResult.Rows.Add(printResultRow);


                    // Adds one layout row per pulley in the recommendation. Coordinates, pulley
                    // diameter, span length and center distance are converted to the display
                    // length unit and rounded to 2 decimals.
                    List<Layout> layoutList = recommend.LayoutList;
                    for (int j = 0; j <= layoutList.Count - 1; j++)
                    {
                        Layout item = layoutList[j];
                        var printLayoutRow2 = (RIBBeltPrint.PrintLayoutRow)PrintDataSet.PrintLayout.NewRow();
                        printLayoutRow2.No = item.No;
                        printLayoutRow2.Xcoord = Convert.ToDouble(Utils.Round(new decimal(config.FromLength(item.Xcoord)), 2, MidpointRounding.AwayFromZero));
                        printLayoutRow2.Ycoord = Convert.ToDouble(Utils.Round(new decimal(config.FromLength(item.Ycoord)), 2, MidpointRounding.AwayFromZero));
                        printLayoutRow2.Pulley = Convert.ToDouble(Utils.Round(new decimal(config.FromLength(item.PulleyDia)), 2, MidpointRounding.AwayFromZero));
                        // The arc of contact is signed by pulley side: InOut 0 keeps it positive
                        // and any other value negates it, so 180 becomes -180. IIf evaluates both
                        // branches, and the multiplication is late-bound on objects.
                        printLayoutRow2.ArcContact = Conversions.ToDouble(Operators.MultiplyObject(Interaction.IIf(item.InOut == 0, 1, -1), item.ArcContact));
                        printLayoutRow2.SpanLen = Convert.ToDouble(Utils.Round(new decimal(config.FromLength(item.SpanLen)), 2, MidpointRounding.AwayFromZero));
                        printLayoutRow2.CenterDistance = Convert.ToDouble(Utils.Round(new decimal(config.FromLength(item.CenterDistance)), 2, MidpointRounding.AwayFromZero));
                        PrintDataSet.PrintLayout.Rows.Add(printLayoutRow2);
                    }
                    var printSelectRow = (RIBBeltPrint.PrintSelectRow)PrintDataSet.PrintSelect.NewRow();
                    // The initial tension is printed with one decimal followed by the
                    // force-per-one unit label; the spring text is the SpringNo caption followed
                    // by the spring number.
                    string initialTensionText = aResult.FDInitialTension.ToString("0.0") + printUnitRow.UnitForcePerOne;
                    string springNoText = ResourcePrint.SpringNo + Convert.ToString(aResult.SpringNo);
                    // Builds the tension-selection sentence from the mode. The calculated mode
                    // needs no values; the load mode adds the initial tension, the deflection mode
                    // adds the spring number, and the combined mode adds both.
                    switch (aResult.FSelectTension)
                    {
                        case (int)SelectTension.Auto:
                            printSelectRow.SelectTension = ResourcePrint.Calculated;
                            break;
                        case (int)SelectTension.SetDefectionLoad:
                            printSelectRow.SelectTension = ResourcePrint.WithoutSpring + initialTensionText;
                            break;
                        case (int)SelectTension.SetDefection:
                            printSelectRow.SelectTension = ResourcePrint.CalculatedWith + springNoText;
                            break;
                        case (int)SelectTension.SetDeflectionAndDeflectionLoad:
                            printSelectRow.SelectTension = ResourcePrint.InitialWith + initialTensionText + springNoText;
                            break;
                    }
                    // The Terminate text is appended after the sentence from whichever case ran.
                    printSelectRow.SelectTension += ResourcePrint.Terminate;
                    // InputMode 1.0 selects the first load-input caption and any other value the
                    // second; the result rows below branch on InputMode 0.0 instead.
                    if (aInput.InputMode == 1.0)
                    {
                        printSelectRow.LoadInputMethod = ResourcePrint.LoadInputMethod1;
                    }
                    else
                    {
                        printSelectRow.LoadInputMethod = ResourcePrint.LoadInputMethod2;
                    }
                    PrintDataSet.PrintSelect.Rows.Add(printSelectRow);
                    List<Conds> condList = recommend.CondList;

                    // Each load condition adds one drive row and then one result row per pulley in
                    // its ResultList. The drive row is added before its result rows.
                    foreach (Conds driveCond in condList)
                    {
                        var printDriveRow = (RIBBeltPrint.PrintDriveRow)PrintDataSet.PrintDrive.NewRow();

                        printDriveRow.Cond = driveCond.Cond;
                        var velocity = config.FromVelocity(driveCond.Velocity);
                        // When UILength is "1", velocity is shown with 2 decimals; otherwise it is
                        // rounded to a whole number, so 12.5 prints as "13" because of
                        // away-from-zero rounding.
                        if (Operators.CompareString(config.UILength, "1", false) == 0)
                        {
                            printDriveRow.Velocity = Utils.Round(new decimal(velocity), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        }
                        else
                        {
                            printDriveRow.Velocity = Utils.Round(new decimal(velocity), 0, MidpointRounding.AwayFromZero).ToString("0");
                        }
                        // Centrifugal tension is stored as an unrounded number converted to the
                        // display force unit; the report decides how to format it.
                        printDriveRow.CentTension = config.FromTension(driveCond.CentTension);
                        PrintDataSet.PrintDrive.Rows.Add(printDriveRow);
                        Dictionary<int, Results> resultList = driveCond.ResultList;

                        // InputMode 0 prints power for every pulley. Otherwise power appears only
                        // on pulley 1, the factors are also blanked when GetLoadChk is 0, and span
                        // tension shows only when the condition has exactly two pulleys.
                        if (aInput.InputMode == 0.0)
                        {
                            
                            foreach (int pulleyNo in resultList.Keys)
                            {
                                Results results = resultList[pulleyNo];
                                var printResultListRow = (RIBBeltPrint.PrintResultListRow)PrintDataSet.PrintResultList.NewRow();
                                printResultListRow.Cond = driveCond.Cond;
                                printResultListRow.No = pulleyNo;
                                printResultListRow.Rpm = results.Rpm;
                                printResultListRow.TransPower = config.FromPower(results.TransPower, results.Rpm);
                                printResultListRow.DesignPower = config.FromPower(results.DesignPower, results.Rpm);
                                // The pulley's side comes from aInput's layout, while its
                                // transmitted power for this condition comes from aInputc.
                                Layout layout = aInput.GetLayout(pulleyNo);
                                // Power factors are shown as "-" for inside pulleys and for
                                // pulleys with zero transmitted power in this condition; otherwise
                                // they are converted and printed with 2 decimals.
                                if (layout.InOut == (int)Layout.InOutEnum.Inside || aInputc.GetTransPower(driveCond.Cond, pulleyNo) == 0.0)
                                {
                                    printResultListRow.TransPowerwK = "-";
                                    printResultListRow.SpeedFacter = "-";
                                    printResultListRow.ArcContactFacter = "-";
                                    printResultListRow.TransPowerCorrect = "-";
                                }
                                else
                                {
                                    printResultListRow.TransPowerwK = Utils.Round(new decimal(config.FromPower(results.AKWBean.AKW, results.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow.SpeedFacter = Utils.Round(new decimal(config.FromPower(results.AKWBean.Kr, results.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow.ArcContactFacter = Utils.Round(new decimal(results.AKWBean.ArcContactFact), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow.TransPowerCorrect = Utils.Round(new decimal(config.FromPower(results.AKWBean.CorrAKW, results.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                }
                                // Length factor and required rib count are copied unchanged; only
                                // the selected count is rounded to an integer.
                                printResultListRow.LengthFacter = results.AKWBean.LengthFact;
                                printResultListRow.NeedNumber = results.NeedNumber;
                                // Math.Round uses banker's rounding here, so 2.5 becomes 2 and 3.5
                                // becomes 4. The checked cast throws on values outside the int
                                // range.
                                printResultListRow.SelectNumber = (int)Math.Round(results.SelectNumber);
                                // Span tension is rounded to a whole number in the display force
                                // unit and stored as text.
                                printResultListRow.SpanTension = Conversions.ToString(Utils.Round(new decimal(config.FromTension(results.SpanTension)), 0, MidpointRounding.AwayFromZero));
                                PrintDataSet.PrintResultList.Rows.Add(printResultListRow);
                            }
                        }
                        else
                        {
                            
                            foreach (int pulleyNo in resultList.Keys)
                            {
                                Results results2 = resultList[pulleyNo];
                                var printResultListRow2 = (RIBBeltPrint.PrintResultListRow)PrintDataSet.PrintResultList.NewRow();
                                printResultListRow2.Cond = driveCond.Cond;
                                printResultListRow2.No = pulleyNo;
                                printResultListRow2.Rpm = results2.Rpm;
                                // Only pulley 1 gets its power columns filled in this mode; the
                                // power columns of other pulleys are left unset.
                                if (pulleyNo == 1)
                                {
                                    printResultListRow2.TransPower = config.FromPower(results2.TransPower, results2.Rpm);
                                    printResultListRow2.DesignPower = config.FromPower(results2.DesignPower, results2.Rpm);
                                }
                                Layout layout = aInput.GetLayout(pulleyNo);
                                // Adds a third blanking condition to the InputMode 0 rule: a
                                // pulley whose load check is 0 also shows "-" for every power
                                // factor.
                                if (layout.InOut == (int)Layout.InOutEnum.Inside || aInputc.GetTransPower(driveCond.Cond, pulleyNo) == 0.0 || 0 == aInput.GetLoadChk(pulleyNo))
                                {
                                    printResultListRow2.TransPowerwK = "-";
                                    printResultListRow2.SpeedFacter = "-";
                                    printResultListRow2.ArcContactFacter = "-";
                                    printResultListRow2.TransPowerCorrect = "-";
                                }
                                else
                                {
                                    printResultListRow2.TransPowerwK = Utils.Round(new decimal(config.FromPower(results2.AKWBean.AKW, results2.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow2.SpeedFacter = Utils.Round(new decimal(config.FromPower(results2.AKWBean.Kr, results2.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow2.ArcContactFacter = Utils.Round(new decimal(results2.AKWBean.ArcContactFact), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                    printResultListRow2.TransPowerCorrect = Utils.Round(new decimal(config.FromPower(results2.AKWBean.CorrAKW, results2.Rpm)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                }
                                printResultListRow2.LengthFacter = results2.AKWBean.LengthFact;
                                printResultListRow2.NeedNumber = results2.NeedNumber;
                                printResultListRow2.SelectNumber = (int)Math.Round(results2.SelectNumber);
                                // Span tension is printed only when the condition has exactly two
                                // pulleys; a condition with three or more shows "-".
                                if (resultList.Count == 2)
                                {
                                    printResultListRow2.SpanTension = Conversions.ToString(Utils.Round(new decimal(config.FromTension(results2.SpanTension)), 0, MidpointRounding.AwayFromZero));
                                }
                                else
                                {
                                    printResultListRow2.SpanTension = "-";
                                }
                                PrintDataSet.PrintResultList.Rows.Add(printResultListRow2);
                            }
                        }
                    }
                    // The service-factor detail tables are filled only when application, driving
                    // unit and running time all have a selection above 0. Otherwise these tables
                    // get no rows.
                    if (aServiceFactor.Application > 0 && aServiceFactor.DrivingUnit > 0 && aServiceFactor.RunningTime > 0)
                    {
                        var printServiceFactorRow = (RIBBeltPrint.PrintSFRow)PrintDataSet.PrintSF.NewRow();
                        printServiceFactorRow.lblResultService = "  ";
                        Assembly executingAssembly = Assembly.GetExecutingAssembly();
                        // The resource managers look up strings under the assembly's base names
                        // UseMachine and ResourcePrint. GetString uses the current UI culture,
                        // which was set from the print language above.
                        System.Resources.ResourceManager resourceManager = new System.Resources.ResourceManager(executingAssembly.GetName().Name + ".UseMachine", executingAssembly);
                        System.Resources.ResourceManager resourceManager2 = new System.Resources.ResourceManager(executingAssembly.GetName().Name + ".ResourcePrint", executingAssembly);
                        // Resource keys are a prefix plus a two-digit index, so Application 7
                        // reads the key "Application07" and DrivingUnit 12 reads "DrivingUnit12".
                        printServiceFactorRow.UseMachine = resourceManager.GetString("Application" + aServiceFactor.Application.ToString("00"));
                        printServiceFactorRow.DrivingUnit = resourceManager2.GetString("DrivingUnit" + aServiceFactor.DrivingUnit.ToString("00"));
                        printServiceFactorRow.RunningTime = resourceManager2.GetString("RunningTime") + "    " + resourceManager2.GetString("RunningTime" + aServiceFactor.RunningTime.ToString("00"));
                        PrintDataSet.PrintSF.Rows.Add(printServiceFactorRow);
                        List<int> useEnvironments = aServiceFactor.UseEnvironments;
                        // Each selected environment adds one line ending in CRLF. An empty list
                        // still adds a row with an empty string.
                        string envText = "";
                        foreach (int idx in useEnvironments)
                        {
                            envText = envText + resourceManager2.GetString("UseEnv" + idx.ToString("00")) + "\r\n";
                        }
                        var printUseEnvironmentsRow = (RIBBeltPrint.PrintUseEnvironmentsRow)PrintDataSet.PrintUseEnvironments.NewRow();
                        printUseEnvironmentsRow.Env = envText;
                        PrintDataSet.PrintUseEnvironments.Rows.Add(printUseEnvironmentsRow);
                        List<NumberOfIdlers> numberOfIdlers = aServiceFactor.GetNumberOfIdlers();
                        // Only idler entries with a count above 0 get a row, printed as a whole
                        // number.
                        for (int k = 0; k <= numberOfIdlers.Count - 1; k++)
                        {
                            NumberOfIdlers numberOfIdlers2 = numberOfIdlers[k];
                            if (numberOfIdlers2.Num > 0)
                            {
                                var printIdlersRow = (RIBBeltPrint.PrintIdlersRow)PrintDataSet.PrintIdlers.NewRow();
                                printIdlersRow.Idler = resourceManager2.GetString("Idler" + numberOfIdlers[k].Idx.ToString("00"));
                                printIdlersRow.Numbers = numberOfIdlers[k].Num.ToString("#0");
                                PrintDataSet.PrintIdlers.Rows.Add(printIdlersRow);
                            }
                        }
                        // When no idler count is above 0, a single row with an empty first column
                        // is added, so the table is never left empty in this branch.
                        if (PrintDataSet.PrintIdlers.Rows.Count == 0)
                        {
                            PrintDataSet.PrintIdlers.Rows.Add(new object[]
                            {
                                ""
                            });
                        }
                    }
                    // The service factor row is added whether or not the detail tables above were
                    // filled, and is printed with one decimal.
                    var printServiceFactorRow2 = (RIBBeltPrint.PrintServiceFactorRow)PrintDataSet.PrintServiceFactor.NewRow();
                    printServiceFactorRow2.SF = Utils.Round(new decimal(aInput.SF), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                    PrintDataSet.PrintServiceFactor.Rows.Add(printServiceFactorRow2);
                    // Applies the same floor of 3 ribs as the result label. A SelMaxNum of 2
                    // becomes 3, and a condition whose SelectNumber is 1 is then raised to 3 and
                    // matches.
                    int ribNumber = recommend.SelMaxNum;
                    if (ribNumber < 3)
                    {
                        ribNumber = 3;
                    }
                    foreach (Conds cond in recommend.CondList)
                    {
                        double selectNumber = cond.SelectNumber;
                        if (selectNumber < (double)3)
                        {
                            selectNumber = (double)3;
                        }
                        if (selectNumber == (double)ribNumber)
                        {
                            // Tension rows come only from conditions whose floored rib count
                            // equals ribNumber and whose MaxInitTension equals the
                            // recommendation's exactly, as a double comparison.
                            if (cond.MaxInitTension == recommend.MaxInitTension)
                            {
                                foreach (int pulleyNo in cond.ResultList.Keys)
                                {
                                    Results results3 = cond.ResultList[pulleyNo];
                                    var printTensionRow = (RIBBeltPrint.PrintTensionRow)PrintDataSet.PrintTension.NewRow();
                                    printTensionRow.Cond = cond.Cond;
                                    printTensionRow.No = pulleyNo;
                                    // Auto prints every deflection and frequency value.
                                    // SetDefectionLoad keeps only the deflection length and the
                                    // minimum values, and both deflection modes keep only the
                                    // minimum frequency.
                                    switch (aResult.FSelectTension)
                                    {
                                        case (int)SelectTension.Auto:
                                            // When UILength is "1", deflection length is printed
                                            // with 1 decimal; otherwise it is printed with 2.
                                            if (Operators.CompareString(config.UILength, "1", false) == 0)
                                            {
                                                printTensionRow.DefLength = Utils.Round(new decimal(config.FromLength(results3.Deflection)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            }
                                            else
                                            {
                                                printTensionRow.DefLength = Utils.Round(new decimal(config.FromLength(results3.Deflection)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            }
                                            printTensionRow.DefTensionNew = Utils.Round(new decimal(config.FromTension(results3.DeflectionLoadNew)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            printTensionRow.DefTensionRe = Utils.Round(new decimal(config.FromTension(results3.DeflectionLoadRe)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            printTensionRow.DefTensionMin = Utils.Round(new decimal(config.FromTension(results3.DeflectionLoadMin)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            printTensionRow.FrequencyNew = Utils.Round(new decimal(results3.FrequencyNew), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            printTensionRow.FrequencyRe = Utils.Round(new decimal(results3.FrequencyRe), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            printTensionRow.FrequencyMin = Utils.Round(new decimal(results3.FrequencyMin), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            break;
                                        case (int)SelectTension.SetDefectionLoad:
                                            if (Operators.CompareString(config.UILength, "1", false) == 0)
                                            {
                                                printTensionRow.DefLength = Utils.Round(new decimal(config.FromLength(results3.Deflection)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            }
                                            else
                                            {
                                                printTensionRow.DefLength = Utils.Round(new decimal(config.FromLength(results3.Deflection)), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            }
                                            printTensionRow.DefTensionNew = "-";
                                            printTensionRow.DefTensionRe = "-";
                                            printTensionRow.DefTensionMin = Utils.Round(new decimal(config.FromTension(results3.DeflectionLoadMin)), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                                            printTensionRow.FrequencyNew = "-";
                                            printTensionRow.FrequencyRe = "-";
                                            printTensionRow.FrequencyMin = Utils.Round(new decimal(results3.FrequencyMin), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            break;
                                        case (int)SelectTension.SetDefection:
                                        case (int)SelectTension.SetDeflectionAndDeflectionLoad:
                                            printTensionRow.DefLength = "-";
                                            printTensionRow.DefTensionNew = "-";
                                            printTensionRow.DefTensionRe = "-";
                                            printTensionRow.DefTensionMin = "-";
                                            printTensionRow.FrequencyNew = "-";
                                            printTensionRow.FrequencyRe = "-";
                                            printTensionRow.FrequencyMin = Utils.Round(new decimal(results3.FrequencyMin), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                                            break;
                                    }
                                    // Static and dynamic shaft loads are printed in every mode,
                                    // converted to the display force unit and rounded to whole
                                    // numbers.
                                    printTensionRow.ShaftLoadStatic = Utils.Round(new decimal(config.FromTension(results3.PullyLoadStatic)), 0, MidpointRounding.AwayFromZero).ToString("0");
                                    printTensionRow.ShaftLoadDynamic = Utils.Round(new decimal(config.FromTension(results3.PullyLoadDynamic)), 0, MidpointRounding.AwayFromZero).ToString("0");
                                    PrintDataSet.PrintTension.Rows.Add(printTensionRow);
                                }
                            }
                        }
                    }

                    var printMoveInfoRow = (RIBBeltPrint.PrintMoveInfoRow)PrintDataSet.PrintMoveInfo.NewRow();

                    // Movement details are printed only when the spring is enabled, the spring
                    // length and tension are nonzero, and the tension mode is not Auto. In every
                    // other case MoveType is "-1".
                    if (aAdjust.SpringChk != 0 && aAdjust.SpringMove.Length != 0.0 && aAdjust.SpringMove.Tension != 0.0 && aResult.FSelectTension != (int)SelectTension.Auto)
                    {
                        // A linear move needs a nonzero FLinearMove and prints target length and
                        // direction. A rotational move needs a nonzero FRotationalMove and prints
                        // rotation, X, Y and length; otherwise MoveType falls back to "-1".
                        if (aAdjust.FMoveType == (int)AdjustMove.OptionEnum.LinearMove && aAdjust.FLinearMove != 0)
                        {
                            printMoveInfoRow.MoveType = aAdjust.FMoveType.ToString();
                            printMoveInfoRow.TargetLength = Utils.Round(new decimal(config.FromLength(aAdjust.FTargetLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit1;
                            printMoveInfoRow.LinearMove = aAdjust.FLinearMove.ToString();
                            LinearMove linearMove = aAdjust.LinearMove;
                            // Direction is rounded with Math.Round on the double and printed
                            // without a unit.
                            printMoveInfoRow.Direction = Math.Round(linearMove.FDirection, 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        }
                        else if (aAdjust.FMoveType == (int)AdjustMove.OptionEnum.RotationMove && aAdjust.FRotationalMove != 0)
                        {
                            printMoveInfoRow.MoveType = aAdjust.FMoveType.ToString();
                            printMoveInfoRow.TargetLength = Utils.Round(new decimal(config.FromLength(aAdjust.FTargetLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit1;
                            RotationalMove rotationalMove = aAdjust.RotationalMove;
                            // FRotation 0 selects the first rotation caption and any other value
                            // the second.
                            printMoveInfoRow.Rotation = Conversions.ToString(Interaction.IIf(rotationalMove.FRotation == 0, ResourceNames1.cboRotation_1, ResourceNames1.cboRotation_2));
                            printMoveInfoRow.RotationalMove = aAdjust.FRotationalMove.ToString();
                            // RotationalMove is read again before each coordinate, and each value
                            // is converted to the display length unit, rounded to 2 decimals and
                            // followed by Unit1.
                            rotationalMove = aAdjust.RotationalMove;
                            double moveValue = Math.Round(config.FromLength(rotationalMove.X), 2, MidpointRounding.AwayFromZero);
                            printMoveInfoRow.X = moveValue.ToString("0.00") + " " + config.Unit1;
                            rotationalMove = aAdjust.RotationalMove;
                            moveValue = Math.Round(config.FromLength(rotationalMove.Y), 2, MidpointRounding.AwayFromZero);
                            printMoveInfoRow.Y = moveValue.ToString("0.00") + " " + config.Unit1;
                            rotationalMove = aAdjust.RotationalMove;
                            moveValue = Math.Round(config.FromLength(rotationalMove.Length), 2, MidpointRounding.AwayFromZero);
                            printMoveInfoRow.Length = moveValue.ToString("0.00") + " " + config.Unit1;
                        }
                        else
                        {
                            printMoveInfoRow.MoveType = Conversions.ToString(-1);
                        }
                    }
                    else
                    {
                        printMoveInfoRow.MoveType = Conversions.ToString(-1);
                    }
                    PrintDataSet.PrintMoveInfo.Rows.Add(printMoveInfoRow);

                    var printSpringRow = (RIBBeltPrint.PrintSpringRow)PrintDataSet.PrintSpring.NewRow();
                    // The spring row is always added, but its columns are filled only when the
                    // spring is enabled, its length and tension are nonzero, and FSelectTension is
                    // not 0.
                    if (aAdjust.SpringChk != 0 && aAdjust.SpringMove.Length != 0.0 && aAdjust.SpringMove.Tension != 0.0 && aResult.FSelectTension != 0)
                    {
                        // Spring length and tension are rounded to 2 decimals as given, without
                        // FromLength or FromTension, and are followed by the unit labels.
                        printSpringRow.Length = Utils.Round(new decimal(aAdjust.SpringMove.FDLength), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit1;
                        printSpringRow.BeltTension = Utils.Round(new decimal(aAdjust.SpringMove.FDTension), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit3;
                        printSpringRow.AngleTension = Utils.Round(new decimal(aAdjust.AngleTension), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        printSpringRow.AngleSpring = Utils.Round(new decimal(aAdjust.AngleSpring), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        printSpringRow.BeltForce = Utils.Round(new decimal(aAdjust.BeltForce), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit3;
                        printSpringRow.SpringForce = Utils.Round(new decimal(aAdjust.SpringForce), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit3;
                    }
                    PrintDataSet.PrintSpring.Rows.Add(printSpringRow);


                    // Called with true and the condition list by reference before WarningMessage
                    // is read below.
                    aResult.ViewWarningMsg(ref recommend.CondList, true);

                    foreach (string message in aResult.WarningMessage)
                    {
                        var printMessageRow = (RIBBeltPrint.PrintMessageRow)PrintDataSet.PrintMessage.NewRow();
                        // Each warning becomes its own message row, prefixed with the Astah
                        // resource text.
                        printMessageRow.Message = ResourcePrint.Astah + message;
                        PrintDataSet.PrintMessage.Rows.Add(printMessageRow);
                    }

                    var printFootRow = (RIBBeltPrint.PrintFootRow)PrintDataSet.PrintFoot.NewRow();
                    printFootRow.PrintFoot = ResourceNames1.Print_Foot;
                    // The footer shows the fixed "Ver . " prefix followed by
                    // AppConfig.Version_RIBi, and the logo is stored as bytes converted by
                    // Utils.ImageToByte.
                    printFootRow.PritntFootVer = "Ver . " + AppConfig.Version_RIBi;
                    printFootRow.PrintFootLogo = Utils.ImageToByte(ResourcePrint.Logo);
                    PrintDataSet.PrintFoot.Rows.Add(printFootRow);

                    // The data source is bound only after every table is filled; the export is
                    // then set to PDF format written to FileName on disk.
                    reportDocument.SetDataSource(PrintDataSet);
                    DiskFileDestinationOptions diskFileDestinationOptions = new DiskFileDestinationOptions();
                    PdfRtfWordFormatOptions pdfRtfWordFormatOptions = new PdfRtfWordFormatOptions();
                    diskFileDestinationOptions.DiskFileName = FileName;
                    ExportOptions exportOptions = reportDocument.ExportOptions;
                    exportOptions.ExportDestinationType = ExportDestinationType.DiskFile;
                    exportOptions.ExportFormatType = ExportFormatType.PortableDocFormat;
                    exportOptions.ExportDestinationOptions = diskFileDestinationOptions;
                    exportOptions.ExportFormatOptions = pdfRtfWordFormatOptions;
                    // Clearing the local variable only drops this reference; the options already
                    // set stay on the report document.
                    exportOptions = null;
                    try
                    {
                        // Any export failure returns -1; the finally block still resets the
                        // culture and disposes the report.
                        reportDocument.Export();
                    }
                    catch (Exception)
                    {
                        result = -1;
                        ProjectData.ClearProjectError();
                        return result;
                    }
                    result = 0;
                }
                finally
                {
                    // Runs on every exit: the -9 and -1 returns, normal completion and unhandled
                    // exceptions. The culture is restored, and a report that was created is closed
                    // and disposed.
                    config.ReSetChangeUICulture();
                    if (reportDocument != null)
                    {
                        reportDocument.Close();
                        reportDocument.Dispose();
                    }
                }
                // Only a completed export reaches this point with result 0.
                return result;
            }
        }
    }
}
