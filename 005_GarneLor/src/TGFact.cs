/*
 * Reads a factor table file from the application directory into in-memory lists and answers
 * lookups against them. The constructor does all of the loading. It checks each section under
 * TgFactor in a fixed order: KrList, Ki, KmiList, KrpmList, RoundClassicals, then KoList with GX
 * and Except. At the first problem it shows a message naming the element or attribute, clears Flg
 * and stops, leaving later lists empty. GetSFGx and GetSFExcept add a Ko value to GetKr and GetKi
 * and round to one decimal; the other public getters each read a single table.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace GarneLor
{
    /// <summary>
    /// Instances do all their reading in the constructor; afterwards the lists are only read by the
    /// getters, and Flg tells whether every section was read without a problem.
    /// </summary>
    [Serializable()]
    public class TGFact
    {

        //TgFactor/KrList/Kr
        [Serializable()]
        public struct Kr
        {
            /// <summary>
            /// Key that GetKr compares with the speed-ratio number it is given.
            /// </summary>
            public int Idx;
            /// <summary>
            /// Factor returned by GetKr for this Idx, taken from the element's text.
            /// </summary>
            public double KrFact;
        }
        [Serializable()]
        public struct KrList
        {
            /// <summary>
            /// Kr entries in file order; GetKr scans the whole list, so with duplicate Idx values
            /// the last one in the file wins.
            /// </summary>
            public List<Kr> Kr;
        }
        /// <summary>
        /// Filled by the constructor from the Kr elements under //TgFactor/KrList.
        /// </summary>
        KrList _KrList;

        //TgFactor/KiList/Ki
        [Serializable()]
        public struct Ki
        {
            /// <summary>
            /// Stored from the Idx attribute, but GetKi never reads it: GetKi indexes the list by
            /// position, so selection n is served by the entry at position n-1 in the file,
            /// whatever this field holds.
            /// </summary>
            public int Idx;
            /// <summary>
            /// Per-idler factor that GetKi multiplies by the idler count.
            /// </summary>
            public double KiFact;
        }
        [Serializable()]
        public struct KiList
        {
            /// <summary>
            /// Ki entries kept in file order, which is the only order GetKi relies on.
            /// </summary>
            public List<Ki> Ki;
        }
        /// <summary>
        /// Filled from the Ki elements under //TgFactor/KiList.
        /// </summary>
        KiList _KiList;

        //TgFactor/KmiList/Kmi
        [Serializable()]
        public struct Kmi
        {
            /// <summary>
            /// Tooth count that GetKmi compares with its truncated input.
            /// </summary>
            public int Teeth;
            /// <summary>
            /// Factor returned by GetKmi for this tooth count or for counts beyond the table ends.
            /// </summary>
            public double KmiFact;
        }
        [Serializable()]
        public struct KmiList
        {
            /// <summary>
            /// Kmi entries in file order; GetKmi treats the first and last entries as the two ends
            /// of the table.
            /// </summary>
            public List<Kmi> Kmi;
        }
        KmiList _KmiList;

        //TgFactor/KrpmList/Krpm
        [Serializable()]
        public struct Krpm
        {
            /// <summary>
            /// Upper end of the speed band this entry covers, since GetKrpmFact picks the first
            /// entry whose Rpm is at least the input.
            /// </summary>
            public int Rpm;
            /// <summary>
            /// Factor returned by GetKrpmFact for speeds in this entry's band.
            /// </summary>
            public double KrpmFact;
        }
        [Serializable()]
        public struct KrpmList
        {
            /// <summary>
            /// Krpm entries in file order; with Rpm ascending, each entry covers the speeds above
            /// the previous entry's Rpm up to its own.
            /// </summary>
            public List<Krpm> Krpm;
        }
        KrpmList _KrpmList;

        //TgFactor/RoundClassicals/RoundClassical
        [Serializable()]
        public struct RoundClassical
        {
            /// <summary>
            /// Key that GetRoundClassical matches its idx argument against.
            /// </summary>
            public int Idx;
            /// <summary>
            /// Every BeltWidth child of the element in file order; GetRoundClassical hands out this
            /// list itself, not a copy.
            /// </summary>
            public List<double> BeltWidth;
        }
        [Serializable()]
        public struct RoundClassicals
        {
            /// <summary>
            /// RoundClassical entries in file order; the first one with a matching Idx is the one
            /// returned.
            /// </summary>
            public List<RoundClassical> RoundClassical;
        }
        RoundClassicals _RoundClassicals;

        //TgFactor/KoList/GX
        [Serializable()]
        public struct Ko
        {
            /// <summary>
            /// Application row number matched by the Ko lookups and by JudgeApplicete_Gx.
            /// </summary>
            public int Row;
            /// <summary>
            /// Value picked when RunningTime is 1.
            /// </summary>
            public double hr1;
            /// <summary>
            /// Value picked when RunningTime is 2.
            /// </summary>
            public double hr2;
            /// <summary>
            /// Value picked when RunningTime is 3.
            /// </summary>
            public double hr3;
        }
        [Serializable()]
        public struct KoList
        {
            /// <summary>
            /// Rows read from //TgFactor/KoList/GX/Ko; used by GetGxKoFact and JudgeApplicete_Gx.
            /// </summary>
            public List<Ko> Gx;
            /// <summary>
            /// Rows read from //TgFactor/KoList/Except/Ko; used only by GetExceptKoFact.
            /// </summary>
            public List<Ko> Except;
        }
        /// <summary>
        /// Filled from both Ko sections, with GX read before Except.
        /// </summary>
        KoList _KoList;



        //Success/Warning/Error flag
        bool _Flg;



        //コンストラクタ
        public TGFact()
        {
            // Starts true; every failure path below sets it false and nothing sets it back.
            _Flg = true;

            // All lists are created before the file is touched, so even when loading stops early
            // every getter finds an empty list rather than null.
            _KrList = new KrList();
            _KrList.Kr = new List<Kr>();

            _KiList = new KiList();
            _KiList.Ki = new List<Ki>();

            _KmiList = new KmiList();
            _KmiList.Kmi = new List<Kmi>();

            _KrpmList = new KrpmList();
            _KrpmList.Krpm = new List<Krpm>();

            _RoundClassicals = new RoundClassicals();
            _RoundClassicals.RoundClassical = new List<RoundClassical>();

            // GX and Except rows share the Ko shape but stay in separate lists because GetSFGx and
            // GetSFExcept read different ones.
            _KoList = new KoList();
            _KoList.Gx = new List<Ko>();
            _KoList.Except = new List<Ko>();

            //XMLロード
            //----------------------------------------
            string xml = Path.GetFileName(GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.TG_Fact);
            // Prefix placed before every message below, followed by a line break so the specific
            // message text starts on its own line.
            string XmlPath = GarneLor.My.Resources.ResourceMessage.MSG_001 + "\r\n";
            XmlDocument doc = new XmlDocument();
            try
            {
                // The path is the application directory followed by the TG_Fact resource name; a
                // missing file or malformed XML throws here.
                doc.Load(GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.TG_Fact);
            }
            catch (Exception ex)
            {
                // Any load failure takes this path. The message names only the file, Flg is
                // cleared and no section is parsed, so every list stays empty.
                string mes1 = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_006;
                // xml holds only the file-name part of the path, so messages show the name rather
                // than the full directory.
                ClassLibrary.Message.MeaageShow(ref mes1, ref xml);
                _Flg = false;
                return;
            }

            //XMLの中身チェック
            string str = "";
            // val holds the raw text of the attribute or element currently being checked.
            string val = "";
            XmlNode list;
            XmlNodeList list2;
            // mes is rebuilt before each message from XmlPath and one resource text. MSG_042 is
            // used for a missing element or attribute, MSG_002 for an empty value, and MSG_003 for
            // text that IsNum rejects.
            string mes;
            // Sections are checked in a fixed order and every failure returns at once. Entries
            // already added stay in their lists, so a file broken inside KrpmList leaves Kr, Ki
            // and Kmi filled while Flg is false.
            try
            {
                // str always names the item being checked, so both the messages below and the
                // catch at the end can point at it.
                str = "TgFactor";
                // The //TgFactor search finds the element anywhere in the document, not only as
                // the root element.
                XmlNode list1 = doc.SelectSingleNode("//TgFactor");
                if (list1 == null)
                {
                    // Without TgFactor nothing else can be read, so loading stops here with every
                    // list empty.
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    // The three-argument call also passes str, so the message names the missing
                    // item.
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                str = "KrList";
                // This path is relative to the TgFactor element found above, so KrList must be its
                // direct child.
                list = list1.SelectSingleNode(str);
                if (list == null)
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    str = "Kr";
                    // Absolute path from the document root; it collects the Kr children of every
                    // matching KrList, not just the one found above.
                    list2 = doc.SelectNodes("//TgFactor/KrList/Kr");
                    // A KrList with no Kr children is treated like a missing one: at least one Kr
                    // is required.
                    if ((list2 == null) | (list2.Count == 0))
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        // Each Kr is fully checked and converted before it is added; one bad Kr
                        // stops the load with the earlier Kr entries already stored.
                        foreach (XmlNode item in list2)
                        {
                            Kr kr = new Kr();

                            // The path selects only elements, so each node can be read as an
                            // XmlElement for attribute access.
                            XmlElement alElem = (XmlElement)item;

                            //Idx
                            str = "Idx";
                            // A missing attribute gives MSG_042, while an attribute that is
                            // present but empty gives MSG_002 below.
                            if ((alElem.HasAttribute(str) == false))
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else
                            {
                                val = alElem.GetAttribute("Idx");
                                // GetAttribute yields an empty string for an attribute written
                                // with no value, which is reported separately from a missing one.
                                if (val == "")
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else if (ClassLibrary.Check.IsNum(val, 2) == false)
                                {
                                    // Text that ClassLibrary.Check.IsNum rejects stops loading
                                    // with MSG_003 before ToInt is reached.
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                // Converted only after both checks pass; an exception from the
                                // conversion is caught at the end of the constructor.
                                kr.Idx = ClassLibrary.Utils.ToInt(val);
                            }

                            //Kr
                            str = "Kr";
                            // The factor is the element's text content rather than an attribute.
                            val = item.InnerText;
                            if (val == "")
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else if (ClassLibrary.Check.IsNum(val, 0) == false)
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }

                            // Converted only after the empty and IsNum checks pass.
                            kr.KrFact = ClassLibrary.Utils.ToDouble(val);

                            // Appended in file order; GetKr scans this list for a matching Idx.
                            _KrList.Kr.Add(kr);
                        }
                    }
                }

                // Unlike the other sections, the KiList element itself is not checked; loading
                // only requires at least one Ki under //TgFactor/KiList.
                str = "Ki";
                // Absolute path, evaluated from the document root.
                list2 = doc.SelectNodes("//TgFactor/KiList/Ki");
                if ((list2 == null) | (list2.Count == 0))
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    // Each Ki goes through the same checks as a Kr: an Idx attribute first, then
                    // numeric element text.
                    foreach (XmlNode item in list2)
                    {
                        Ki ki = new Ki();

                        XmlElement alElem = (XmlElement)item;

                        //Idx
                        str = "Idx";
                        if ((alElem.HasAttribute(str) == false))
                        {
                            _Flg = false;
                            mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                            ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                            return;
                        }
                        else
                        {
                            val = alElem.GetAttribute("Idx");
                            if (val == "")
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else if (ClassLibrary.Check.IsNum(val, 2) == false)
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            // Stored, although GetKi locates entries by their position rather than
                            // by this value.
                            ki.Idx = ClassLibrary.Utils.ToInt(val);
                        }

                        //Ki
                        str = "Ki";
                        // The Ki factor is the element text, checked for empty and numeric like
                        // the Kr text.
                        val = item.InnerText;
                        if (val == "")
                        {
                            _Flg = false;
                            mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                            ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                            return;
                        }
                        else if (ClassLibrary.Check.IsNum(val, 0) == false)
                        {
                            _Flg = false;
                            mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                            ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                            return;
                        }

                        ki.KiFact = ClassLibrary.Utils.ToDouble(val);

                        // The position this entry takes is what GetKi's Idx - 1 indexes, so the
                        // file order decides which idler selection maps to which factor.
                        _KiList.Ki.Add(ki);
                    }
                }

                str = "KmiList";
                // Although it is called on the TgFactor node, the path starts with //, so it is
                // evaluated from the document root.
                list = list1.SelectSingleNode("//TgFactor/KmiList");
                if (list == null)
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    // str switches to the child name so that an empty section reports Kmi rather
                    // than KmiList.
                    str = "Kmi";
                    XmlNodeList list3 = doc.SelectNodes("//TgFactor/KmiList/Kmi");
                    if ((list3 == null) | (list3.Count == 0))
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        // Every Kmi needs a Teeth attribute instead of an Idx; otherwise the
                        // checks match the Kr section.
                        foreach (XmlNode item in list3)
                        {
                            Kmi kmi = new Kmi();

                            XmlElement alElem = (XmlElement)item;

                            //Teeth
                            str = "Teeth";
                            if ((alElem.HasAttribute(str) == false))
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else
                            {
                                val = alElem.GetAttribute("Teeth");
                                if (val == "")
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else if (ClassLibrary.Check.IsNum(val, 2) == false)
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                // Teeth is stored as an integer; GetKmi truncates its own input to
                                // an integer before comparing.
                                kmi.Teeth = ClassLibrary.Utils.ToInt(val);
                            }

                            //Kmi
                            str = "Kmi";
                            // The Kmi factor is the element text.
                            val = item.InnerText;
                            if (val == "")
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else if (ClassLibrary.Check.IsNum(val, 0) == false)
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }

                            kmi.KmiFact = ClassLibrary.Utils.ToDouble(val);

                            // File order is kept; GetKmi reads the first and last entries as the
                            // table bounds.
                            _KmiList.Kmi.Add(kmi);
                        }
                    }
                }

                str = "KrpmList";
                // Absolute path again, so KrpmList is found from the document root.
                list = list1.SelectSingleNode("//TgFactor/KrpmList");
                if (list == null)
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    // str switches to Krpm so an empty section names the missing child.
                    str = "Krpm";
                    XmlNodeList list4 = doc.SelectNodes("//TgFactor/KrpmList/Krpm");
                    if ((list4 == null) | (list4.Count == 0))
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        // Each Krpm needs an Rpm attribute and numeric text.
                        foreach (XmlNode item in list4)
                        {
                            Krpm krpm = new Krpm();

                            XmlElement alElem = (XmlElement)item;

                            //Rpm
                            str = "Rpm";
                            if ((alElem.HasAttribute(str) == false))
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else
                            {
                                val = alElem.GetAttribute("Rpm");
                                if (val == "")
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else if (ClassLibrary.Check.IsNum(val, 2) == false)
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                // Rpm is stored as an integer even though GetKrpmFact compares it
                                // with a double input.
                                krpm.Rpm = ClassLibrary.Utils.ToInt(val);
                            }

                            //Krpm
                            str = "Krpm";
                            val = item.InnerText;
                            if (val == "")
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else if (ClassLibrary.Check.IsNum(val, 0) == false)
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }

                            // The speed factor is the element text.
                            krpm.KrpmFact = ClassLibrary.Utils.ToDouble(val);

                            // Appended in file order; GetKrpmFact walks this order looking for the
                            // first band that fits.
                            _KrpmList.Krpm.Add(krpm);
                        }
                    }
                }

                str = "RoundClassicals";
                // RoundClassicals is located from the document root.
                list = list1.SelectSingleNode("//TgFactor/RoundClassicals");
                if (list == null)
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    // str switches to RoundClassical so an empty section names the missing child.
                    str = "RoundClassical";
                    XmlNodeList list5 = doc.SelectNodes("//TgFactor/RoundClassicals/RoundClassical");
                    if ((list5 == null) | (list5.Count == 0))
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        // Each RoundClassical needs an Idx attribute and at least one BeltWidth
                        // child.
                        foreach (XmlNode item in list5)
                        {
                            RoundClassical rc = new RoundClassical();

                            XmlElement alElem = (XmlElement)item;

                            //Idx
                            str = "Idx";
                            if ((alElem.HasAttribute(str) == false))
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else
                            {
                                val = alElem.GetAttribute("Idx");
                                if (val == "")
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else if (ClassLibrary.Check.IsNum(val, 2) == false)
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                // Idx is the key GetRoundClassical looks up.
                                rc.Idx = ClassLibrary.Utils.ToInt(val);
                            }

                            //BeltWidth
                            rc.BeltWidth = new List<double>();
                            // The width list is created before the check, so an entry that reaches
                            // the table never has a null list.
                            str = "BeltWidth";
                            // Relative path, so only the BeltWidth children of this RoundClassical
                            // are read.
                            XmlNodeList list6 = item.SelectNodes(str);
                            if ((list6 == null) | (list6.Count == 0))
                            {
                                _Flg = false;
                                mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                return;
                            }
                            else
                            {
                                // Widths are appended in file order; a bad width stops loading
                                // before rc is added, so no half-filled entry reaches the table.
                                foreach (XmlNode item2 in list6)
                                {
                                    double beltWidth = 0;

                                    //BeltWidth
                                    str = "BeltWidth";
                                    val = item2.InnerText;
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // The width is converted only after the empty and IsNum checks
                                    // pass.
                                    beltWidth = ClassLibrary.Utils.ToDouble(val);
                                    rc.BeltWidth.Add(beltWidth);
                                }
                            }

                            // Added only after the Idx and all widths have passed their checks.
                            _RoundClassicals.RoundClassical.Add(rc);
                        }
                    }
                }


                str = "KoList";
                // KoList is located from the document root; both GX and Except must exist under
                // it.
                list = list1.SelectSingleNode("//TgFactor/KoList");
                if (list == null)
                {
                    _Flg = false;
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                    return;
                }
                else
                {
                    str = "GX";
                    // Because the path starts with //, GX is found from the document root whatever
                    // node list currently points at.
                    list = list.SelectSingleNode("//TgFactor/KoList/GX");
                    if (list == null)
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        str = "Ko";
                        // At least one Ko under GX is required.
                        list2 = doc.SelectNodes("//TgFactor/KoList/GX/Ko");
                        if ((list2 == null) | (list2.Count == 0))
                        {
                            _Flg = false;
                            mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                            ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                            return;
                        }
                        else
                        {
                            // Each Ko needs Row, hr1, hr2 and hr3 attributes; its element text is
                            // not read.
                            foreach (XmlNode item in list2)
                            {
                                Ko ko = new Ko();

                                XmlElement alElem = (XmlElement)item;

                                //Row
                                str = "Row";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    // Row is the application number that the Ko lookups match.
                                    val = alElem.GetAttribute("Row");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 2) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    // Row is converted to an integer after passing its checks.
                                    ko.Row = ClassLibrary.Utils.ToInt(val);
                                }

                                //hr1
                                str = "hr1";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    // hr1, hr2 and hr3 each go through the same presence, empty
                                    // and IsNum checks, and each reports its own attribute name.
                                    val = alElem.GetAttribute("hr1");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr1 is the value selected for RunningTime 1.
                                    ko.hr1 = ClassLibrary.Utils.ToDouble(val);
                                }

                                //hr2
                                str = "hr2";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("hr2");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr2 is the value selected for RunningTime 2.
                                    ko.hr2 = ClassLibrary.Utils.ToDouble(val);
                                }

                                //hr3
                                str = "hr3";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("hr3");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr3 is the value selected for RunningTime 3.
                                    ko.hr3 = ClassLibrary.Utils.ToDouble(val);
                                }

                                // Stored in file order; GetGxKoFact and JudgeApplicete_Gx stop at
                                // the first row with a matching Row.
                                _KoList.Gx.Add(ko);
                            }
                        }
                    }

                    str = "Except";
                    // list now points at the GX node, but the absolute path still finds Except
                    // under KoList from the root.
                    list = list.SelectSingleNode("//TgFactor/KoList/Except");
                    if (list == null)
                    {
                        _Flg = false;
                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                        return;
                    }
                    else
                    {
                        // str switches to Ko so an empty Except section names the missing child.
                        str = "Ko";
                        list2 = doc.SelectNodes("//TgFactor/KoList/Except/Ko");
                        if ((list2 == null) | (list2.Count == 0))
                        {
                            _Flg = false;
                            mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                            ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                            return;
                        }
                        else
                        {
                            // Except rows carry the same attribute set as GX rows.
                            foreach (XmlNode item in list2)
                            {
                                Ko ko = new Ko();

                                XmlElement alElem = (XmlElement)item;

                                //Row
                                str = "Row";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("Row");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    // Row is converted with ToInt, as for GX rows.
                                    ko.Row = ClassLibrary.Utils.ToInt(val);
                                }

                                //hr1
                                str = "hr1";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("hr1");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr1 for an Except row is chosen when RunningTime is 1.
                                    ko.hr1 = ClassLibrary.Utils.ToDouble(val);
                                }

                                //hr2
                                str = "hr2";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("hr2");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr2 for an Except row is chosen when RunningTime is 2.
                                    ko.hr2 = ClassLibrary.Utils.ToDouble(val);
                                }

                                //hr3
                                str = "hr3";
                                if ((alElem.HasAttribute(str) == false))
                                {
                                    _Flg = false;
                                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                    return;
                                }
                                else
                                {
                                    val = alElem.GetAttribute("hr3");
                                    if (val == "")
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_002;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }
                                    else if (ClassLibrary.Check.IsNum(val, 0) == false)
                                    {
                                        _Flg = false;
                                        mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_003;
                                        ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                                        return;
                                    }

                                    // hr3 for an Except row is chosen when RunningTime is 3.
                                    ko.hr3 = ClassLibrary.Utils.ToDouble(val);
                                }

                                // Stored in file order; GetExceptKoFact uses the first row with a
                                // matching Row.
                                _KoList.Except.Add(ko);
                            }
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                // Any exception thrown during parsing, such as one from a conversion helper, lands
                // here. str is set at the start of the try, so the message names the item being
                // checked when the exception arose.
                if (str != "")
                {
                    mes = XmlPath + GarneLor.My.Resources.ResourceMessage.MSG_042;
                    ClassLibrary.Message.MeaageShow(ref mes, ref xml, ref str);
                }
                // The lists keep whatever was added before the exception.
                _Flg = false;
            }
            //----------------------------------------

        }

        /// <summary>
        /// Krを取得
        /// </summary>
        /// <param name="Idx">選択された行をIdxに変換</param>
        /// <returns>取得したKr</returns>
        public double GetKr(int Idx)
        {
            // Stays 0 when no entry has this Idx, so an unknown ratio adds nothing to the sums in
            // GetSFGx and GetSFExcept.
            double kr = 0;
            // The loop does not stop at a match; with duplicate Idx values, the last one in the
            // file is returned.
            for (int i = 0, loopTo = _KrList.Kr.Count - 1; i <= loopTo; i++)
            {
                var item = _KrList.Kr[i];
                if (item.Idx == Idx)
                    kr = _KrList.Kr[i].KrFact;
            }
            return kr;
        }

        /// <summary>
        /// Kiを取得
        /// </summary>
        /// <param name="NumberOfIdlers">複数のアイドラを保持しているリスト</param>
        /// <returns>全部のアイドラの合計
        /// 各アイドラ = TG係数(Ki) × 使用量(Num)</returns>
        private double GetKi(List<NumberOfIdlers> NumberOfIdlers)
        {
            // An empty idler list gives 0.
            double ki = 0;
            // Idx counts from 1 over the file's Ki order. For example, Idx 2 with Num 3 reads
            // Ki[1]; if that KiFact is 0.1, the item adds 0.3. An Idx of 0 or past the end of the
            // list throws ArgumentOutOfRangeException.
            foreach (var item in NumberOfIdlers)
                ki += _KiList.Ki[item.Idx - 1].KiFact * item.Num;//1は"-"の行数を含めていないため
            return ki;
        }

    
        /// <summary>
        /// GXの使用用途と工数を取得
        /// </summary>
        /// <param name="Application">使用用途
        /// (選択された行を取得。データベースにインポートする場合は使用用途に該当する番号に変更後インポートする)</param>
        /// <param name="RunningTime">工数</param>
        /// <param name="DrivingUnit">駆動方式</param>
        /// <returns>取得したKoの値</returns>
        private double GetGxKoFact(int Application, int RunningTime, int DrivingUnit)
        {
            // Stays 0.0 when no GX row matches Application, and in that case the DrivingUnit
            // addition is not applied.
            double ko = 0.0;
            for (int i = 0, loopTo = _KoList.Gx.Count - 1; i <= loopTo; i++)
            {
                // The first matching row wins, and the method returns from inside the loop.
                if (_KoList.Gx[i].Row == Application)
                {
                    // RunningTime picks the column: 1 gives hr1, 2 gives hr2, 3 gives hr3; any
                    // other value leaves ko at 0.0.
                    switch (RunningTime)
                    {
                        case 1:
                            {
                                ko = _KoList.Gx[i].hr1;
                                break;
                            }

                        case 2:
                            {
                                ko = _KoList.Gx[i].hr2;
                                break;
                            }

                        case 3:
                            {
                                ko = _KoList.Gx[i].hr3;
                                break;
                            }
                    }

                    // DrivingUnit 2 adds 0.2 after the column is chosen, even if RunningTime
                    // matched no column. For example, hr2 = 1.4 with RunningTime 2 and DrivingUnit
                    // 2 gives 1.6.
                    if (DrivingUnit == 2)
                        ko += 0.2;
                    return ko;
                }
            }
            // Reached only when no GX row matched.
            return ko;
        }


        /// <summary>
        /// Exceptの使用用途と工数を取得
        /// </summary>
        /// <param name="Application">使用用途
        /// (選択された行を取得。データベースにインポートする場合は使用用途に該当する番号に変更後インポートする)</param>
        /// <param name="RunningTime">工数</param>
        /// <param name="DrivingUnit">駆動方式</param>
        /// <returns>取得したKoの値</returns>
        private double GetExceptKoFact(int Application, int RunningTime, int DrivingUnit)
        {
            // Same lookup as GetGxKoFact, but over the Except rows.
            double ko = 0.0;
            for (int i = 0, loopTo = _KoList.Except.Count - 1; i <= loopTo; i++)
            {
                if (_KoList.Except[i].Row == Application)
                {
                    // The column choice and the 0.2 addition for DrivingUnit 2 follow the same
                    // rules as for GX rows.
                    switch (RunningTime)
                    {
                        case 1:
                            {
                                ko = _KoList.Except[i].hr1;
                                break;
                            }

                        case 2:
                            {
                                ko = _KoList.Except[i].hr2;
                                break;
                            }

                        case 3:
                            {
                                ko = _KoList.Except[i].hr3;
                                break;
                            }
                    }

                    if (DrivingUnit == 2)
                        ko += 0.2;
                    return ko;
                }
            }
            // 0.0 when Application is not the Row of any Except entry.
            return ko;
        }

        /// <summary>
        /// GXのSFの値を取得
        /// </summary>
        /// <param name="SF">ServiceFactorクラスのため使用用途、工数、可逆性アイドラの合計(Ki)、速度比を
        /// 取り込み計算をする</param>
        /// <returns>目的のSF</returns>
        public double GetSFGx(ServiceFactor SF)
        {
            // If any of the four inputs is 0, the method returns 0.0 before any table is read.
            if (SF.Application == 0)
                return 0.0;
            if (SF.RunningTime == 0)
                return 0.0;
            if (SF.DrivingUnit == 0)
                return 0.0;
            if (SF.SpeedRatio == 0)
                return 0.0;

            double sf = GetGxKoFact(SF.Application, SF.RunningTime, SF.DrivingUnit);
            // Kr and Ki are added only when a GX row gave a positive Ko, so an Application missing
            // from GX yields 0.0 rather than Kr + Ki alone.
            if (sf > 0.0)
            {
                // For example, Ko 1.6, Kr 0.2 and Ki 0.3 sum to about 2.1 before rounding.
                sf = sf + GetKr(SF.SpeedRatio) + GetKi(SF.GetNumberOfIdlers());
            }

            // 小数点１位までに丸める
            sf = Conversions.ToDouble(sf.ToString("##0.0"));
            // The value has already passed through the one-decimal string round trip, so a sum
            // such as 1.6 + 0.2 + 0.3 comes back as the double nearest 2.1.
            return sf;
        }

        /// <summary>
        /// ExceptのSFの値を取得
        /// </summary>
        /// <param name="SF">ServiceFactorクラスのため使用用途、工数、可逆性アイドラの合計(Ki)、速度比を
        /// 取り込み計算をする</param>
        /// <returns>目的のSF</returns>
        public double GetSFExcept(ServiceFactor SF)
        {
            // The same zero guards as GetSFGx return 0.0 before any lookup.
            if (SF.Application == 0)
                return 0.0;
            if (SF.RunningTime == 0)
                return 0.0;
            if (SF.DrivingUnit == 0)
                return 0.0;
            if (SF.SpeedRatio == 0)
                return 0.0;

            // Unlike GetSFGx, Kr and Ki are added even when the Except lookup found nothing, so an
            // Application missing from Except still gives Kr + Ki.
            double sf = GetExceptKoFact(SF.Application, SF.RunningTime, SF.DrivingUnit) + GetKr(SF.SpeedRatio) + GetKi(SF.GetNumberOfIdlers());

            // 小数点１位までに丸める
            sf = Conversions.ToDouble(sf.ToString("##0.0"));
            // Returned after the same one-decimal rounding as GetSFGx.
            return sf;
        }

        /// <summary>
        /// Kmiを取得
        /// </summary>
        /// <param name="tim">歯数</param>
        /// <returns>取得したKmi</returns>
        /// <remarks>歯数は37.2や18.5などの小数点が出るため切り捨てで整数にして比較する</remarks>
        public double GetKmi(double tim)
        {
            // kmi is only the fallback result, 0, for a count between the bounds that matches no
            // entry exactly.
            int kmi = 0, itime;
            // The absolute value is truncated with Conversion.Int, so 37.2 and 37.9 both become 37
            // and -18.5 becomes 18; Math.Round then has nothing left to round.
            itime = (int)Math.Round(Conversion.Int(Math.Abs(tim))); // 37.2/37.5
            // Counts above the first entry's Teeth get the first factor, and counts below the last
            // entry's Teeth get the last factor. These tests bound the table only when the first
            // entry holds the largest Teeth and the last the smallest. An empty list throws here.
            if (_KmiList.Kmi[0].Teeth < itime)
            {
                // 12まで
                return _KmiList.Kmi[0].KmiFact;
            }
            else if (_KmiList.Kmi[_KmiList.Kmi.Count - 1].Teeth > itime)
            {
                // 60以上
                return _KmiList.Kmi[_KmiList.Kmi.Count - 1].KmiFact;
            }
            else
            {
                // 歯数=13～59の間
                for (int i = 0, loopTo = _KmiList.Kmi.Count - 1; i <= loopTo; i++)
                {
                    // Between the bounds an exact Teeth match is required, and the first match in
                    // file order is used.
                    if (_KmiList.Kmi[i].Teeth == itime)
                    {
                        return _KmiList.Kmi[i].KmiFact;
                    }
                }
            }
            // A count between the bounds with no exact entry returns 0.
            return kmi;
        }

        /// <summary>
        /// RoundClassicalを取得
        /// </summary>
        /// <param name="idx">選択した業大タイプをIdxに変換</param>
        /// <returns>取得したRoundClassical</returns>
        public List<double> GetRoundClassical(int idx)
        {
            // Linear scan in file order.
            for (int i = 0, loopTo = _RoundClassicals.RoundClassical.Count - 1; i <= loopTo; i++)
            {
                var item = _RoundClassicals.RoundClassical[i];
                // The first entry with this Idx wins. The list returned is the one stored in the
                // table, so changes a caller makes to it show up in later calls.
                if (item.Idx == idx)
                    return _RoundClassicals.RoundClassical[i].BeltWidth;
            }
            // null when no entry matches, so callers have to test for it before reading widths.
            return null;
        }

        /// <summary>
        /// KrpmFactを取得
        /// </summary>
        /// <param name="Rpm">入力された回転数</param>
        /// <returns>取得した回転数に応じた係数</returns>
        public double GetKrpmFact(double Rpm)
        {
            // Entries act as bands. With Rpm 1000, 2000 and 3000, an input of 1500 returns the
            // 2000 entry's factor, and so does exactly 2000, since the test is <=.
            for (int i = 0, loopTo = _KrpmList.Krpm.Count - 1; i <= loopTo; i++)
            {
                if (Rpm <= _KrpmList.Krpm[i].Rpm)
                {
                    return _KrpmList.Krpm[i].KrpmFact;
                }
            }
            // Inputs above every Rpm get the last entry's factor; with an empty list this index is
            // -1 and throws.
            return _KrpmList.Krpm[_KrpmList.Krpm.Count - 1].KrpmFact;
        }

        /// <summary>
        /// 選択されている使用用途が
        /// 表1 一般産業用機械の適正SC値一覧－GX(昼間使用)
        /// のリストに存在しない使用用途なのか判断する
        /// </summary>
        /// <param name="Application">選択された行</param>
        /// <returns>true:存在する
        /// false:存在しない</returns>
        public bool JudgeApplicete_Gx(int Application)
        {
            // Only GX rows are consulted; Except rows are not.
            for (int i = 0, loopTo = _KoList.Gx.Count - 1; i <= loopTo; i++)
                if (_KoList.Gx[i].Row == Application)
                    return true;
            // false when no GX row has this Row value.
            return false;
        }

        /// <summary>
        /// Success/Warning/Error flag
        /// </summary>
        public bool Flg
        {
            get
            {
                // False once the file failed to load or any check in the constructor failed; the
                // lists may then be partly filled.
                return _Flg;
            }
        }

    }
}
