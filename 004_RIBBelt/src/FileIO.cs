/*
 * Saves and loads ribbed-belt designs as XML. Save builds the whole document from Main's current
 * Input, ServiceFactor, PreparePrint, Recommend, Adjust and Result. Read parses through ReadXML
 * into new private objects, then runs the FromXML unit conversions and checks. It assigns the
 * objects to Main only after all of that succeeds. While reading, the helpers Node and Attr record
 * in item the path being read, so a failure message can name the missing or bad value. Numbers are
 * written in round-trip form with the invariant culture and parsed the same way, so values read
 * back unchanged.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;
using ClassLibrary;
using Message = ClassLibrary.Message;
using Utils = ClassLibrary.Utils;

namespace RIB_Belt
{
    /// <summary>
    /// Design files of the ribbed-belt tool (XML): the input, service factor and print settings,
    /// the chosen belt with its adjusted layout, the move settings and the tension choice.
    /// Lengths of the input and the moves are kept in the units of the file (UILength, UIForce),
    /// the chosen belt's layout in mm.
    /// </summary>
    public class FileIO : GarneLor.FileIO
    {
        /// <summary>
        /// Filled by ReadXML and passed to Main only at the end of Read, so a rejected file leaves
        /// Main's open design unchanged.
        /// </summary>
        private Input Input;
        private ServiceFactor ServiceFactor;
        private Adjust Adjust;
        private Recommend Recommend;
        private Result Result;
        /// <summary>
        /// Path of the element or attribute looked up last, such as "Pully/X", shown in the read
        /// error message.
        /// </summary>
        private string item = "";

        private static string Num(double value)
        {
            // "R" with the invariant culture gives text that parses back to the same double on any
            // locale.
            return value.ToString("R", CultureInfo.InvariantCulture);
        }

        private static XmlElement Add(XmlNode parent, string name, params object[] attributes)
        {
            // An XmlDocument has no OwnerDocument, so for the root element the parent itself is
            // used as the document.
            XmlElement e = (parent.OwnerDocument ?? (XmlDocument)parent).CreateElement(name);
            // Attributes come as name/value pairs; a trailing name without a value is skipped by
            // the loop bound.
            for (int i = 0; i + 1 < attributes.Length; i += 2)
            {
                object v = attributes[i + 1];
                // A float is widened to double before formatting, so it may print with extra
                // digits. The (float) cast in ReadXML brings it back to the same float. Booleans
                // become "True" or "False".
                e.SetAttribute((string)attributes[i], v is double ? Num((double)v) : v is float ? Num((float)v) : Convert.ToString(v, CultureInfo.InvariantCulture));
            }
            parent.AppendChild(e);
            return e;
        }

        /// <summary>
        /// Writes the open design to OpenFileName: 0, or -1 when it cannot be written.
        /// </summary>
        public override int Save()
        {
            XmlDocument doc = new XmlDocument();
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", null));
            XmlElement root = Add(doc, "RIBBelt");
            try
            {
                // Makes sure an adjustment is selected before its layout and moves are written.
                if (Main.Adjust.RecommendID == -1)
                    My.MyProject.Forms.Main.SelectAdjust();
                Input input = Main.Input;
                // The units in effect are stored with the input, so ReadXML can convert the
                // lengths and forces later.
                XmlElement inputElement = Add(root, "Input", "UILength", config.UILength, "UIForce", config.UIForce,
                    "UIArea", config.UIArea, "UIStandard", config.UIStandard, "Spec", input.SpecID, "Form", input.FormID,
                    "Rotation", input.Rotation, "SF", input.SF, "PowerUnit", input.PowerUnit, "InputMode", (int)input.InputMode);
                XmlElement layouts = Add(inputElement, "Layout");
                foreach (Layout l in input.GetLayoutList())
                    Add(layouts, "Pully", "No", l.No, "X", l.Xcoord, "Y", l.Ycoord, "InOut", l.InOut, "PulleyDia", l.PulleyDia);
                XmlElement drives = Add(inputElement, "Drive");
                foreach (GarneLor.Drive d in input.GetDriveList())
                {
                    XmlElement cond = Add(drives, "Cond", "No", d.Cond, "Rpm", d.Rpm, "Rate", d.Rate);
                    // Powers are written in list order and ReadXML appends them back in that
                    // order.
                    foreach (double p in d.TransPowerList)
                        Add(cond, "Power", "Value", p);
                }
                XmlElement loads = Add(inputElement, "Load");
                foreach (GarneLor.Load l in input.GetLoadList())
                    Add(loads, "Pully", "No", l.No, "LoadChk", l.LoadChk);
                ServiceFactor sf = Main.ServiceFactor;
                XmlElement sfElement = Add(inputElement, "ServiceFactor", "Application", sf.Application, "DrivingUnit", sf.DrivingUnit, "RunningTime", sf.RunningTime, "TotalSF", sf.TotalSF);
                foreach (int env in sf.UseEnvironments)
                    Add(sfElement, "UseEnv", "Idx", env);
                foreach (GarneLor.NumberOfIdlers idler in sf.GetNumberOfIdlers())
                    Add(sfElement, "Idler", "Idx", idler.Idx, "Num", idler.Num);
                GarneLor.PreparePrint pp = Main.PreparePrint;
                Add(inputElement, "PreparePrint", "PaperSize", pp.PaperSize, "Language", pp.Language, "Customer", pp.Customer, "Title", pp.Title, "DocNumber", pp.DocNumber);

                XmlElement resultElement = Add(root, "Result");
                BeltRecommend r = Main.Recommend.GetRecommend();
                XmlElement rec = Add(resultElement, "Recommend", "SpecID", r.SpecID, "FormID", r.FormID, "ReCalc", r.ReCalc);
                // The recommendation's layout is written as held, without unit conversion.
                foreach (Layout l in r.LayoutList)
                    Add(rec, "Pully", "No", l.No, "X", l.Xcoord, "Y", l.Ycoord);
                Adjust a = Main.Adjust;
                // TargetLength is turned from calculation units into current units; FTargetLength
                // is written as held.
                XmlElement adj = Add(resultElement, "Adjustments", "TargetLength", config.FromLength(a.TargetLength), "FTargetLength", a.FTargetLength, "MoveType", a.MoveType, "FMoveType", a.FMoveType);
                GarneLor.LinearMove lm = a.LinearMove;
                Add(adj, "LinearMove", "No", lm.No, "Direction", lm.Direction, "FNo", lm.FNo, "FDirection", lm.FDirection);
                GarneLor.RotationalMove rm = a.RotationalMove;
                // X, Y and arm length are written in current units; ReadXML puts them into DX, DY
                // and DLength for Adjust.FromXML.
                Add(adj, "RotationalMove", "Rotation", rm.Rotation, "No", rm.No, "X", config.FromLength(rm.X), "Y", config.FromLength(rm.Y), "Length", config.FromLength(rm.Length), "ArmView", rm.ArmView, "FRotation", rm.FRotation, "FNo", rm.FNo);
                GarneLor.SpringMove sm = a.SpringMove;
                Add(adj, "SpringMove", "SpringChk", sm.SpringChk, "Length", config.FromLength(sm.Length), "Tension", config.FromTension(sm.Tension));
                Result res = Main.Result;
                Add(resultElement, "Tension", "SelectTension", res.SelectTension, "DInitialTension", res.DInitialTension, "SpringNo", res.SpringNo, "Number", res.Number, "FNumber", res.FNumber);
                // Nothing reaches disk until the whole tree is built. Any exception on the way,
                // including while writing, makes Save return -1.
                doc.Save(OpenFileName);
            }
            catch (Exception)
            {
                return -1;
            }
            return 0;
        }

        /// <summary>
        /// Reads OpenFileName into new objects and hands them to Main (Input, ServiceFactor,
        /// RecommendRead, Adjust, Result, PreparePrint): 0; -1 when the file cannot be read
        /// (message shown), -2 when a value is out of range (message shown).
        /// </summary>
        public override int Read()
        {
            try
            {
                // Only the listed read and format failures become a message; any other exception
                // propagates to the caller.
                ReadXML(OpenFileName);
            }
            catch (Exception ex)
            {
                if (!(ex is NoItemException || ex is ValueNothingException || ex is InvaildDataException || ex is FileReadException || ex is NotExistsException || ex is AreaDifferentException || ex is FormatException))
                    throw;
                string msg = My.Resources.ResourceMessage.MSG_041 + "\r\n" + My.Resources.ResourceMessage.MSG_042;
                string file = System.IO.Path.GetFileName(OpenFileName);
                Message.MeaageShow(ref msg, ref file, ref item);
                // Clearing the name keeps a later Save from writing to the rejected file.
                OpenFileName = "";
                return -1;
            }
            // The conversions use the units stored in the file; on -2 the message was already
            // shown and Main is not touched.
            if (Input.FromXML(UILengthRead, UIForceRead) < 0)
                return -2;
            if (Adjust.FromXML(UILengthRead, UIForceRead) < 0)
                return -2;
            // Result.FromXML's return value is not checked.
            Result.FromXML(UILengthRead, UIForceRead);
            Main.Input = Input;
            Main.ServiceFactor = ServiceFactor;
            Main.RecommendRead = Recommend;
            Main.Adjust = Adjust;
            Main.Result = Result;
            Main.PreparePrint = PreparePrint;
            return 0;
        }

        private XmlElement Node(XmlNode parent, string name)
        {
            item = name;
            // The indexer finds the first child element with that name; item is set first, so a
            // missing element is named in the error.
            XmlElement e = parent[name];
            if (e == null)
                throw new NoItemException();
            return e;
        }

        private string Attr(XmlElement e, string name)
        {
            // The item has the form "Element/attribute", for example "Input/Spec".
            item = e.Name + "/" + name;
            if (!e.HasAttribute(name))
                throw new NoItemException();
            return e.GetAttribute(name);
        }

        private double Dbl(XmlElement e, string name)
        {
            string s = Attr(e, name);
            double v;
            // The Float style accepts a decimal point and an exponent but not a thousands
            // separator, so "1,5" throws InvaildDataException.
            if (!double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out v))
                throw new InvaildDataException();
            return v;
        }

        private int Int(XmlElement e, string name)
        {
            double v = Dbl(e, name);
            // Goes through Dbl, so "3.0" and "3e0" give 3, while "2.5" is rejected.
            if (v != Math.Floor(v))
                throw new InvaildDataException();
            return (int)v;
        }

        private void ReadXML(string fileName)
        {
            XmlDocument doc = FileXML.LoadXML(fileName);
            XmlElement root = Node(doc, "RIBBelt");
            XmlElement inputElement = Node(root, "Input");
            UILengthRead = Attr(inputElement, "UILength");
            UIForceRead = Attr(inputElement, "UIForce");
            item = "Input/UIArea";
            // A file from another area is refused rather than converted.
            if (Attr(inputElement, "UIArea") != config.UIArea)
                throw new AreaDifferentException();

            Input = new Input();
            Input.AreaID = Utils.ToInt(config.UIArea);
            Input.SpecID = Int(inputElement, "Spec");
            Input.FormID = Int(inputElement, "Form");
            // 0 means not fixed. A non-zero spec must exist in the master, and a non-zero form
            // needs a non-zero spec that has this form.
            if (Input.SpecID != 0 && !Main.RibBelt.GetSpecs.ContainsKey(Input.SpecID))
                throw new InvaildDataException();
            if (Input.FormID != 0 && (Input.SpecID == 0 || !Main.RibBelt[Input.SpecID].Forms.ContainsKey(Input.FormID)))
                throw new InvaildDataException();
            Input.Rotation = Int(inputElement, "Rotation");
            Input.SF = Dbl(inputElement, "SF");
            Input.PowerUnit = Int(inputElement, "PowerUnit");
            Input.InputMode = Int(inputElement, "InputMode");
            // GetElementsByTagName returns all descendant elements of that name in document order.
            foreach (XmlElement p in Node(inputElement, "Layout").GetElementsByTagName("Pully"))
            {
                Layout l = new Layout();
                l.No = Int(p, "No");
                l.Xcoord = Dbl(p, "X");
                l.Ycoord = Dbl(p, "Y");
                l.InOut = Int(p, "InOut");
                l.PulleyDia = Dbl(p, "PulleyDia");
                // AddLayout keeps at most 20 layouts; any further ones are dropped.
                Input.AddLayout(l);
            }
            foreach (XmlElement c in Node(inputElement, "Drive").GetElementsByTagName("Cond"))
            {
                GarneLor.Drive d = new GarneLor.Drive();
                d.Cond = Int(c, "No");
                d.Rpm = (float)Dbl(c, "Rpm");
                d.Rate = (float)Dbl(c, "Rate");
                Input.AddDrive(d);
                foreach (XmlElement p in c.GetElementsByTagName("Power"))
                    Input.AddTransPower(Dbl(p, "Value"), Input.GetDriveCount());
            }
            foreach (XmlElement p in Node(inputElement, "Load").GetElementsByTagName("Pully"))
            {
                GarneLor.Load l = new GarneLor.Load();
                l.No = Int(p, "No");
                l.LoadChk = Int(p, "LoadChk");
                Input.AddLoadList(l);
            }
            XmlElement sfElement = Node(inputElement, "ServiceFactor");
            ServiceFactor = new ServiceFactor();
            ServiceFactor.Application = Int(sfElement, "Application");
            ServiceFactor.DrivingUnit = Int(sfElement, "DrivingUnit");
            ServiceFactor.RunningTime = Int(sfElement, "RunningTime");
            ServiceFactor.TotalSF = Dbl(sfElement, "TotalSF");
            foreach (XmlElement env in sfElement.GetElementsByTagName("UseEnv"))
                ServiceFactor.UseEnvironments.Add(Int(env, "Idx"));
            foreach (XmlElement e in sfElement.GetElementsByTagName("Idler"))
            {
                GarneLor.NumberOfIdlers idler = new GarneLor.NumberOfIdlers();
                idler.Idx = Int(e, "Idx");
                idler.Num = Int(e, "Num");
                ServiceFactor.SetNumberOfIdlers(idler);
            }
            XmlElement pp = Node(inputElement, "PreparePrint");
            PreparePrint = new GarneLor.PreparePrint();
            PreparePrint.PaperSize = Int(pp, "PaperSize");
            PreparePrint.Language = Int(pp, "Language");
            PreparePrint.Customer = Attr(pp, "Customer");
            PreparePrint.Title = Attr(pp, "Title");
            PreparePrint.DocNumber = Attr(pp, "DocNumber");

            XmlElement resultElement = Node(root, "Result");
            XmlElement rec = Node(resultElement, "Recommend");
            BeltRecommend r = new BeltRecommend();
            r.SpecID = Int(rec, "SpecID");
            r.FormID = Int(rec, "FormID");
            item = "Recommend/ReCalc";
            // bool.Parse throws FormatException on anything but true or false in any letter case,
            // and Read reports that as a read error.
            r.ReCalc = bool.Parse(Attr(rec, "ReCalc"));
            r.LayoutList = new List<Layout>();
            foreach (XmlElement p in rec.GetElementsByTagName("Pully"))
            {
                Layout l = new Layout();
                l.No = Int(p, "No");
                l.Xcoord = Dbl(p, "X");
                l.Ycoord = Dbl(p, "Y");
                r.LayoutList.Add(l);
            }
            // The recommendation must have one point per input pulley. A file with 21 input
            // pulleys keeps only 20 in Input, so it fails here.
            if (r.LayoutList.Count != Input.GetLayoutCount())
                throw new InvaildDataException();
            Recommend = new Recommend();
            Recommend.AddList(r);
            Recommend.SpecID = r.SpecID;
            Recommend.FormID = r.FormID;

            XmlElement adj = Node(resultElement, "Adjustments");
            Adjust = new Adjust();
            Adjust.TargetLength = Dbl(adj, "TargetLength");
            Adjust.FTargetLength = Dbl(adj, "FTargetLength");
            Adjust.MoveType = Int(adj, "MoveType");
            Adjust.FMoveType = Int(adj, "FMoveType");
            XmlElement lmElement = Node(adj, "LinearMove");
            GarneLor.LinearMove lm = new GarneLor.LinearMove();
            lm.No = Int(lmElement, "No");
            lm.Direction = Dbl(lmElement, "Direction");
            lm.FNo = Int(lmElement, "FNo");
            lm.FDirection = Dbl(lmElement, "FDirection");
            Adjust.LinearMove = lm;
            XmlElement rmElement = Node(adj, "RotationalMove");
            GarneLor.RotationalMove rm = new GarneLor.RotationalMove();
            rm.Rotation = Int(rmElement, "Rotation");
            rm.No = Int(rmElement, "No");
            // The raw file values go into the D fields; Adjust.FromXML converts them and fills X,
            // Y, Length and the F fields.
            rm.DX = Dbl(rmElement, "X");
            rm.DY = Dbl(rmElement, "Y");
            rm.DLength = Dbl(rmElement, "Length");
            rm.ArmView = Int(rmElement, "ArmView");
            rm.FRotation = Int(rmElement, "FRotation");
            rm.FNo = Int(rmElement, "FNo");
            Adjust.RotationalMove = rm;
            XmlElement smElement = Node(adj, "SpringMove");
            GarneLor.SpringMove sm = new GarneLor.SpringMove();
            sm.SpringChk = Int(smElement, "SpringChk");
            sm.DLength = Dbl(smElement, "Length");
            sm.DTension = Dbl(smElement, "Tension");
            Adjust.SpringMove = sm;

            XmlElement t = Node(resultElement, "Tension");
            Result = new Result();
            Result.SelectTension = Int(t, "SelectTension");
            // Only 0 to 3 are accepted, the four values of SelectTension.
            if (Result.SelectTension < 0 || Result.SelectTension > 3)
                throw new InvaildDataException();
            Result.DInitialTension = Dbl(t, "DInitialTension");
            Result.SpringNo = Int(t, "SpringNo");
            Result.Number = Dbl(t, "Number");
            Result.FNumber = Dbl(t, "FNumber");
            // The F copies start equal to the values just read.
            Result.FSelectTension = Result.SelectTension;
            Result.FSpringNo = Result.SpringNo;
        }
    }
}
