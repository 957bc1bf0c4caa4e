/*
 * Saves the current timing-belt design, held in Main's static objects, to an XML file and reads
 * such a file back into fresh objects, validating each value on the way in. Save calls SaveXML,
 * which asks the main form to pick an adjustment if none is recorded, builds an Input section and
 * a Result section under a TimingBelt root, and turns any exception into -1. Read calls ReadXML,
 * which loads the file, rebuilds the form's belt-selection master, then parses Input before
 * Result, because the Result checks reuse TypeID, SpecID and the pulley count (MaxNo) gathered
 * from Input. Parsed objects stay in this instance's fields and are handed to Main only after Read
 * has run its FromXML steps. Each rejected value shows one message naming its XML path and ends
 * the read at once.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using ClassLibrary;
using Utils = ClassLibrary.Utils;
using GarneLor.My.Resources;
using GarneLor.My;

namespace GarneLor
{

    /// <summary>
    /// Holds one read in progress: InputXMLRead and ResultXMLRead fill the Input, ServiceFactor,
    /// Adjust, Result and PreparePrint fields and the UI*Read strings, and Read assigns them to
    /// Main only after all of them parsed. The read methods report through Main.FileIO.MessageShow,
    /// so the file name in their messages is the _OpenFileName of the Main.FileIO instance, not
    /// necessarily of the instance doing the reading.
    /// </summary>
    public class FileIO
    {

        /// <summary>
        /// Raw UILength text from the file; InputXMLRead accepts only the exact strings "1" or "2".
        /// Read passes it, together with UIForceRead, to every FromXML call, so those calls see the
        /// file's setting and not the current config.
        /// </summary>
        public string UILengthRead;
        /// <summary>
        /// Raw UIForce text, also limited to exactly "1" or "2". Unlike UIArea it is never compared
        /// with config; it is only stored for the FromXML calls in Read.
        /// </summary>
        public string UIForceRead;
        /// <summary>
        /// Raw UIArea text, "1" to "4"; it must also equal config.UIArea as text, otherwise
        /// InputXMLRead throws AreaDifferentException carrying this value.
        /// </summary>
        public string UIAreaRead_TG;
        /// <summary>
        /// Raw UIStandard text, accepted when it converts to the number 0, 1, 2 or 3; it is
        /// compared with config.UIStandard only when UIArea is "4".
        /// </summary>
        public string UIStandardRead_TG;
        /// <summary>
        /// Staging object built by InputXMLRead on Main.BeltList; Read assigns it to Main.Input
        /// only after the FromXML checks have passed, so a rejected file leaves Main.Input as it
        /// was.
        /// </summary>
        Input Input;
        /// <summary>
        /// Staging object rebuilt by InputXMLRead from Input/ServiceFactor; published to
        /// Main.ServiceFactor at the end of a successful Read.
        /// </summary>
        ServiceFactor ServiceFactor;
        /// <summary>
        /// Staging object rebuilt by InputXMLRead from Input/Adjustments; Read also calls its
        /// FromXML and returns -2 if that reports a negative result.
        /// </summary>
        Adjust Adjust;
        /// <summary>
        /// Staging object rebuilt by ResultXMLRead from Result/Width and Result/TensionCon; its
        /// FromXML result is not tested before it is published.
        /// </summary>
        Result Result;
        /// <summary>
        /// Rebuilt by ResultXMLRead from Result/Print and published to Main.PreparePrint by Read;
        /// public, so it is also reachable between those steps.
        /// </summary>
        public PreparePrint PreparePrint;
        /// <summary>
        /// Number of Input/Layout/Pully elements accepted, raised as each consecutive No is read.
        /// Later checks cap drive power pulley numbers, LinearMove and RotationalMove numbers,
        /// recommended pulley numbers and SpringNo with it. Example: pulleys numbered 1, 2, 3 leave
        /// MaxNo at 3, so a SpringNo of 4 or a LinerMove No of 4 is rejected. It is not reset at
        /// the start of a read; it is overwritten because at least one pulley is required.
        /// </summary>
        int MaxNo;

        //ファイル名
        private string _OpenFileName;

        public FileIO()
        {
            // Starts with no file. Save and Read both work on this path, and Read clears it again
            // whenever ReadXML returns a non-zero code.
            _OpenFileName = "";
        }

        // Property FileName (String型 読み書き可能)
        public virtual string OpenFileName
        {
            get
            {
                return _OpenFileName;
            }
            // Stores the path as given; nothing here checks it, so an empty or missing path only
            // surfaces when SaveXML or ReadXML touches the file.
            set
            {
                _OpenFileName = value;
            }
        }
        #region メッセージ表示

        /// <summary>
        /// メッセージを表示する。
        /// </summary>
        /// <param name="s">メッセージ</param>
        /// <param name="r1"></param>
        /// <remarks></remarks>
        private void MessageShow(string s, string r1)
        {
            int i;
            int c;
            string e;
            string f;

            // InStr is 1-based and returns 0 when the character is absent. With s = "ab[x]cd", i =
            // 3 and c = 5, so f = Mid(s, 1, 2) + Mid(s, 6, 6) = "ab" + "cd" = "abcd"; Mid returns
            // only what exists past its start, so the length s.Length - 1 simply takes the tail.
            i = Strings.InStr(s, "[", CompareMethod.Binary);
            c = Strings.InStr(s, "]", CompareMethod.Binary);
            // The IIf only changes the head length when i is 0 (no "[" found), where i - 1 would
            // be -1 and Mid would throw on a negative length; it uses 1 instead. When "[" is the
            // very first character, i - 1 is 0 and the head is empty.
            f = Strings.Mid(s, 1, Conversions.ToInteger(Interaction.IIf(i - 1 < 0, (object)1, (object)(i - 1)))) + Strings.Mid(s, c + 1, s.Length - 1); //[]内の文字も削除
            // Callers pass the XML path of the failing node as r1, for example "Input/UILength",
            // so the message names exactly which element or attribute was rejected.
            f = f.Replace("$1", r1); //置換を行う
            // The MSG_041 resource text heads the dialog on its own line; ReadXML shows the same
            // MSG_041 text, without any detail, when the file cannot be loaded at all.
            f = ResourceMessage.MSG_041 + "\n" + f;

            // Only the last path segment is shown, taken from this instance's _OpenFileName; the
            // read methods call Main.FileIO.MessageShow, so it is that instance's path that
            // appears.
            e = System.IO.Path.GetFileName(_OpenFileName); //ファイル名(パス含む)からファイル名(フルネーム)を抽出
            // Message.MeaageShow takes both strings by ref, which is why the text and file name
            // are held in locals first.
            Message.MeaageShow(ref f, ref e);
        }
        #endregion


        #region 保存

        /// <summary>
        /// 保存
        /// </summary>
        /// <returns> 0: 正常, -1: 異常</returns>
        /// <remarks></remarks>
        public virtual int Save()
        {
            // xmlファイルで保存する。
            if (this.SaveXML(this._OpenFileName) == -1)
            {
                // -1 is the only failure SaveXML reports, whatever the cause; unlike Read, Save
                // leaves _OpenFileName as it is after a failure.
                return -1;
            }
            return 0;
        }

        /// <summary>
        /// xmlタイプで保存する
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns>正常:0、異常:-1</returns>
        /// <remarks></remarks>
        private int SaveXML(string fileName)
        {
            // The whole tree is built in memory first and the file is written only by the final
            // document.Save, so an exception in either section writer leaves any existing file at
            // fileName untouched.
            XmlDocument document = new XmlDocument();
            XmlElement rootElement;
            // The declaration and the root are created outside the try; only the adjustment
            // selection, the two section writers and the save itself are covered by the -1 path.
            XmlDeclaration declaration = document.CreateXmlDeclaration("1.0", "utf-8", null);
            document.AppendChild(declaration);
            // ReadXML finds the sections with the descendant paths //Input and //Result, so the
            // root name is written here but not checked on reading.
            rootElement = document.CreateElement("TimingBelt");
            document.AppendChild(rootElement);

            try
            {
                // When Main.Adjust.RecommendID is -1, the main form's SelectAdjust runs before
                // anything is written, so both sections are built from whatever state that call
                // leaves behind.
                if (Main.Adjust.RecommendID == -1)
                {
                    MyProject.Forms.Main.SelectAdjust();
                }

                // XML保存
                InputXMLWrite(ref document, ref rootElement);
                // ReadXML looks both sections up by name, so their order is not significant to it;
                // note that InputXMLWrite may already have called crtStdBeltList on the form
                // before Result values are taken.
                ResultXMLWrite(ref document, ref rootElement);

                //XMLファイルの保存
                document.Save(fileName);
            }
            catch (Exception)
            {
                // Any exception from SelectAdjust, either writer or the save is swallowed here
                // without a message and becomes -1, which Save passes on.
                return -1;
            }

            return 0;
        }


        /// <summary>
        /// 入力データを「Input」に書き込む
        /// </summary>
        /// <param name="document"></param>
        /// <param name="rootElement"></param>
        /// <returns>正常:0、異常:-1</returns>
        /// <remarks></remarks>
        private int InputXMLWrite(ref XmlDocument document, ref XmlElement rootElement)
        {
            XmlElement element;
            XmlElement childElement;
            XmlElement grandchildElement;
            XmlElement greatgrandchildElement;
            XmlElement conElement;
            XmlText childNodeText;
            List<Layout> layoutList;
            XmlAttribute p;
            XmlAttribute dr;
            List<Drive> driveList;
            Drive drive;
            XmlAttribute lo;
            XmlAttribute no;
            List<double> transList;
            int j;
            double trans;
            XmlElement pu;
            XmlAttribute transpow;
            XmlAttribute puno;
            List<NumberOfIdlers> numberOfIdlersList;
            int idler;
            NumberOfIdlers numberOfIdlers;
            XmlElement ni;
            XmlAttribute idx;
            XmlAttribute num;

            // Every value InputXMLRead expects is written under Input; the reader looks elements
            // and attributes up by name, so names such as Pully and LinerMove must stay spelled
            // exactly as the reader spells them.
            element = document.CreateElement("Input");
            rootElement.AppendChild(element);

            childElement = document.CreateElement("UILength");
            element.AppendChild(childElement);

            // The four UI values come from config rather than from Main.Input; on loading, UIArea
            // and UIStandard are compared against config again and a mismatch aborts the read with
            // AreaDifferentException.
            childNodeText = document.CreateTextNode(config.UILength);
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("UIForce");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(config.UIForce);
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("UIArea");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(config.UIArea);
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("UIStandard");
            element.AppendChild(childElement);

            // UIStandard is numeric in config and is written as text; the reader accepts it when
            // it converts back to 0, 1, 2 or 3, and compares it numerically with config only for
            // area "4".
            childNodeText = document.CreateTextNode(Conversions.ToString(config.UIStandard));
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("Type");
            element.AppendChild(childElement);

            // Type, Spec, Profile and Rotation are plain integer IDs. On reading, Type and
            // Rotation must be 0 or 1, and Spec and Profile are checked against the belt masters
            // for the Type read just before them.
            childNodeText = document.CreateTextNode(Main.Input.InputData.TypeID.ToString());
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("Spec");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.SpecID.ToString());
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("Profile");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.ProfileID.ToString());
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("Rotation");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.Rotation.ToString());
            childElement.AppendChild(childNodeText);

            // Layout
            layoutList = Main.Input.GetLayoutList();

            // Each pulley becomes one Pully element carrying its values as attributes. The reader
            // requires the No values to run 1, 2, 3 … in document order and allows at most 20
            // pulleys.
            childElement = document.CreateElement("Layout");
            element.AppendChild(childElement);

            {
                // Pulleys are written in list order, which therefore has to match pulley-number
                // order for the file to load back.
                foreach (Layout layout in layoutList)
                {
                    grandchildElement = document.CreateElement("Pully");
                    childElement.AppendChild(grandchildElement);

                    p = document.CreateAttribute("No");
                    p.Value = layout.No.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルにプーリー座標Xを追加
                    p = document.CreateAttribute("X");
                    p.Value = layout.Xcoord.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルにプーリー座標Yを追加
                    p = document.CreateAttribute("Y");
                    p.Value = layout.Ycoord.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルに駆動／除動区分を追加
                    p = document.CreateAttribute("InOut");
                    p.Value = layout.InOut.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルに歯数を追加
                    p = document.CreateAttribute("Teeth");
                    p.Value = layout.Teeth.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルに外径を追加
                    p = document.CreateAttribute("OutSideDia");
                    p.Value = layout.OutSide.ToString();
                    grandchildElement.Attributes.Append(p);

                    //XMLファイルにピッチ径を追加
                    //外径ありの場合はピッチ径を０とする
                    p = document.CreateAttribute("PitchDia");
                    // PitchDia is written only when no outside diameter is given: a layout with
                    // OutSide 25 and Pitch 24 saves PitchDia="0", one with OutSide 0 and Pitch 24
                    // saves PitchDia="24". The reader requires both attributes, and a PitchDia of
                    // 0 passes its 0 to 99999.99 check.
                    p.Value = Conversions.ToString(Microsoft.VisualBasic.Interaction.IIf(layout.OutSide == 0, (object)layout.Pitch.ToString(), (object)"0"));
                    grandchildElement.Attributes.Append(p);
                }
            }

            // TransmissionPower receives InputMode and PowerUnit, then one Load element per load
            // condition and one Con element per drive, then ExceptSF and GxSF, all as direct
            // children.
            childElement = document.CreateElement("TransmissionPower");
            element.AppendChild(childElement);

            grandchildElement = document.CreateElement("InputMode");
            childElement.AppendChild(grandchildElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.InputMode.ToString());
            grandchildElement.AppendChild(childNodeText);

            grandchildElement = document.CreateElement("PowerUnit");
            childElement.AppendChild(grandchildElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.PowerUnit.ToString());
            grandchildElement.AppendChild(childNodeText);

            // 負荷条件
            List<Load> loadList;
            // Loads carry only No and LoadChk; the reader wants No to count 1, 2, 3 … up to 20 and
            // LoadChk to be 0 or 1.
            loadList = Main.Input.GetLoadList();

            {
                foreach (Load load in loadList)
                {
                    greatgrandchildElement = document.CreateElement("Load");
                    // Load elements are appended to TransmissionPower itself, the node where the
                    // reader's trans.SelectNodes("Load") looks for them.
                    childElement.AppendChild(greatgrandchildElement);

                    lo = document.CreateAttribute("No");
                    lo.Value = load.No.ToString();
                    greatgrandchildElement.Attributes.Append(lo);

                    no = document.CreateAttribute("LoadChk");
                    no.Value = load.LoadChk.ToString();
                    greatgrandchildElement.Attributes.Append(no);
                }
            }


            // Each drive becomes a Con element under TransmissionPower with its Cond as No, its
            // Rpm as DrRpm and its Rate as UseRate; the reader wants Con numbers 1, 2, 3 … up to
            // 10.
            driveList = Main.Input.GetDriveList();

            {
                foreach (Drive drive1 in driveList)
                {
                    //XMLファイルに伝達方法を追加
                    drive = drive1;

                    conElement = document.CreateElement("Con");
                    childElement.AppendChild(conElement);

                    dr = document.CreateAttribute("No");
                    dr.Value = drive.Cond.ToString();
                    conElement.Attributes.Append(dr);

                    //XMLファイルに駆動プーリー回転数を追加
                    dr = document.CreateAttribute("DrRpm");
                    dr.Value = drive.Rpm.ToString();
                    conElement.Attributes.Append(dr);

                    //XMLファイルに使用率を追加
                    dr = document.CreateAttribute("UseRate");
                    dr.Value = drive.Rate.ToString();
                    conElement.Attributes.Append(dr);

                    // The drive's power list is written as nested Pully elements whose No is the
                    // list index plus one, not a stored pulley number: a list of three powers
                    // gives No 1, 2 and 3.
                    transList = drive.TransPowerList;

                    {
                        // The reader rejects more power entries than there are layout pulleys
                        // (MaxNo), so a drive's list must not be longer than the layout for the
                        // file to load.
                        for (j = 0; j < transList.Count; j++)
                        {
                            // 伝達動力
                            trans = transList[j];
                            pu = document.CreateElement("Pully");
                            conElement.AppendChild(pu);

                            puno = document.CreateAttribute("No");
                            puno.Value = (j + 1).ToString();
                            pu.Attributes.Append(puno);

                            transpow = document.CreateAttribute("Power");
                            // The power is written as stored; the reader keeps it after
                            // Utils.Truncate with two digits and range-checks a converted form of
                            // it from the second pulley on.
                            transpow.Value = trans.ToString();
                            pu.Attributes.Append(transpow);
                        }
                    }
                }
            }

            // ExceptSF and GxSF follow the Con elements; the reader accepts ExceptSF from 1 to 10
            // and GxSF from 0 to 10, each after one-digit truncation.
            grandchildElement = document.CreateElement("ExceptSF");
            childElement.AppendChild(grandchildElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.ExceptSF.ToString());
            grandchildElement.AppendChild(childNodeText);

            grandchildElement = document.CreateElement("GxSF");
            childElement.AppendChild(grandchildElement);

            childNodeText = document.CreateTextNode(Main.Input.InputData.GxSF.ToString());
            grandchildElement.AppendChild(childNodeText);

            // サービスファクタ
            childElement = document.CreateElement("ServiceFactor");
            // ServiceFactor is a sibling of TransmissionPower under Input; its five scalar values
            // and the idler entries all come from Main.ServiceFactor.
            element.AppendChild(childElement);

            grandchildElement = document.CreateElement("TotalSF");
            childElement.AppendChild(grandchildElement);

            // The reader accepts TotalSF from 0 to 10, Application 0 to 34, DrivingUnit 0 to 2,
            // RunningTime 0 to 3 and SpeedRatio 0 to 5, so values outside those windows written
            // here make the file unreadable.
            childNodeText = document.CreateTextNode(Main.ServiceFactor.TotalSF.ToString());
            grandchildElement.AppendChild(childNodeText);

            XmlElement application = document.CreateElement("Application");
            childElement.AppendChild(application);

            var innerText = document.CreateTextNode(Main.ServiceFactor.Application.ToString());
            application.AppendChild(innerText);

            XmlElement nodeValue = document.CreateElement("DrivingUnit");
            childElement.AppendChild(nodeValue);

            XmlText xmlText1 = document.CreateTextNode(Main.ServiceFactor.DrivingUnit.ToString());
            nodeValue.AppendChild(xmlText1);

            var runningTime = document.CreateElement("RunningTime");
            childElement.AppendChild(runningTime);
            var innerText1 = document.CreateTextNode(Main.ServiceFactor.RunningTime.ToString());

            runningTime.AppendChild(innerText1);

            var speedRatio = document.CreateElement("SpeedRatio");
            childElement.AppendChild(speedRatio);

            XmlText xmlText = document.CreateTextNode(Main.ServiceFactor.SpeedRatio.ToString());

            speedRatio.AppendChild(xmlText);

            // Each idler entry becomes a NumberOfIdlers element with Idx and Num; the reader needs
            // at least one such element, with Idx 0 to 4 and Num not negative.
            numberOfIdlersList = Main.ServiceFactor.GetNumberOfIdlers();

            {
                for (idler = 0; idler < numberOfIdlersList.Count; idler++)
                {
                    numberOfIdlers = numberOfIdlersList[idler];

                    ni = document.CreateElement("NumberOfIdlers");
                    childElement.AppendChild(ni);

                    idx = document.CreateAttribute("Idx");
                    idx.Value = numberOfIdlers.Idx.ToString();
                    ni.Attributes.Append(idx);

                    num = document.CreateAttribute("Num");
                    num.Value = numberOfIdlers.Num.ToString();
                    ni.Attributes.Append(num);
                }
            }

            // Adjustments is the last child of Input; everything written after the next
            // reassignment lands inside it.
            childElement = document.CreateElement("Adjustments");
            element.AppendChild(childElement);
            // Reassigning element is what nests TargetTooth, MoveType, LinerMove, RotationalMove,
            // SpringChk and SpringInput inside Adjustments rather than directly under Input.
            element = childElement;

            childElement = document.CreateElement("TargetTooth");
            element.AppendChild(childElement);

            // When Adjustments.TargetTeeth is 0, the main form's crtStdBeltList runs first and
            // Adjust.TargetTeeth_StdBelt is saved in its place. The reader rejects values below 1
            // and texts longer than five characters.
            string checkvalue = "";

            if (Main.Adjust.Adjustments.TargetTeeth == 0)
            {
                MyProject.Forms.Main.crtStdBeltList();
                checkvalue = Conversions.ToString(Main.Adjust.TargetTeeth_StdBelt);
            }
            else
            {
                checkvalue = Main.Adjust.Adjustments.TargetTeeth.ToString();
            }
            childNodeText = document.CreateTextNode(checkvalue);
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("MoveType");
            element.AppendChild(childElement);

            // MoveType keeps FMoveType only when at least one move names a pulley; with
            // LinearMove.FNo 0 and RotationalMove.FNo 0 the element holds 0 whatever FMoveType is.
            if (Main.Adjust.Adjustments.LinearMove.FNo > 0 | Main.Adjust.Adjustments.RotationalMove.FNo > 0)
            {
                childNodeText = document.CreateTextNode(Main.Adjust.Adjustments.FMoveType.ToString());
            }
            else
            {
                childNodeText = document.CreateTextNode(0.ToString());
            }
            childElement.AppendChild(childNodeText);

            // LinerMove is the exact element name InputXMLRead looks up; it carries the linear
            // move's pulley number and direction.
            grandchildElement = document.CreateElement("LinerMove");
            element.AppendChild(grandchildElement);

            p = document.CreateAttribute("No");
            p.Value = Main.Adjust.Adjustments.LinearMove.FNo.ToString();
            grandchildElement.Attributes.Append(p);

            p = document.CreateAttribute("Direction");
            // Direction is written only for an active linear move (FNo > 0), otherwise "0"; the
            // reader accepts 0 to 360.
            if (Main.Adjust.Adjustments.LinearMove.FNo > 0)
            {
                p.Value = Main.Adjust.Adjustments.LinearMove.FDirection.ToString();
            }
            else
            {
                p.Value = "0";
            }
            grandchildElement.Attributes.Append(p);

            // RotationalMove is appended to Adjustments, the same parent as LinerMove, and that is
            // where the reader looks for it.
            greatgrandchildElement = document.CreateElement("RotationalMove");
            element.AppendChild(greatgrandchildElement);

            // Rotation, X, Y and Length fall back to "0" when the rotational move has no pulley
            // (FNo 0), while No is always written as is. This matches the reader, which accepts a
            // Length of 0 only when No is 0.
            p = document.CreateAttribute("Rotation");
            if (Main.Adjust.Adjustments.RotationalMove.FNo > 0)
            {
                p.Value = Main.Adjust.Adjustments.RotationalMove.FRotation.ToString();
            }
            else
            {
                p.Value = "0";
            }
            greatgrandchildElement.Attributes.Append(p);

            p = document.CreateAttribute("No");
            p.Value = Main.Adjust.Adjustments.RotationalMove.FNo.ToString();
            greatgrandchildElement.Attributes.Append(p);

            p = document.CreateAttribute("X");
            if (Main.Adjust.Adjustments.RotationalMove.FNo > 0)
            {
                p.Value = Main.Adjust.Adjustments.RotationalMove.FDX.ToString();
            }
            else
            {
                p.Value = "0";
            }
            greatgrandchildElement.Attributes.Append(p);

            p = document.CreateAttribute("Y");
            if (Main.Adjust.Adjustments.RotationalMove.FNo > 0)
            {
                p.Value = Main.Adjust.Adjustments.RotationalMove.FDY.ToString();
            }
            else
            {
                p.Value = "0";
            }
            greatgrandchildElement.Attributes.Append(p);

            p = document.CreateAttribute("Length");
            if (Main.Adjust.Adjustments.RotationalMove.FNo > 0)
            {
                p.Value = Main.Adjust.Adjustments.RotationalMove.FDLength.ToString();
            }
            else
            {
                p.Value = "0";
            }
            greatgrandchildElement.Attributes.Append(p);

            // SpringChk comes from Main.Adjust.SpringMove, while Pivot, Tension, X and Y below
            // come from Main.Adjust.Adjustments.SpringMove; all four are written as "0" unless
            // SpringChk is positive.
            childElement = document.CreateElement("SpringChk");
            element.AppendChild(childElement);

            childNodeText = document.CreateTextNode(Main.Adjust.SpringMove.SpringChk.ToString());
            childElement.AppendChild(childNodeText);

            childElement = document.CreateElement("SpringInput");
            element.AppendChild(childElement);

            // Pivot is saved from FDLength. The reader rejects a Pivot above the RotationalMove
            // Length written just before, so a spring with Pivot 120 needs a rotational Length of
            // at least 120 in the same file.
            p = document.CreateAttribute("Pivot");
            if (Main.Adjust.SpringMove.SpringChk > 0)
            {
                p.Value = Conversions.ToString(Main.Adjust.Adjustments.SpringMove.FDLength);
            }
            else
            {
                p.Value = "0";
            }
            childElement.Attributes.Append(p);

            p = document.CreateAttribute("Tension");
            if (Main.Adjust.SpringMove.SpringChk > 0)
            {
                p.Value = Conversions.ToString(Main.Adjust.Adjustments.SpringMove.FDTension);
            }
            else
            {
                p.Value = "0";
            }
            childElement.Attributes.Append(p);

            p = document.CreateAttribute("X");
            if (Main.Adjust.SpringMove.SpringChk > 0)
            {
                // "0.####################" prints fixed-point with up to 20 decimals and no
                // trailing zeros, so 12.5 is written as "12.5" and 3 as "3", never in exponent
                // form.
                p.Value = Main.Adjust.Adjustments.SpringMove.FSpringx.ToString("0.####################");
            }
            else
            {
                p.Value = "0";
            }
            childElement.Attributes.Append(p);

            p = document.CreateAttribute("Y");
            if (Main.Adjust.SpringMove.SpringChk > 0)
            {
                p.Value = Main.Adjust.Adjustments.SpringMove.FSpringy.ToString("0.####################");
            }
            else
            {
                p.Value = "0";
            }
            childElement.Attributes.Append(p);

            // Always returns 0; problems surface as exceptions, which SaveXML catches.
            return 0;
        }

        /// <summary>
        /// 入力データ「Result」に書き込む。
        /// </summary>
        /// <param name="document"></param>
        /// <param name="rootElement"></param>
        /// <returns>正常:0、異常:-1</returns>
        /// <remarks></remarks>
        private int ResultXMLWrite(ref XmlDocument document, ref XmlElement rootElement)
        {
            XmlElement element;
            XmlElement childElement;
            XmlElement grandchildElement;
            XmlText childNodeText;
            List<BeltRecommend> recommendList;

            XmlAttribute he;
            XmlAttribute bl;
            XmlAttribute no;
            XmlAttribute x;
            XmlAttribute y;

            XmlAttribute st;
            XmlAttribute ss;

            // Result holds one Recommend per entry of Main.Recommend, then SelectBelt, Width,
            // TensionCon and Print, all as direct children; ResultXMLRead requires each of them.
            element = document.CreateElement("Result");
            rootElement.AppendChild(element);

            // リコメンド //
            recommendList = Main.Recommend.GetList();

            {
                // Each recommendation records SpecID and ProfileID on a Spec element and its own
                // pulley coordinates as Pully children of that Spec.
                foreach (BeltRecommend recommend in recommendList)
                {
                    XmlElement recElement;
                    XmlElement specElement;
                    //ベルトリコメンド

                    recElement = document.CreateElement("Recommend");
                    element.AppendChild(recElement);

                    //ベルト
                    specElement = document.CreateElement("Spec");
                    recElement.AppendChild(specElement);

                    he = document.CreateAttribute("SpecID");
                    he.Value = recommend.SpecId.ToString();
                    specElement.Attributes.Append(he);

                    bl = document.CreateAttribute("ProfileID");
                    bl.Value = recommend.ProfileID.ToString();
                    specElement.Attributes.Append(bl);

                    //プーリー配置情報を取得
                    var layoutList = recommend.LayoutList;

                    {
                        // Only No, X and Y are saved per recommended pulley; the reader rejects a
                        // list whose numbers do not run 1, 2, 3 … or that runs past the input
                        // layout's pulley count.
                        foreach (Layout layout in layoutList)
                        {
                            XmlElement pulElement;
                            // 配置情報

                            pulElement = document.CreateElement("Pully");
                            specElement.AppendChild(pulElement);

                            no = document.CreateAttribute("No");
                            no.Value = Conversions.ToString(layout.No);
                            pulElement.Attributes.Append(no);

                            //XMLファイルに座標Xを追加
                            x = document.CreateAttribute("X");
                            // The fixed-point format keeps a coordinate such as 0.0000001 as
                            // "0.0000001"; plain ToString would give "1E-07", which
                            // Convert.ToDecimal in the reader does not accept with its default
                            // number style.
                            x.Value = layout.Xcoord.ToString("0.####################");
                            pulElement.Attributes.Append(x);

                            //XMLファイルに座標Yを追加
                            y = document.CreateAttribute("Y");
                            y.Value = layout.Ycoord.ToString("0.####################");
                            pulElement.Attributes.Append(y);
                        }
                    }
                }
            }

            // 選定結果 //
            childElement = document.CreateElement("SelectBelt");
            element.AppendChild(childElement);

            bl = document.CreateAttribute("SpecID");
            // SelectBelt repeats the SpecID and ProfileID of the recommendation at
            // Main.Recommend.RecommendID; GetRecommend is called once for each attribute.
            bl.Value = Main.Recommend.GetRecommend(Main.Recommend.RecommendID).SpecId.ToString();
            childElement.Attributes.Append(bl);

            no = document.CreateAttribute("ProfileID");
            no.Value = Main.Recommend.GetRecommend(Main.Recommend.RecommendID).ProfileID.ToString();
            childElement.Attributes.Append(no);

            // Width sits directly under Result. FWidth is what gets saved; the reader fills both
            // Width and FWidth from it and rejects values of 0 or less.
            grandchildElement = document.CreateElement("Width");
            element.AppendChild(grandchildElement);

            childNodeText = document.CreateTextNode(Main.Result.FWidth.ToString());
            grandchildElement.AppendChild(childNodeText);

            childElement = document.CreateElement("TensionCon");
            element.AppendChild(childElement);

            // SelectTension, InitialTension and SpringNo are attributes of one TensionCon element;
            // the reader accepts SelectTension 0 to 3, InitialTension not negative and SpringNo
            // from 0 up to the pulley count.
            no = document.CreateAttribute("SelectTension");
            no.Value = Main.Result.FSelectTension.ToString();
            childElement.Attributes.Append(no);

            st = document.CreateAttribute("InitialTension");
            st.Value = Main.Result.FDInitialTension.ToString();
            childElement.Attributes.Append(st);


            ss = document.CreateAttribute("SpringNo");
            ss.Value = Main.Result.FSpringNo.ToString();
            childElement.Attributes.Append(ss);

            // プリント情報
            XmlElement printElement;
            XmlElement customerElement;
            XmlElement titleElement;
            XmlElement docElement;

            // Print stores three free texts; the reader limits Customer and Title to 60 bytes and
            // DocNumber to 30 bytes in shift_jis and accepts them empty.
            printElement = document.CreateElement("Print");
            element.AppendChild(printElement);

            customerElement = document.CreateElement("Customer");
            printElement.AppendChild(customerElement);

            // Calling ToString on a null Customer, Title or DocNumber throws, and SaveXML turns
            // that into -1 with nothing saved.
            childNodeText = document.CreateTextNode(Main.PreparePrint.Customer.ToString());
            customerElement.AppendChild(childNodeText);

            titleElement = document.CreateElement("Title");
            printElement.AppendChild(titleElement);

            childNodeText = document.CreateTextNode(Main.PreparePrint.Title.ToString());
            titleElement.AppendChild(childNodeText);

            docElement = document.CreateElement("DocNumber");
            printElement.AppendChild(docElement);
            childNodeText = document.CreateTextNode(Main.PreparePrint.DocNumber.ToString());
            docElement.AppendChild(childNodeText);

            // Always 0, like InputXMLWrite; failures arrive at SaveXML as exceptions.
            return 0;
        }


        #endregion

        /// <summary>
        /// ファイルを読み込む
        /// </summary>
        /// <returns> 0: 正常, -1: キャンセル, -2:不正</returns>
        /// <remarks></remarks>
        public virtual int Read()
        {
            // Returns 0 on success; the ReadXML code with the file name cleared (-1 when the file
            // cannot be loaded, -2 when a value is rejected); or -2 when Input.FromXML or
            // Adjust.FromXML reports a negative result. AreaDifferentException from InputXMLRead
            // is not caught here and reaches the caller as an exception.
            int iRet;

            //XMLファイルから読み込む
            iRet = this.ReadXML(this._OpenFileName);
            if (iRet != 0)
            {
                // Only a ReadXML failure clears the file name; the FromXML failures below return
                // -2 and keep it.
                this._OpenFileName = "";
                return iRet;
            }

            // The FromXML steps work on this instance's staging objects and receive the UILength
            // and UIForce texts taken from the file, not the current config values.
            if (this.Input.FromXML(UILengthRead, UIForceRead) < 0)
            {
                return -2;
            }

            if (this.Adjust.FromXML(UILengthRead, UIForceRead) < 0)
            {
                return -2;
            }

            // Neither this call's nor the next call's result is tested. Main.RecommendRead is not
            // staged at all: ResultXMLRead replaced it during ReadXML, so it already holds the
            // file's data even if Read returns -2.
            this.Result.FromXML(UILengthRead, UIForceRead);

            Main.RecommendRead.FromXML(UILengthRead, UIForceRead);

            // Publishing happens only here, after every check, so a rejected file leaves
            // Main.Input, ServiceFactor, Adjust, Result and PreparePrint as they were; the form's
            // SelectBelts and Main.RecommendRead were already replaced during parsing.
            Main.Input = this.Input;
            Main.ServiceFactor = this.ServiceFactor;
            Main.Adjust = this.Adjust;
            Main.Result = this.Result;
            Main.PreparePrint = this.PreparePrint;
            return 0;
        }

        /// <summary>
        /// xmlから読み込む。
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns> 0: 正常, -1: キャンセル, -2:不正</returns>
        /// <remarks></remarks>
        private int ReadXML(string fileName)
        {
            // The file is parsed completely into this document before any value is inspected.
            XmlDocument document = new XmlDocument();
            // With no resolver, external DTDs and entities referenced by the file are not fetched
            // while loading.
            document.XmlResolver = null;

            // 保存済みＸＭＬドキュメントを読み込む
            try
            {
                // Any load failure, from a missing file to malformed XML, shows MSG_041 with the
                // bare file name and returns -1, the only case in which ReadXML returns -1.
                document.Load(fileName);
            }
            catch (Exception)
            {
                string r1 = ResourceMessage.MSG_041;
                string r2 = System.IO.Path.GetFileName(fileName);
                Message.MeaageShow(ref r1, ref r2);
                return -1;
            }

            // XML読み込み――Input

            MyProject.Forms.Main.SelectBelts = new BeltSelectC();

            // The selection master was just rebuilt because MasterCheckSpecID searches
            // MyProject.Forms.Main.SelectBelts. Input is parsed before Result since the Result
            // checks depend on this.Input.TypeID and on MaxNo from the input layout.
            if (InputXMLRead(ref document) != 0)
            {
                // Both readers return -1 for every rejection, and the master checks only ever give
                // 0 or -1, so any non-zero here becomes -2; the reader has already shown its
                // message.
                return -2;
            }

            // Result
            if (ResultXMLRead(ref document) != 0)
            {
                return -2;
            }

            return 0;
        }

        /// <summary>
        /// 入力データ「Input」から読み出す
        /// </summary>
        /// <param name="doc"></param>
        /// <returns>> 0: 正常, -1: キャンセル, -2:不正</returns>
        /// <remarks></remarks>
        private int InputXMLRead(ref XmlDocument doc)
        {
            XmlElement element;
            // Input, ServiceFactor and Adjust are rebuilt during this read, each just before its
            // section is parsed, so an early return leaves partly filled staging objects that Read
            // does not publish.
            this.Input = null;

            // The new Input is constructed on Main.BeltList, passed by ref.
            this.Input = new Input(ref Main.BeltList);

            XmlElement layout;
            XmlElement trans;
            XmlElement sf;
            string strWork;

            // //Input matches the first Input element anywhere in the document; every later path
            // in this method is relative to it.
            element = (XmlElement)doc.SelectSingleNode("//Input");
            if (element == null)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input");
                return -1;
            }

            // UIlength
            try
            {
                // Each scalar below follows one pattern: a missing node makes InnerText throw on
                // null, which the outer catch reports with MSG_007; empty text gives MSG_008; a
                // value that fails conversion or its range gives MSG_009. Each failure returns at
                // once, so only the first bad value in a file is reported.
                strWork = element.SelectSingleNode("UILength").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/UILength");
                        return -1;
                    default:
                        this.UILengthRead = strWork;

                        // Ordinal text comparison: only the exact strings "1" and "2" pass, so
                        // "01" or "1.0" are rejected although they would convert to 1. The
                        // condition is true only when the text equals neither.
                        if (!(Operators.CompareString(UILengthRead, "1", false) == 0) & !(Operators.CompareString(UILengthRead, "2", false) == 0))
                        {
                            //属性内容エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/UILength");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                // Reached chiefly when the UILength element is absent and SelectSingleNode
                // returned null.
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/UILength");
                return -1;
            }

            //UIForce
            try
            {
                strWork = element.SelectSingleNode("UIForce").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/UIForce");
                        return -1;
                    default:
                        this.UIForceRead = strWork;

                        // Same exact-text rule as UILength; the accepted text is only kept for the
                        // FromXML calls in Read.
                        if (!(Operators.CompareString(UIForceRead, "1", false) == 0) & !(Operators.CompareString(UIForceRead, "2", false) == 0))
                        {
                            //属性内容エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/UIForce");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/UIForce");
                return -1;
            }

            //UIArea
            try
            {
                strWork = element.SelectSingleNode("UIArea").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/UIArea");
                        return -1;
                    default:
                        this.UIAreaRead_TG = strWork;

                        // UIArea must be exactly "1", "2", "3" or "4" as text; the match against
                        // config.UIArea comes after UIStandard has been read.
                        if (Operators.CompareString(UIAreaRead_TG, "1", false) != 0 && Operators.CompareString(UIAreaRead_TG, "2", false) != 0 && Operators.CompareString(UIAreaRead_TG, "3", false) != 0 && Operators.CompareString(UIAreaRead_TG, "4", false) != 0)
                        {
                            //属性内容エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/UIArea");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/UIArea");
                return -1;
            }

            //UIStandard
            try
            {
                strWork = element.SelectSingleNode("UIStandard").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/UIStandard");
                        return -1;
                    default:
                        this.UIStandardRead_TG = strWork;

                        // UIStandard is compared as a number, unlike the other UI values, so "2"
                        // and "2.0" both pass. Text that does not convert throws here with no
                        // inner catch, so it is reported with MSG_007 like a missing node.
                        if (Conversions.ToDouble(UIStandardRead_TG) != 0 && Conversions.ToDouble(UIStandardRead_TG) != 1 && Conversions.ToDouble(UIStandardRead_TG) != 2 && Conversions.ToDouble(UIStandardRead_TG) != 3)
                        {
                            //属性内容エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/UIStandard");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/UIStandard");
                return -1;
            }

            //AreaかUIStandardが違うときはエラー
            try
            {
                // UIArea must equal config.UIArea exactly; for area "4" UIStandard must also equal
                // config.UIStandard numerically, while other areas skip that test. Example: config
                // area "4" with standard 1, and a file holding "4" and "2", fails the second test.
                if (Operators.CompareString(UIAreaRead_TG, config.UIArea, false) != 0)
                {
                    throw new AreaDifferentException();
                }
                if (Operators.CompareString(UIAreaRead_TG, "4", false) == 0 & Conversions.ToDouble(UIStandardRead_TG) != config.UIStandard)
                {
                    throw new AreaDifferentException();
                }
            }
            catch (AreaDifferentException)
            {
                // The parameterless exceptions above only jump to this catch, which rethrows with
                // the file's area and standard texts. Neither ReadXML nor Read catches it, so the
                // caller of Read receives the exception instead of a return code.
                throw new AreaDifferentException(UIAreaRead_TG, UIStandardRead_TG);
            }

            //機種
            try
            {
                strWork = element.SelectSingleNode("Type").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Type");
                        return -1;
                    default:
                        try
                        {
                            // A conversion failure in Utils.ToInt lands in the inner catch and
                            // gives MSG_009, not MSG_007. TypeID is set before Spec is read
                            // because MasterCheckSpecID filters the selection master by
                            // this.Input.TypeID.
                            this.Input.TypeID = Utils.ToInt(strWork);

                            if (!(this.Input.TypeID == 0) & !(this.Input.TypeID == 1))
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Type");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Type");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Type");
                return -1;
            }

            //仕様ID
            try
            {
                strWork = element.SelectSingleNode("Spec").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Spec");
                        return -1;
                    default:
                        try
                        {
                            this.Input.SpecID = Utils.ToInt(strWork);
                            // A SpecID of 0 passes without lookup; any other value must appear in
                            // the selection master for the Type just read. The check's -1 is
                            // returned as is.
                            int flg = this.MasterCheckSpecID(this.Input.SpecID);
                            if (flg < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Spec");
                                return flg;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Spec");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Spec");
                return -1;
            }

            //プロフィールID
            try
            {
                strWork = element.SelectSingleNode("Profile").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Profile");
                        return -1;
                    default:
                        try
                        {
                            this.Input.ProfileID = Utils.ToInt(strWork);
                            // The profile is looked up on the Spec just stored and must have a
                            // non-empty name for the current Type; ProfileID 0 passes unchecked.
                            int flg = this.MasterCheckProfileID(this.Input.SpecID, this.Input.ProfileID);
                            if (flg < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Profile");
                                return flg;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Profile");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Profile");
                return -1;
            }

            // ベルト回転方向
            try
            {
                strWork = element.SelectSingleNode("Rotation").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Rotation");
                        return -1;
                    default:
                        try
                        {
                            // Rotation, like Type, must convert to exactly 0 or 1.
                            this.Input.Rotation = Utils.ToInt(strWork);

                            if (!(this.Input.Rotation == 0) & !(this.Input.Rotation == 1))
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Rotation");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Rotation");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Rotation");
                return -1;
            }

            //プーリー配置
            layout = (XmlElement)element.SelectSingleNode("Layout");

            // Layout must exist and hold at least one Pully; the count test below runs before the
            // loop, so an empty layout is reported on the Pully path instead of loading zero
            // pulleys.
            if (layout == null)
            {
                //必須エラー
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout");
                return -1;
            }

            try
            {
                //１ノード分の情報を閲覧
                var allNodes = element.SelectNodes("Layout/Pully");
                // The list is fetched here only to be counted; the loop below queries the same
                // path again and gets the same elements.
                if (allNodes.Count == 0)
                {
                    //必須エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully");
                    return -1;
                }

            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully");
                return -1;
            }

            // i counts accepted pulleys and is compared with each No, so numbers must run 1, 2, 3
            // … in document order: No 1, 2, 4 fails on the third element because i is 3 there.
            // Since No must equal the count, the > 20 test limits a layout to 20 pulleys.
            int i;
            i = 0;

            foreach (XmlElement element3 in element.SelectNodes("Layout/Pully"))
            {

                Layout layout2 = new Layout();

                //プーリー番号
                try
                {
                    // HasAttribute is tested first because GetAttribute returns an empty string
                    // for a missing attribute; this keeps a missing attribute (MSG_007) apart from
                    // an empty one (MSG_008).
                    if (!element3.HasAttribute("No"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/No");
                        return -1;
                    }

                    strWork = element3.GetAttribute("No");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/No");
                            return -1;
                        default:
                            try
                            {
                                layout2.No = Utils.ToInt(strWork);
                                i = i + 1;

                                // Duplicate numbers fail here too: 1, 1 stops at the second
                                // element, where i is 2.
                                if (layout2.No != i)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/No");
                                    return -1;
                                }

                                if (layout2.No > 20)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/No");
                                    return -1;
                                }

                                // MaxNo follows the last accepted number, so after the loop it
                                // equals the pulley count used by every later number check.
                                this.MaxNo = i;
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/No");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/No");
                    return -1;
                }

                //X座標
                try
                {
                    if (!element3.HasAttribute("X"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/X");
                        return -1;
                    }

                    strWork = element3.GetAttribute("X");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/X");
                            return -1;
                        default:
                            try
                            {
                                // The range test uses the result of Utils.Truncate(dWork, 2),
                                // while the stored Xcoord is re-parsed from the original text, so
                                // the saved coordinate keeps all its digits. Convert.ToDecimal
                                // rejects exponent text such as "1E-07", which therefore counts as
                                // a MSG_009 error.
                                decimal dWork = Convert.ToDecimal(strWork);
                                layout2.Xcoord = Convert.ToDouble(dWork);
                                dWork = Utils.Truncate(dWork, 2);

                                if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/X");
                                    return -1;
                                }

                                // Re-reading strWork keeps the text value itself: "123.456" is
                                // checked through the truncated decimal but stored as 123.456;
                                // "-150000" fails the ±99999.99 window.
                                layout2.Xcoord = Convert.ToDouble(strWork);
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/X");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/X");
                    return -1;
                }

                //Y座標
                try
                {
                    if (!element3.HasAttribute("Y"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/Y");
                        return -1;
                    }

                    strWork = element3.GetAttribute("Y");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/Y");
                            return -1;
                        default:
                            try
                            {
                                decimal dWork = Convert.ToDecimal(strWork);
                                layout2.Ycoord = Convert.ToDouble(dWork);
                                dWork = Utils.Truncate(dWork, 2);

                                // Y uses the same ±99999.99 window and the same re-read of the
                                // original text as X.
                                if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/Y");
                                    return -1;
                                }

                                layout2.Ycoord = Convert.ToDouble(strWork);
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/Y");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/Y");
                    return -1;
                }

                //駆動除動区分
                try
                {
                    if (!element3.HasAttribute("InOut"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/InOut");
                        return -1;
                    }

                    strWork = element3.GetAttribute("InOut");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/InOut");
                            return -1;
                        default:
                            try
                            {
                                layout2.InOut = Utils.ToInt(strWork);

                                // InOut must convert to exactly 0 or 1.
                                if (!(layout2.InOut == 0) & !(layout2.InOut == 1))
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/InOut");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/InOut");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/InOut");
                    return -1;
                }

                //歯数
                try
                {
                    if (!element3.HasAttribute("Teeth"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/Teeth");
                        return -1;
                    }

                    strWork = element3.GetAttribute("Teeth");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/Teeth");
                            return -1;
                        default:
                            try
                            {
                                layout2.Teeth = Utils.ToInt(strWork);

                                // Teeth must be 0 to 700 inclusive; 0 is accepted.
                                if (layout2.Teeth < 0 | layout2.Teeth > 700)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/Teeth");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/Teeth");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/Teeth");
                    return -1;
                }

                //外径
                try
                {
                    if (!element3.HasAttribute("OutSideDia"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/OutSideDia");
                        return -1;
                    }

                    strWork = element3.GetAttribute("OutSideDia");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/OutSideDia");
                            return -1;
                        default:
                            try
                            {
                                // Unlike X, Y and PitchDia, OutSide is stored from the decimal and
                                // not re-read from the text; its window after truncation is 0 to
                                // 3000.
                                decimal dWork = Convert.ToDecimal(strWork);
                                layout2.OutSide = Convert.ToDouble(dWork);
                                dWork = Utils.Truncate(dWork, 2);

                                if (decimal.Compare(dWork, 0) < 0 | decimal.Compare(dWork, 3000) > 0)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/OutSideDia");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/OutSideDia");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/OutSideDia");
                    return -1;
                }

                //ピッチ径
                try
                {
                    if (!element3.HasAttribute("PitchDia"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/PitchDia");
                        return -1;
                    }

                    strWork = element3.GetAttribute("PitchDia");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Layout/Pully/PitchDia");
                            return -1;
                        default:
                            try
                            {
                                decimal dWork = Convert.ToDecimal(strWork);
                                layout2.Pitch = Convert.ToDouble(dWork);
                                dWork = Utils.Truncate(dWork, 2);

                                // PitchDia may be 0, which is what the writer saves for a pulley
                                // with an outside diameter, and at most 99999.99.
                                if (Convert.ToDouble(dWork) < 0 | Convert.ToDouble(dWork) > 99999.99)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/PitchDia");
                                    return -1;
                                }

                                layout2.Pitch = Convert.ToDouble(strWork);
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Layout/Pully/PitchDia");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Layout/Pully/PitchDia");
                    return -1;
                }

                // プーリー配置情報格納
                this.Input.AddLayout(layout2, true);
            }

            // 伝達方法
            trans = (XmlElement)element.SelectSingleNode("TransmissionPower");

            // TransmissionPower is required; its scalars are read first, then the Load elements,
            // then the Con elements, then ExceptSF and GxSF.
            if (trans == null)
            {
                //必須エラー
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower");
                return -1;
            }

            // 数値モード
            try
            {
                strWork = trans.SelectSingleNode("InputMode").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/InputMode");
                        return -1;
                    default:
                        try
                        {
                            this.Input.InputMode = Utils.ToInt(strWork);

                            // InputMode must convert to exactly 0 or 1.
                            if (this.Input.InputMode != 0 && this.Input.InputMode != 1)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/InputMode");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/InputMode");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/InputMode");
                return -1;
            }

            // 動力単位
            try
            {
                strWork = trans.SelectSingleNode("PowerUnit").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/PowerUnit");
                        return -1;
                    default:
                        try
                        {
                            this.Input.PowerUnit = Utils.ToInt(strWork);

                            // Only 1 to 8 pass; 0 and every other value fall to the default branch
                            // and return -1.
                            switch (this.Input.PowerUnit)
                            {
                                case 1:
                                case 2:
                                case 3:
                                case 4:
                                case 5:
                                case 6:
                                case 7:
                                case 8:
                                    break;
                                default:
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/PowerUnit");
                                    return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/PowerUnit");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/PowerUnit");
                return -1;
            }

            // 負荷条件
            try
            {
                //１ノード分の情報を閲覧
                var allNodes = trans.SelectNodes("Load");
                // At least one Load element is required before the loop runs.
                if (allNodes.Count == 0)
                {
                    //必須エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load");
                    return -1;
                }

            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load");
                return -1;
            }

            // i is reused from the layout loop and reset, so load numbers again have to run 1, 2,
            // 3 … in order, at most 20.
            i = 0;

            foreach (XmlElement element5 in trans.SelectNodes("Load"))
            {
                Load load = new Load();

                // 負荷条件番号
                try
                {
                    if (!element5.HasAttribute("No"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load/No");
                        return -1;
                    }

                    strWork = element5.GetAttribute("No");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Load/No");
                            return -1;
                        default:
                            try
                            {
                                load.No = Utils.ToInt(strWork);
                                i = i + 1;

                                if (i != load.No)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Load/No");
                                    return -1;
                                }

                                if (load.No > 20)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Load/No");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Load/No");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load/No");
                    return -1;
                }

                // 負荷条件区分
                try
                {
                    if (!element5.HasAttribute("LoadChk"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load/LoadChk");
                        return -1;
                    }

                    strWork = element5.GetAttribute("LoadChk");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Load/LoadChk");
                            return -1;
                        default:
                            try
                            {
                                load.LoadChk = Utils.ToInt(strWork);

                                // LoadChk must be 0 or 1; any other integer falls to the default
                                // branch.
                                switch (load.LoadChk)
                                {
                                    case 0:
                                    case 1:
                                        break;
                                    default:
                                        //属性内容エラー
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Load/LoadChk");
                                        return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Load/LoadChk");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Load/LoadChk");
                    return -1;
                }

                // 負荷条件情報格納
                this.Input.AddLoadList(load);
            }

            // 伝動プーリー
            try
            {
                //１ノード分の情報を閲覧
                if (trans.SelectNodes("Con").Count == 0)
                {
                    //必須エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con");
                    return -1;
                }

            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con");
                return -1;
            }

            //ローカル格納用テーブル
            var localInput = DeepCopyHelper.DeepCopy<Input>(this.Input);
            // localInput is a deep copy whose layout list is rebuilt from this.Input with
            // AddLayout(…, false); the power check below reads pitch diameters from it rather than
            // from this.Input.
            localInput.ClearLayout();

            {
                var withBlock = this.Input.GetLayoutList();
                foreach (var item in withBlock)
                {
                    localInput.AddLayout(item, false);
                }
            }

            // driveCount plays the role of i for drives: Con numbers must run 1, 2, 3 … up to 10.
            int driveCount = 0;

            foreach (XmlElement element7 in trans.SelectNodes("Con"))
            {
                Drive drive = new Drive();

                // 伝動番号 
                try
                {
                    if (!element7.HasAttribute("No"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/No");
                        return -1;
                    }

                    strWork = element7.GetAttribute("No");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Con/No");
                            return -1;
                        default:
                            try
                            {
                                drive.Cond = Utils.ToInt(strWork);
                                driveCount += 1;

                                if (driveCount != drive.Cond)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/No");
                                    return -1;
                                }

                                if (drive.Cond > 10)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/No");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/No");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/No");
                    return -1;
                }

                // 駆動プーリー回転数
                try
                {
                    if (!element7.HasAttribute("DrRpm"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/DrRpm");
                        return -1;
                    }

                    strWork = element7.GetAttribute("DrRpm");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Con/DrRpm");
                            return -1;
                        default:
                            try
                            {
                                // Rpm is passed through Utils.Truncate with one digit, stored as
                                // float, and must lie in 0 to 20000.
                                decimal dWork1 = Utils.Truncate(Convert.ToDecimal(strWork), 1);
                                drive.Rpm = Convert.ToSingle(dWork1);

                                if (decimal.Compare(dWork1, 0) < 0 | decimal.Compare(dWork1, 20000) > 0)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/DrRpm");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/DrRpm");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/DrRpm");
                    return -1;
                }

                // 稼働率
                try
                {
                    if (!element7.HasAttribute("UseRate"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/UseRate");
                        return -1;
                    }

                    // 不正フォーマットの場合
                    try
                    {
                        strWork = element7.GetAttribute("UseRate");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Con/UseRate");
                                return -1;
                            default:
                                // UseRate is checked only for presence, emptiness and conversion;
                                // any number, negative or large, is accepted and narrowed to
                                // float.
                                drive.Rate = (float)Utils.ToDouble(element7.GetAttribute("UseRate"));
                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/UseRate");
                        return -1;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/UseRate");
                    return -1;
                }

                // The drive is added first and fetched back by Cond, and the powers are appended
                // to the object GetDrive returns, so they end up on whatever Input keeps for that
                // number.
                this.Input.AddDrive(drive);

                Drive driveWork = this.Input.GetDrive(drive.Cond);
                //伝達動力
                try
                {
                    //１ノード分の情報を閲覧
                    var allNodes = element7.SelectNodes("Pully");
                    if (allNodes.Count == 0)
                    {
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully");
                        return -1;
                    }

                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully");
                    return -1;
                }


                // i restarts for each Con, so every drive numbers its power pulleys from 1;
                // numbers above MaxNo are rejected, so a drive can list at most as many powers as
                // the layout has pulleys.
                i = 0;
                int powerCount = 0;

                foreach (XmlElement element2 in element7.SelectNodes("Pully"))
                {
                    int k;

                    // 伝達動力の格納先
                    k = 0;

                    // プーリー番号
                    try
                    {
                        if (!element2.HasAttribute("No"))
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully/No");
                            return -1;
                        }

                        strWork = element2.GetAttribute("No");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Con/Pully/No");
                                return -1;
                            default:
                                try
                                {
                                    k = Utils.ToInt(strWork);
                                    i = i + 1;

                                    if (i != k)
                                    {
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/No");
                                        return -1;
                                    }

                                    // k has just been proven equal to i, so this caps the running
                                    // count at the pulley count.
                                    if (k > this.MaxNo)
                                    {
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/No");
                                        return -1;
                                    }
                                }
                                catch (Exception)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/No");
                                    return -1;
                                }

                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully/No");
                        return -1;
                    }

                    // 伝達動力
                    double transpower = 0;

                    try
                    {
                        if (!element2.HasAttribute("Power"))
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully/Power");
                            return -1;
                        }

                        strWork = element2.GetAttribute("Power");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/Con/Pully/Power");
                                return -1;
                            default:
                                decimal dWork = 0;
                                try
                                {
                                    // powerCount counts this drive's power entries and equals the
                                    // pulley number validated just above.
                                    powerCount = powerCount + 1;

                                    // transpower, the value actually stored, is the Utils.Truncate
                                    // result of the input; the conversion that follows only feeds
                                    // the range check.
                                    dWork = Utils.Truncate(Convert.ToDecimal(strWork), 2);
                                    transpower = Convert.ToDouble(dWork);

                                    // From the second pulley on, the power is passed to
                                    // config.ToPower with the drive's rpm scaled by the pitch
                                    // ratio of pulley 1 to this pulley. Example: rpm 1000, pulley
                                    // 1 pitch 50 and pulley 2 pitch 100 give 1000 * (50 / 100) =
                                    // 500 as the second argument. The first pulley's power is
                                    // never range-checked.
                                    if (powerCount > 1)
                                    {
                                        dWork = Utils.Truncate(
                                            new decimal(
                                                config.ToPower((object)dWork,
                                                    (object)(this.Input.GetDrive(drive.Cond).Rpm *
                                                             (localInput.GetLayout(1).Pitch /
                                                              localInput.GetLayout(powerCount).Pitch)))), 2);
                                    }

                                    if (powerCount > this.MaxNo)
                                    {
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/Power");
                                        return -1;
                                    }
                                }
                                catch (Exception)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/Power");
                                    return -1;
                                }

                                // The 0 to 3000 window applies to the converted value, not to the
                                // stored transpower, and only from the second pulley on.
                                if (powerCount > 1 && (decimal.Compare(dWork, 0) < 0 | decimal.Compare(dWork, 3000) > 0))
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/Con/Pully/Power");
                                    return -1;
                                    //値が不正の場合はエラー扱い
                                }
                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/Con/Pully/Power");
                        return -1;
                    }

                    // Powers are appended in pulley order, so TransPowerList[k] belongs to pulley
                    // k + 1, the same numbering InputXMLWrite uses.
                    driveWork.TransPowerList.Add(transpower);
                }
            }

            //伝達補正
            try
            {
                strWork = trans.SelectSingleNode("ExceptSF").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/ExceptSF");
                        return -1;
                    default:
                        try
                        {
                            // ExceptSF keeps one digit after Utils.Truncate and must lie in 1 to
                            // 10, so 0 is rejected here while GxSF below accepts 0 to 10.
                            decimal dWork = Utils.Truncate(Convert.ToDecimal(strWork), 1);
                            this.Input.ExceptSF = Convert.ToDouble(dWork);

                            if (decimal.Compare(dWork, 1) < 0 | decimal.Compare(dWork, 10) > 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/ExceptSF");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/ExceptSF");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/ExceptSF");
                return -1;
            }

            // GxSF
            try
            {
                strWork = trans.SelectSingleNode("GxSF").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/TransmissionPower/GxSF");
                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Utils.Truncate(Convert.ToDecimal(strWork), 1);
                            this.Input.GxSF = Convert.ToDouble(dWork);

                            if (decimal.Compare(dWork, 0) < 0 | decimal.Compare(dWork, 10) > 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/GxSF");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/TransmissionPower/GxSF");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/TransmissionPower/GxSF");
                return -1;
            }

            //サービスファクタ
            this.ServiceFactor = null;
            // The service-factor values are collected into a fresh object; its idler entries are
            // added one by one below.
            this.ServiceFactor = new ServiceFactor();

            sf = (XmlElement)element.SelectSingleNode("ServiceFactor");

            if (sf == null)
            {
                //必須エラー
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor");
                return -1;
            }

            // SFTotal
            try
            {
                strWork = sf.SelectSingleNode("TotalSF").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/TotalSF");
                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Utils.Truncate(Convert.ToDecimal(strWork), 1);
                            // TotalSF keeps one digit after Utils.Truncate and must lie in 0 to
                            // 10.
                            this.ServiceFactor.TotalSF = Convert.ToDouble(dWork);

                            if (decimal.Compare(dWork, 0) < 0 | decimal.Compare(dWork, 10) > 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/TotalSF");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/TotalSF");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/TotalSF");
                return -1;
            }

            // 負荷の種類
            try
            {

                strWork = sf.SelectSingleNode("Application").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/Application");
                        return -1;
                    default:
                        try
                        {
                            this.ServiceFactor.Application = Utils.ToInt(strWork);

                            // Application must be 0 to 34 inclusive.
                            if (this.ServiceFactor.Application < 0 | this.ServiceFactor.Application > 34)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/Application");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/Application");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/Application");
                return -1;
            }

            // 原動機の種類
            try
            {
                strWork = sf.SelectSingleNode("DrivingUnit").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/DrivingUnit");
                        return -1;
                    default:
                        try
                        {
                            this.ServiceFactor.DrivingUnit = Utils.ToInt(strWork);

                            // DrivingUnit must be 0, 1 or 2.
                            if (this.ServiceFactor.DrivingUnit < 0 | this.ServiceFactor.DrivingUnit > 2)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/DrivingUnit");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/DrivingUnit");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/DrivingUnit");
                return -1;
            }

            // 使用時間
            try
            {
                strWork = sf.SelectSingleNode("RunningTime").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/RunningTime");
                        return -1;
                    default:
                        try
                        {
                            this.ServiceFactor.RunningTime = Utils.ToInt(strWork);

                            // RunningTime must be 0 to 3.
                            if (this.ServiceFactor.RunningTime < 0 | this.ServiceFactor.RunningTime > 3)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/RunningTime");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/RunningTime");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/RunningTime");
                return -1;
            }

            // 速度比率
            try
            {
                strWork = sf.SelectSingleNode("SpeedRatio").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/SpeedRatio");
                        return -1;
                    default:
                        try
                        {
                            this.ServiceFactor.SpeedRatio = Utils.ToInt(strWork);

                            // SpeedRatio must be 0 to 5.
                            if (this.ServiceFactor.SpeedRatio < 0 | this.ServiceFactor.SpeedRatio > 5)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/SpeedRatio");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/SpeedRatio");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/SpeedRatio");
                return -1;
            }

            // アイドラー個数
            try
            {
                //１ノード分の情報を閲覧
                if (sf.SelectNodes("NumberOfIdlers").Count == 0)
                {
                    //必須エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers");
                    return -1;
                }

            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers");
                return -1;
            }

            // Each NumberOfIdlers element is stored through SetNumberOfIdlers in document order;
            // nothing here looks for a repeated Idx, so its effect is whatever that method does
            // with it.
            foreach (XmlElement element4 in sf.SelectNodes("NumberOfIdlers"))
            {
                // アイドラー個数情報
                NumberOfIdlers idlerInfo = default(NumberOfIdlers);

                // アイドラー番号
                try
                {
                    if (!element4.HasAttribute("Idx"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers/Idx");
                        return -1;
                    }

                    strWork = element4.GetAttribute("Idx");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/NumberOfIdlers/Idx");
                            return -1;
                        default:
                            try
                            {
                                idlerInfo.Idx = Utils.ToInt(strWork);

                                // Idx must be 0 to 4 inclusive.
                                if (idlerInfo.Idx < 0 | idlerInfo.Idx > 4)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/NumberOfIdlers/Idx");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/NumberOfIdlers/Idx");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers/Idx");
                    return -1;
                }

                // アイドラー個数
                try
                {
                    if (!element4.HasAttribute("Num"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers/Num");
                        return -1;
                    }

                    strWork = element4.GetAttribute("Num");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/ServiceFactor/NumberOfIdlers/Num");
                            return -1;
                        default:
                            try
                            {
                                idlerInfo.Num = Utils.ToInt(strWork);

                                // Num has a lower bound of 0 and no upper bound.
                                if (idlerInfo.Num < 0)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/NumberOfIdlers/Num");
                                    return -1;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/ServiceFactor/NumberOfIdlers/Num");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/ServiceFactor/NumberOfIdlers/Num");
                    return -1;
                }

                // 格納
                this.ServiceFactor.SetNumberOfIdlers(idlerInfo);
            }

            this.Adjust = null;
            // A new Adjust is built here; its LinearMove, RotationalMove and SpringMove are each
            // assigned whole once their group has been parsed.
            this.Adjust = new Adjust();

            XmlElement adjusts;
            adjusts = (XmlElement)element.SelectSingleNode("Adjustments");
            if (adjusts == null)
            {
                //必須エラー
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments");
                return -1;
            }

            //target teeth
            try
            {
                strWork = adjusts.SelectSingleNode("TargetTooth").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/TargetTooth");
                        return -1;
                    default:
                        try
                        {
                            // TargetTeeth must be at least 1 and its text at most five characters:
                            // "00012" loads as 12, "123456" fails on length. FTargetTeeth receives
                            // the parsed number as text, so "00012" becomes "12".
                            this.Adjust.TargetTeeth = Utils.ToInt(strWork);
                            this.Adjust.FTargetTeeth = Conversions.ToString(this.Adjust.TargetTeeth);

                            if (this.Adjust.TargetTeeth < 1 | Strings.Len(strWork) > 5)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/TargetTooth");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/TargetTooth");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/TargetTooth");
                return -1;
            }

            // 移動方法
            try
            {
                strWork = adjusts.SelectSingleNode("MoveType").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/MoveType");
                        return -1;
                    default:
                        try
                        {
                            // MoveType must be 0 or 1 and is mirrored into FMoveType.
                            this.Adjust.MoveType = Utils.ToInt(strWork);
                            this.Adjust.FMoveType = this.Adjust.MoveType;

                            if (!(this.Adjust.MoveType == 0) & !(this.Adjust.MoveType == 1))
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/MoveType");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/MoveType");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/MoveType");
                return -1;
            }

            // The linear move starts from Main.Adjust.LinearMove and its fields are overwritten
            // below before it is stored on this.Adjust.
            LinearMove adjust = Main.Adjust.LinearMove;

            //直線移動
            XmlElement linerMove;

            try
            {
                linerMove = (XmlElement)adjusts.SelectSingleNode("LinerMove");
                if (linerMove == null)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove");
                    return -1;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove");
                return -1;
            }

            // 【移動No】
            try
            {
                if (!linerMove.HasAttribute("No"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove/No");
                    return -1;
                }

                strWork = linerMove.GetAttribute("No");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/LinerMove/No");
                        return -1;
                    default:
                        try
                        {
                            adjust.No = Utils.ToInt(strWork);
                            adjust.FNo = adjust.No;

                            // No may be 0 or any pulley number up to MaxNo: with 3 pulleys, 0 to 3
                            // pass and 4 fails.
                            if (adjust.No > this.MaxNo | adjust.No < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/LinerMove/No");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/LinerMove/No");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove/No");
                return -1;
            }

            // 【直線移動方向】
            try
            {
                if (!linerMove.HasAttribute("Direction"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove/Direction");
                    return -1;
                }

                strWork = linerMove.GetAttribute("Direction");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/LinerMove/Direction");
                        return -1;
                    default:
                        try
                        {
                            // Direction must be 0 to 360 after truncation; Direction and
                            // FDirection keep the untruncated value.
                            decimal dWork = Convert.ToDecimal(strWork);
                            adjust.Direction = Convert.ToDouble(dWork);
                            adjust.FDirection = adjust.Direction;
                            dWork = Utils.Truncate(dWork, 2);

                            if (decimal.Compare(dWork, 360) > 0 | decimal.Compare(dWork, 0) < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/LinerMove/Direction");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/LinerMove/Direction");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/LinerMove/Direction");
                return -1;
            }

            // The linear move is stored only after both of its attributes passed.
            this.Adjust.LinearMove = adjust;

            RotationalMove adjust2;
            // adjust2 starts from default rather than from Main.Adjust, so any field not read
            // below keeps its default value.
            adjust2 = default(RotationalMove);

            // 回転移動
            XmlElement rotaMove;

            try
            {
                rotaMove = (XmlElement)adjusts.SelectSingleNode("RotationalMove");
                if (rotaMove == null)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove");
                    return -1;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove");
                return -1;
            }

            // 【回転方向】
            try
            {
                if (!rotaMove.HasAttribute("Rotation"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Rotation");
                    return -1;
                }

                strWork = rotaMove.GetAttribute("Rotation");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/RotationalMove/Rotation");
                        return -1;
                    default:
                        try
                        {
                            // Rotation and FRotation are both parsed from the same text and must
                            // be 0 or 1.
                            adjust2.Rotation = Utils.ToInt(strWork);
                            adjust2.FRotation = Utils.ToInt(strWork);

                            if (!(adjust2.Rotation == 0) & !(adjust2.Rotation == 1))
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Rotation");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Rotation");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Rotation");
                return -1;
            }

            // 【移動No】
            try
            {
                if (!rotaMove.HasAttribute("No"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/No");
                    return -1;
                }

                strWork = rotaMove.GetAttribute("No");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/RotationalMove/No");
                        return -1;
                    default:
                        try
                        {
                            adjust2.No = Utils.ToInt(strWork);
                            adjust2.FNo = adjust2.No;

                            // Same 0 to MaxNo window as the linear move's number.
                            if (adjust2.No > this.MaxNo | adjust2.No < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/No");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/No");
                            return -1;

                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/No");
                return -1;
            }

            // 【回転移動ベース名称（Ｘ）】
            try
            {
                if (!rotaMove.HasAttribute("X"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/X");
                    return -1;
                }

                strWork = rotaMove.GetAttribute("X");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/RotationalMove/X");
                        return -1;
                    default:
                        try
                        {
                            // DX and FDX keep the file value, X receives it through
                            // config.ToLength, and the ±99999.99 window is tested on the truncated
                            // file value.
                            decimal dWork = Convert.ToDecimal(strWork);
                            adjust2.DX = Convert.ToDouble(dWork);
                            adjust2.FDX = adjust2.DX;
                            adjust2.X = config.ToLength((object)adjust2.DX);
                            dWork = Utils.Truncate(dWork, 2);

                            if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/X");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/X");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/X");
                return -1;
            }

            // 【回転移動ベース名称（Ｙ）】
            try
            {
                if (!rotaMove.HasAttribute("Y"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Y");
                    return -1;
                }

                strWork = rotaMove.GetAttribute("Y");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/RotationalMove/Y");

                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Convert.ToDecimal(strWork);
                            // Y is handled like X: DY and FDY keep the file value and Y gets it
                            // through config.ToLength.
                            adjust2.DY = Convert.ToDouble(dWork);
                            adjust2.FDY = adjust2.DY;
                            adjust2.Y = config.ToLength((object)adjust2.DY);
                            dWork = Utils.Truncate(dWork, 2);

                            if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Y");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Y");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Y");
                return -1;
            }

            // 【軸固定長さ】
            try
            {
                if (!rotaMove.HasAttribute("Length"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Length");
                    return -1;
                }

                strWork = rotaMove.GetAttribute("Length");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/RotationalMove/Length");
                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Convert.ToDecimal(strWork);
                            adjust2.DLength = Convert.ToDouble(dWork);
                            adjust2.FDLength = adjust2.DLength;
                            adjust2.Length = config.ToLength((object)adjust2.DLength);
                            dWork = Utils.Truncate(dWork, 2);

                            // Length is unrestricted when No is 0, which is how the writer saves
                            // an unused rotational move; otherwise it must be above 0, so with No
                            // 2 a Length of "0" or "-5" is rejected while "150" passes.
                            if (adjust2.No != 0 & decimal.Compare(dWork, 0) <= 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Length");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/RotationalMove/Length");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/RotationalMove/Length");
                return -1;
            }

            // The rotational move is stored once all five attributes passed; the Pivot check below
            // still reads adjust2.DLength.
            this.Adjust.RotationalMove = adjust2;

            SpringMove adjust3;
            // adjust3 also starts from default, so the spring data is built entirely from the
            // file.
            adjust3 = default(SpringMove);

            XmlElement spring;
            //バネ
            spring = (XmlElement)adjusts.SelectSingleNode("SpringInput");
            // SpringInput must exist even when SpringChk is 0, and all four of its attributes are
            // required and checked; the writer fills them with "0" in that case.
            if (spring == null)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput");
                return -1;
            }

            // バネテンション調整機構の有無
            try
            {
                // SpringChk is a child of Adjustments, not an attribute of SpringInput.
                strWork = adjusts.SelectSingleNode("SpringChk").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/SpringChk");
                        return -1;
                    default:
                        try
                        {
                            adjust3.SpringChk = Utils.ToInt(strWork);

                            // SpringChk must be 0 or 1.
                            if (!(adjust3.SpringChk == 0) & !(adjust3.SpringChk == 1))
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringChk");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringChk");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringChk");
                return -1;
            }

            // 【バネ調整機構支軸までの距離】
            try
            {
                if (!spring.HasAttribute("Pivot"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Pivot");
                    return -1;
                }

                strWork = spring.GetAttribute("Pivot");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/SpringInput/Pivot");
                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Convert.ToDecimal(strWork);
                            adjust3.DLength = Convert.ToDouble(dWork);
                            adjust3.FDLength = adjust3.DLength;
                            adjust3.Length = config.ToLength((object)adjust3.DLength);
                            dWork = Utils.Truncate(dWork, 2);

                            // Pivot must lie between 0 and the rotational Length just read, both
                            // truncated, so adjust2 has to be parsed first. Example: Length 150
                            // allows Pivot 120 and rejects 200; with Length 0 only a Pivot of 0
                            // passes.
                            if (decimal.Compare(dWork, 0) < 0 |
                                decimal.Compare(dWork, Utils.Truncate(new decimal(adjust2.DLength), 2)) > 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/Pivot");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/Pivot");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Pivot");
                return -1;
            }

            // 【初期バネテンション】
            try
            {
                if (!spring.HasAttribute("Tension"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Tension");
                    return -1;
                }

                strWork = spring.GetAttribute("Tension");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/SpringInput/Tension");
                        return -1;
                    default:
                        try
                        {
                            decimal dWork = Convert.ToDecimal(strWork);
                            adjust3.DTension = Convert.ToDouble(dWork);
                            adjust3.FDTension = adjust3.DTension;
                            // Tension receives the value through config.ToTension, while DTension
                            // and FDTension keep the file value; only negatives are rejected.
                            adjust3.Tension = config.ToTension((object)adjust3.DTension);
                            dWork = Utils.Truncate(dWork, 2);

                            if (decimal.Compare(dWork, 0) < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/Tension");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/Tension");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Tension");
                return -1;
            }

            // 【調整バネ機構固定点（Ｘ）】
            try
            {
                if (!spring.HasAttribute("X"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/X");
                    return -1;
                }

                strWork = spring.GetAttribute("X");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/SpringInput/X");
                        return -1;
                    default:
                        try
                        {
                            adjust3.Springx = (float)Convert.ToDouble(strWork);
                            adjust3.FSpringx = (float)Convert.ToDouble(strWork);
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/X");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/X");
                return -1;
            }

            // 【調整バネ機構固定点（Ｙ）】
            try
            {
                if (!spring.HasAttribute("Y"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Y");
                    return -1;
                }

                strWork = spring.GetAttribute("Y");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Input/Adjustments/SpringInput/Y");
                        return -1;
                    default:
                        try
                        {
                            adjust3.Springy = (float)Convert.ToDouble(strWork);
                            adjust3.FSpringy = (float)Convert.ToDouble(strWork);
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Input/Adjustments/SpringInput/Y");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Input/Adjustments/SpringInput/Y");
                return -1;
            }

            // Reaching the end means every Input value passed and this.Adjust holds all three move
            // groups.
            this.Adjust.SpringMove = adjust3;

            return 0;
        }

        /// <summary>
        /// 出力データを「Result」から読み込む
        /// </summary>
        /// <param name="doc"></param>
        /// <returns>> 0: 正常, -1: キャンセル, -2:不正</returns>
        /// <remarks></remarks>
        private int ResultXMLRead(ref XmlDocument doc)
        {
            // Must run after InputXMLRead on the same file: the Spec and Profile checks use
            // this.Input.TypeID and the pulley-number checks use MaxNo from the input layout.
            XmlElement root;
            string strWork;

            // Result
            root = (XmlElement)doc.SelectSingleNode("//Result");
            if (root == null)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result");
                return -1;
            }

            // シミュレーション結果格納先
            Main.RecommendRead = null;
            // Main.RecommendRead is replaced at once rather than staged, so a failure later in
            // this method leaves it holding only the recommendations read so far.
            Main.RecommendRead = new Recommend();

            // リコメンド //
            XmlElement recommendElement;

            // 【リコメンド】
            try
            {
                //１ノード分の情報を閲覧
                if (root.SelectNodes("Recommend").Count == 0)
                {
                    //必須エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend");
                    return -1;
                }

            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend");
                return -1;
            }

            int i;

            // Only direct Recommend children of Result are visited; each is added to
            // Main.RecommendRead only after its Spec and all its pulleys passed.
            foreach (XmlElement root1 in root.SelectNodes("Recommend"))
            {
                recommendElement = root1;
                BeltRecommend recommend = default(BeltRecommend);

                XmlElement specElement;

                // 【ベルト】
                try
                {
                    // Spec is required per recommendation; its attributes are checked against the
                    // masters just like the Input IDs.
                    specElement = (XmlElement)recommendElement.SelectSingleNode("Spec");
                    if (specElement == null)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec");
                        return -1;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec");
                    return -1;
                }

                // 仕様ID
                try
                {
                    if (!specElement.HasAttribute("SpecID"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/SpecID");
                        return -1;
                    }

                    strWork = specElement.GetAttribute("SpecID");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Recommend/Spec/SpecID");
                            return -1;
                        default:
                            try
                            {
                                recommend.SpecId = Utils.ToInt(strWork);
                                // Same master lookup as the Input Spec, using the Type from the
                                // Input section.
                                int flg = this.MasterCheckSpecID(recommend.SpecId);

                                if (flg < 0)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/SpecID");
                                    return flg;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/SpecID");
                                return -1;
                            }
                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/SpecID");
                    return -1;
                }

                // プロフィールID
                try
                {
                    if (!specElement.HasAttribute("ProfileID"))
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/ProfileID");
                        return -1;
                    }

                    strWork = specElement.GetAttribute("ProfileID");

                    switch (Strings.Len(strWork))
                    {
                        case 0:
                            //必須エラー
                            Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Recommend/Spec/ProfileID");
                            return -1;
                        default:
                            try
                            {
                                recommend.ProfileID = Utils.ToInt(strWork);
                                // The profile is checked against this recommendation's own SpecID,
                                // not the Input one.
                                int flg = this.MasterCheckProfileID(recommend.SpecId, recommend.ProfileID);

                                if (flg < 0)
                                {
                                    //属性内容エラー
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/ProfileID");
                                    return flg;
                                }
                            }
                            catch (Exception)
                            {
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/ProfileID");
                                return -1;
                            }

                            break;
                    }
                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/ProfileID");
                    return -1;
                }

                XmlElement pullyElement;

                // プーリー配置情報
                try
                {
                    //１ノード分の情報を閲覧
                    if (specElement.SelectNodes("Pully").Count == 0)
                    {
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully");
                        return -1;
                    }

                }
                catch (Exception)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully");
                    return -1;
                }

                // i restarts for each recommendation and must match each No in order, capped by
                // MaxNo, so a recommendation cannot list more pulleys than the input layout has.
                i = 0;
                // A new list per recommendation keeps the pulleys of different recommendations
                // apart.
                recommend.LayoutList = new List<Layout>();

                foreach (XmlElement pullyElement1 in specElement.SelectNodes("Pully"))
                {
                    Layout layoutItem = default(Layout);
                    pullyElement = pullyElement1;

                    // プーリー番号
                    try
                    {
                        if (!pullyElement.HasAttribute("No"))
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/No");
                            return -1;
                        }

                        strWork = pullyElement.GetAttribute("No");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Recommend/Spec/Pully/No");
                                return -1;
                            default:
                                try
                                {
                                    layoutItem.No = Utils.ToInt(strWork);
                                    i = i + 1;

                                    if (i != layoutItem.No)
                                    {
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/No");
                                        return -1;
                                    }

                                    if (i > this.MaxNo)
                                    {
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/No");
                                        return -1;
                                    }
                                }
                                catch (Exception)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/No");
                                    return -1;
                                }
                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/No");
                        return -1;
                    }

                    // プーリー座標Ｘ
                    try
                    {
                        if (!pullyElement.HasAttribute("X"))
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/X");
                            return -1;
                        }

                        strWork = pullyElement.GetAttribute("X");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Recommend/Spec/Pully/X");
                                return -1;
                            default:
                                try
                                {
                                    decimal dWork = Convert.ToDecimal(strWork);
                                    layoutItem.Xcoord = Convert.ToDouble(dWork);
                                    // The window is tested on config.FromLength of the value, then
                                    // truncated, while Xcoord keeps the file text as parsed; the
                                    // Input layout checks, by contrast, test the file value
                                    // without that conversion.
                                    dWork = Utils.Truncate(new decimal(config.FromLength((object)dWork)), 2);

                                    if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                                    {
                                        //属性内容エラー
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/X");
                                        return -1;
                                    }

                                    layoutItem.Xcoord = Convert.ToDouble(strWork);
                                }
                                catch (Exception)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/X");
                                    return -1;
                                }
                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/X");
                        return -1;
                    }

                    // プーリー座標Y
                    try
                    {
                        if (!pullyElement.HasAttribute("Y"))
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/Y");
                            return -1;
                        }

                        strWork = pullyElement.GetAttribute("Y");

                        switch (Strings.Len(strWork))
                        {
                            case 0:
                                //必須エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Recommend/Spec/Pully/Y");
                                return -1;
                            default:
                                try
                                {
                                    decimal dWork = Convert.ToDecimal(strWork);
                                    layoutItem.Ycoord = Convert.ToDouble(dWork);
                                    // Y follows the same conversion, window and re-read as X.
                                    dWork = Utils.Truncate(new decimal(config.FromLength((object)dWork)), 2);

                                    if (Convert.ToDouble(dWork) < -99999.99 | Convert.ToDouble(dWork) > 99999.99)
                                    {
                                        //属性内容エラー
                                        Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/Y");
                                        return -1;
                                    }

                                    layoutItem.Ycoord = Convert.ToDouble(strWork);
                                }
                                catch (Exception)
                                {
                                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Recommend/Spec/Pully/Y");
                                    return -1;
                                }
                                break;
                        }
                    }
                    catch (Exception)
                    {
                        Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Recommend/Spec/Pully/Y");
                        return -1;
                    }
                    // The pulley is added only after both coordinates passed.
                    recommend.LayoutList.Add(layoutItem);
                }
                //プーリー配置情報格納
                Main.RecommendRead.AddList(recommend);
            }

            //====================================================
            // 選定結果

            XmlElement resultBeltElement;

            // 【ベルト】
            try
            {
                // SelectBelt is required once per file, after all recommendations.
                resultBeltElement = (XmlElement)root.SelectSingleNode("SelectBelt");
                if (resultBeltElement == null)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt");
                    return -1;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt");
                return -1;
            }

            // 仕様ID
            try
            {
                if (!resultBeltElement.HasAttribute("SpecID"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt/SpecID");
                    return -1;
                }

                strWork = resultBeltElement.GetAttribute("SpecID");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/SelectBelt/SpecID");
                        return -1;
                    default:
                        try
                        {
                            // The chosen belt's IDs go straight into Main.RecommendRead and face
                            // the same master checks as the recommendations.
                            Main.RecommendRead.SpecID = Utils.ToInt(strWork);
                            int flg = this.MasterCheckSpecID(Main.RecommendRead.SpecID);

                            if (flg < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/SelectBelt/SpecID");
                                return flg;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/SelectBelt/SpecID");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt/SpecID");
                return -1;
            }

            // プロフィールID
            try
            {
                if (!resultBeltElement.HasAttribute("ProfileID"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt/ProfileID");
                    return -1;
                }

                strWork = resultBeltElement.GetAttribute("ProfileID");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/SelectBelt/ProfileID");
                        return -1;
                    default:
                        try
                        {
                            Main.RecommendRead.ProfileID = Utils.ToInt(strWork);
                            // The chosen profile is checked against the chosen SpecID stored just
                            // above.
                            int flg = this.MasterCheckProfileID(Main.RecommendRead.SpecID, Main.RecommendRead.ProfileID);

                            if (flg < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/SelectBelt/ProfileID");
                                return flg;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/SelectBelt/ProfileID");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/SelectBelt/ProfileID");
                return -1;
            }

            //====================================================

            this.Result = null;
            // A fresh Result receives Width, the tension settings and SpringNo.
            this.Result = new Result();

            // 【ベルト幅】
            try
            {
                strWork = root.SelectSingleNode("Width").InnerText;

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/Width");
                        return -1;
                    default:
                        try
                        {
                            // Width keeps two digits after Utils.Truncate and must be above 0, so
                            // "0" and "-1" fail; Width and FWidth both take that value.
                            decimal dWork = Utils.Truncate(Convert.ToDecimal(strWork), 2);
                            this.Result.Width = Convert.ToDouble(dWork);
                            this.Result.FWidth = this.Result.Width;

                            if (decimal.Compare(dWork, 0) <= 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Width");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Width");
                            return -1;
                        }

                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Width");
                return -1;
            }

            XmlElement tensionElement;

            // 【テンション調整機構側】
            try
            {
                tensionElement = (XmlElement)root.SelectSingleNode("TensionCon");
                if (tensionElement == null)
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon");
                    return -1;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon");
                return -1;
            }

            // テンション選択
            try
            {
                if (!tensionElement.HasAttribute("SelectTension"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/SelectTension");
                    return -1;
                }

                strWork = tensionElement.GetAttribute("SelectTension");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/TensionCon/SelectTension");
                        return -1;
                    default:
                        try
                        {
                            // SelectTension must be 0 to 3 and is mirrored into FSelectTension.
                            this.Result.SelectTension = Utils.ToInt(strWork);
                            this.Result.FSelectTension = this.Result.SelectTension;

                            if (this.Result.SelectTension < 0 | this.Result.SelectTension > 3)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/SelectTension");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/SelectTension");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/SelectTension");
                return -1;
            }

            // 初期テンション
            try
            {
                if (!tensionElement.HasAttribute("InitialTension"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/InitialTension");
                    return -1;
                }

                strWork = tensionElement.GetAttribute("InitialTension");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/TensionCon/InitialTension");
                        return -1;
                    default:
                        try
                        {
                            // Only DInitialTension is set here, from the untruncated text; the
                            // check only rejects negatives.
                            decimal dWork = Convert.ToDecimal(strWork);
                            this.Result.DInitialTension = Convert.ToDouble(dWork);
                            dWork = Utils.Truncate(dWork, 2);

                            if (decimal.Compare(dWork, 0) < 0)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/InitialTension");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/InitialTension");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/InitialTension");
                return -1;
            }

            // バネ番号
            try
            {
                if (!tensionElement.HasAttribute("SpringNo"))
                {
                    Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/SpringNo");
                    return -1;
                }

                strWork = tensionElement.GetAttribute("SpringNo");

                switch (Strings.Len(strWork))
                {
                    case 0:
                        //必須エラー
                        Main.FileIO.MessageShow(ResourceMessage.MSG_008, "Result/TensionCon/SpringNo");
                        return -1;
                    default:
                        try
                        {
                            this.Result.SpringNo = Utils.ToInt(strWork);
                            this.Result.FSpringNo = this.Result.SpringNo;

                            // SpringNo may be 0 or any pulley number up to MaxNo.
                            if (this.Result.SpringNo < 0 | this.Result.SpringNo > this.MaxNo)
                            {
                                //属性内容エラー
                                Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/SpringNo");
                                return -1;
                            }
                        }
                        catch (Exception)
                        {
                            Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/TensionCon/SpringNo");
                            return -1;
                        }
                        break;
                }
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/TensionCon/SpringNo");
                return -1;
            }

            XmlElement printElement;
            this.PreparePrint = null;
            // PreparePrint is rebuilt from the Print element; the three texts are limited by size
            // only, so empty texts are accepted, while a missing element is reported with MSG_007.
            this.PreparePrint = new PreparePrint();

            // プリント情報
            printElement = (XmlElement)root.SelectSingleNode("Print");
            if (printElement == null)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Print");
                return -1;
            }

            // 【得意先名】
            try
            {
                strWork = printElement.SelectSingleNode("Customer").InnerText;

                // Size is the byte count Utils.GetByteCount gives for shift_jis rather than a
                // character count: full-width characters take two bytes, so 30 of them already
                // reach the 60-byte limit while 60 ASCII characters also fit.
                if (Utils.GetByteCount(strWork, "shift_jis") > 60)
                {
                    //属性内容エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Print/Customer");
                    return -1;
                }

                this.PreparePrint.Customer = strWork;
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Print/Customer");
                return -1;
            }

            // 【件名】
            try
            {
                strWork = printElement.SelectSingleNode("Title").InnerText;

                if (Utils.GetByteCount(strWork, "shift_jis") > 60)
                {
                    //属性内容エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Print/Title");
                    return -1;
                }

                this.PreparePrint.Title = strWork;
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Print/Title");
                return -1;
            }

            // 【資料番号】
            try
            {
                strWork = printElement.SelectSingleNode("DocNumber").InnerText;

                // DocNumber has half the limit: 30 bytes, that is 15 full-width or 30 ASCII
                // characters.
                if (Utils.GetByteCount(strWork, "shift_jis") > 30)
                {
                    //属性内容エラー
                    Main.FileIO.MessageShow(ResourceMessage.MSG_009, "Result/Print/DocNumber");
                    return -1;
                }

                this.PreparePrint.DocNumber = strWork;
            }
            catch (Exception)
            {
                Main.FileIO.MessageShow(ResourceMessage.MSG_007, "Result/Print/DocNumber");
                return -1;
            }

            // Reaching the end means every Result value passed; Main.RecommendRead is complete and
            // this.Result and this.PreparePrint await publishing by Read.
            return 0;
        }

        /// <summary>
        /// ベルト選定マスタの存在チェック
        /// </summary>
        /// <param name="SpecID">仕様ID</param>
        /// <returns></returns>
        /// <remarks></remarks>
        private int MasterCheckSpecID(int SpecID)
        {
            // 未定
            if (SpecID == 0)
            {
                // SpecID 0 is accepted without any lookup.
                return 0;
            }

            // 選定マスタを検索
            List<BeltSelect> selectBelts = GarneLor.My.MyProject.Forms.Main.SelectBelts.TypeSelect(this.Input.TypeID);
            // The search list is the selection master filtered by this.Input.TypeID, so Type must
            // be read before any SpecID is checked; ReadXML creates a new master just before
            // parsing starts.
            bool match = false;

            foreach (var belt in selectBelts)
            {
                // 検索成功
                if (belt.SpecID == SpecID)
                {
                    //見つかった印
                    match = true;
                    break;
                }
            }
            // 存在しない場合
            if (match == false)
            {
                // -1 when no entry matches; every caller shows MSG_009 and returns this value.
                return -1;
            }

            return 0;
        }

        /// <summary>
        /// ベルト選定マスタの存在チェック
        /// </summary>
        /// <param name="SpecID">仕様ID</param>
        /// <param name="ProfileID">プロフィールD</param>
        /// <returns></returns>
        /// <remarks></remarks>
        private int MasterCheckProfileID(int SpecID, int ProfileID)
        {
            // 指定なしの場合
            if (ProfileID == 0)
            {
                // ProfileID 0 is accepted without consulting the belt list, whatever SpecID is.
                return 0;
            }

            // プロフィールマスタを検索
            object profile;
            // The belt for SpecID is cast to TimingBelt and asked for the profile; a null profile
            // means the ID is not known for that belt and gives -1.
            TimingBelt beltInfo = (TimingBelt)Main.BeltList.GetBelt(SpecID);
            profile = beltInfo.GetProfile(ProfileID);

            // 検索失敗
            if (profile == null)
            {
                return -1;
            }

            // プロフィール取得
            object objWork = profile;
            Profile profileInfo;
            if (profile == null)
            {
                profileInfo = default(Profile);
            }
            else
            {
                profileInfo = (Profile)objWork;
            }

            // The profile must have a non-empty name for the current type: ProfileNameS when
            // TypeID is 0, otherwise ProfileNameD. CompareString treats null like an empty string,
            // so with TypeID 1 a profile whose ProfileNameD is null or "" is rejected even if
            // ProfileNameS is set.
            if (this.Input.TypeID == 0)
            {
                if (Operators.CompareString(profileInfo.ProfileNameS, "", false) == 0)
                {
                    return -1;
                }
            }
            else if (Operators.CompareString(profileInfo.ProfileNameD, "", false) == 0)
            {
                return -1;
            }
            // 0 means the profile exists for the belt and carries a name for the current type.
            return 0;
        }
    }
}
