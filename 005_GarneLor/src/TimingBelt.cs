/*
 * Loads one belt specification from a region-dependent XML master file into a Spec, then answers
 * belt-selection questions against it. The constructor picks the file from config.UIArea, checks
 * the whole TimingBelt/Specs/Spec/Profiles tree item by item and fills _BeltSpec. On any bad value
 * it shows a message, blanks SpecName and stops, so callers test SpecName to detect failure.
 * GetBeltRecommend combines an Input's layouts and drive conditions with one Profile to compute
 * pulley pitches, required widths and a recommended width, and throws
 * NoAvailableBeltFixedException when a fixed profile fails a check. Virtual members with neutral
 * defaults let subclasses supply ratings, width exponents and naming.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using ClassLibrary;
using System.Xml;
using GarneLor;
using System.IO;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace GarneLor
{
    /// <summary>
    /// Marked serializable so instances can be written with .NET serialization; the Spec held in
    /// _BeltSpec has to be serializable as well for that to succeed.
    /// </summary>
    [Serializable()]
    public class TimingBelt
    {

        /// <summary>
        /// Holds all data read by the constructor: the spec names, the minimum pitch values and the
        /// Profile list. Every public query below reads from it, so it is only meaningful after the
        /// constructor has run; a failed load leaves SpecName empty and the remaining members only
        /// partly set.
        /// </summary>
        public Spec _BeltSpec;
        /// <summary>
        /// Set by GetBeltRecommend. It is true only when user type 1 with a fixed profile found no
        /// listed recommended width and the calculated width was used instead; every other run of
        /// that method sets it to false. GetOver and SetOver expose it.
        /// </summary>
        public bool _Over;
        public bool _FirstFlag;
        /// <summary>
        /// Largest Recommend entry of the profile last evaluated, stored by GetBeltRecommend and
        /// read back through GetRecommendMaxWidth. It stays 0 until that method has passed its
        /// speed and width checks at least once.
        /// </summary>
        public double _RecommendMaxWidth;

        /// <summary>
        /// Keeps the JIT from inlining or optimizing the constructor; it does not change what the
        /// body does.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public TimingBelt(int SpecId)
        {
            // The flag and the cached maximum width start cleared; among the members shown, only
            // GetBeltRecommend and SetOver change them later.
            _Over = false;
            _FirstFlag = false;
            _RecommendMaxWidth = 0;

            XmlDocument doc = new XmlDocument();

            XmlDocument ProfileList;

            string Sname = "";
            string Pname = "";

            XmlNode node;
            XmlNodeList xdList;
            XmlNode profiles, profile;
            XmlElement data, profd;

            // element and sMsg are shared by every check in the constructor: element always names
            // the node or attribute being read, and sMsg collects the text shown when a check
            // fails.
            string element = "";
            string attrib = "";
            string sMsg = "";
            string sTgName = "";

            Pname = "";

            // UIArea selects one of four master files in the application directory, whose names
            // come from resources. Any value other than "1" to "4" reaches the default branch.
            sTgName = ClassLibrary.config.UIArea;

            switch (sTgName)
            {
                case "1":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_jp;
                        break;
                    }

                case "2":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_euro;
                        break;
                    }

                case "3":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_nam;
                        break;
                    }

                case "4":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_oth;
                        break;
                    }

                default:
                    {
                        // This is the only problem that leaves the constructor as an exception;
                        // every other failure below shows a message, blanks SpecName and returns
                        // normally.
                        throw new NotExistsException("MasterFile");
                    }
            }

            // Only the bare file name is kept, because it is what the error messages display.
            Sname = System.IO.Path.GetFileName(Pname);

            // Every error message starts with MSG_001 and a line break. Each failure path appends
            // exactly one further resource message and then returns, so a shown message never
            // holds more than one detail.
            sMsg = My.Resources.ResourceMessage.MSG_001 + "\r\n";
            // Both minimum pitches are reset before loading, so a failed load reports 0 through
            // GetMinPitch.
            _BeltSpec.MinPitchS = 0;
            _BeltSpec.MinPitchD = 0;

            try
            {
                // Any failure to open or parse the file is caught here. SpecName is blanked,
                // MSG_006 is shown with only the file name, and the constructor returns before
                // SpecID or any profile is set.
                doc.Load(Pname);
            }
            catch (Exception ex)
            {
                // ProjectData records the exception in the Visual Basic Err state and
                // ClearProjectError resets it, matching VB On Error handling; the exception itself
                // is then dropped.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                // Blanking SpecName is the signal callers use to detect a failed load.
                _BeltSpec.SpecName = "";
                sMsg = sMsg + My.Resources.ResourceMessage.MSG_006;
                Message.MeaageShow(ref sMsg, ref Sname);
                ProjectData.ClearProjectError();
                return;
            }

            // From here on, element is set before each read so that the outer catch can name the
            // item that caused an unexpected exception.
            try
            {
                // The document must contain TimingBelt, with Specs under it and at least one Spec
                // under that. Each missing level stops the load with MSG_042 and the missing name.
                // Throughout the constructor, MSG_042 follows a missing node or attribute, MSG_002
                // an empty value, and MSG_003 a value rejected by IsNum or IsZenkaku.
                element = "TimingBelt";
                node = doc.SelectSingleNode("//TimingBelt");
                if (node == null)
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }

                element = "Specs";
                node = node.SelectSingleNode(element);
                if (node == null)
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }

                element = "Spec";
                node = node.SelectSingleNode(element);
                if (node == null)
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }

                // Every Spec anywhere in the file, not only the requested one, must carry a
                // non-empty SpecID accepted by IsNum; one bad entry stops the load of any spec.
                xdList = doc.SelectNodes("//Spec");
                foreach (XmlElement data_loopVariable in xdList)
                {
                    data = data_loopVariable;
                    element = "SpecID";
                    if (!data.HasAttribute(element))
                    {
                        _BeltSpec.SpecName = "";
                        sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                        Message.MeaageShow(ref sMsg, ref Sname, ref element);
                        return;
                    }
                    attrib = data.GetAttribute(element);
                    if (attrib == "")
                    {
                        _BeltSpec.SpecName = "";
                        sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                        Message.MeaageShow(ref sMsg, ref Sname, ref element);
                        return;
                    }
                    if (!Check.IsNum(attrib, 2))
                    {
                        _BeltSpec.SpecName = "";
                        sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                        Message.MeaageShow(ref sMsg, ref Sname, ref element);
                        return;
                    }
                }

                // SpecID is stored before the lookup, so even a spec that is not found reports the
                // requested ID.
                _BeltSpec.SpecID = SpecId;

                // The XPath predicate is built from an integer, so it contains only digits and
                // possibly a minus sign. When several Spec elements share the ID, SelectSingleNode
                // returns the first in document order.
                node = doc.SelectSingleNode("//Spec[@SpecID='" + SpecId.ToString() + "']");
                if (node == null)
                {
                    // A missing spec shows no message, and SpecName gets this fixed marker text
                    // instead of an empty string, so callers can tell "not found" from "file
                    // error". SpecNameEn and the profile list are left unset.
                    _BeltSpec.SpecName = "Mst is Nothing";
                    return;
                }

                // The selected node came from a Spec element match, so this cast always succeeds.
                data = (XmlElement)node;

                // NameJp is required and non-empty and becomes SpecName.
                element = "NameJp";
                if (!data.HasAttribute(element))
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }
                attrib = data.GetAttribute(element);
                if (attrib == "")
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }
                _BeltSpec.SpecName = attrib;

                // NameEn is required, non-empty and must not satisfy IsZenkaku. A failure here
                // blanks SpecName again even though NameJp was already accepted, keeping an empty
                // name as the single failure signal.
                element = "NameEn";
                if (!data.HasAttribute(element))
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }
                attrib = data.GetAttribute(element);
                if (attrib == "")
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }
                if (ClassLibrary.Utils.IsZenkaku(attrib))
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }
                _BeltSpec.SpecNameEn = attrib;

                // element is set to Profiles before LoadXml, so a parse error from the next two
                // lines is reported by the outer catch under that name.
                element = "Profiles";
                ProfileList = new XmlDocument();
                // The requested Spec's content is copied into a separate document so that the
                // queries below see only this spec. LoadXml needs exactly one root element, so the
                // Spec's content must consist of one top-level element, and the next line requires
                // that element to be Profiles.
                ProfileList.LoadXml(node.InnerXml);
                profiles = ProfileList.SelectSingleNode(element);
                if (profiles == null)
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }

                element = "Profile";
                profile = profiles.SelectSingleNode(element);
                if (profile == null)
                {
                    _BeltSpec.SpecName = "";
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                    return;
                }

                // Every Profile under Profiles is processed in document order. Each becomes one
                // Profile that is appended to _BeltSpec.Profile only after all its fields pass, so
                // an early return leaves the list holding only the profiles that were fully read
                // before it.
                XmlNodeList profilelist = ProfileList.SelectNodes("Profiles/Profile");

                // checked turns any integer overflow inside the loop into an OverflowException,
                // which the outer catch reports as MSG_042 for the current element.
                checked
                {
                    _BeltSpec.Profile = new List<Profile>();
                    // min and minD hold the smallest PitchB seen so far among profiles with a
                    // NameS and with a NameD; 0 means none has been seen yet.
                    double min = 0;
                    double minD = 0;

                    foreach (XmlNode pro in profilelist)
                    {
                        // Each profile starts with fresh lists, so entries from one profile never
                        // appear in the next.
                        var _with2 = new Profile();
                        _with2.Minteeth = new List<Minteeth>();
                        _with2.BeltWidth = new List<double>();
                        _with2.Recommend = new List<double>();
                        _with2.BeltList = new List<Belt>();
                        _with2.CheckList = new List<CheckCatalog>();

                        data = (XmlElement)pro;
                        element = "ProfileID";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!Check.IsNum(attrib, 2))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.ProfileID = ClassLibrary.Utils.ToInt(attrib);

                        element = "NameS";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (ClassLibrary.Utils.IsZenkaku(attrib))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.ProfileNameS = attrib;

                        // NameD is optional. GetAttribute returns an empty string for an absent
                        // attribute, so a profile without NameD gets an empty ProfileNameD, which
                        // later keeps it out of the MinPitchD search. When present it must be
                        // non-empty and must not satisfy IsZenkaku.
                        element = "NameD";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (ClassLibrary.Utils.IsZenkaku(attrib))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.ProfileNameD = attrib;

                        // The Td value is the TypeS attribute of a Td child element and must pass
                        // IsNum.
                        element = "Td";
                        profd = (XmlElement)pro.SelectSingleNode(element);
                        if (profd == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        element = "TypeS";
                        if (!profd.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = profd.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.Td = ClassLibrary.Utils.ToDouble(attrib);

                        // Pld, PitchP, PitchB, StdWidth, MinRpm and MinDia are child elements
                        // whose text must be present, non-empty and numeric. When one of these
                        // elements is absent, SelectSingleNode returns null and reading
                        // HasChildNodes throws; the outer catch then shows MSG_042 with element
                        // still naming the missing item.
                        element = "Pld";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.Pld = ClassLibrary.Utils.ToDouble(attrib);

                        element = "PitchP";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.PitchP = ClassLibrary.Utils.ToDouble(attrib);

                        element = "PitchB";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.PitchB = ClassLibrary.Utils.ToDouble(attrib);

                        // Among profiles with a NameS, the one with the smallest PitchB supplies
                        // MinPitchS, MinTD and MinPLD; the stored minimum pitch is that profile's
                        // PitchP, while PitchB only decides which profile wins. Example: PitchB
                        // values 8, 5, 14 in file order select the second profile. A later profile
                        // with an equal PitchB does not replace the earlier one because the test
                        // is strict.
                        if (Strings.Len(_with2.ProfileNameS) > 0)
                        {
                            if (min == 0)
                            {
                                _BeltSpec.MinPitchS = _with2.PitchP;
                                min = _with2.PitchB;
                                _BeltSpec.MinTD = _with2.Td;
                                _BeltSpec.MinPLD = _with2.Pld;
                            }
                            else if (min > _with2.PitchB)
                            {
                                _BeltSpec.MinPitchS = _with2.PitchP;
                                min = _with2.PitchB;
                                _BeltSpec.MinTD = _with2.Td;
                                _BeltSpec.MinPLD = _with2.Pld;
                            }
                        }
                        // The same search over profiles with a NameD sets only MinPitchD; no TD or
                        // PLD values are kept for that side.
                        if (Strings.Len(_with2.ProfileNameD) > 0)
                        {
                            if (minD == 0)
                            {
                                _BeltSpec.MinPitchD = _with2.PitchP;
                                minD = _with2.PitchB;
                            }
                            else if (minD > _with2.PitchB)
                            {
                                _BeltSpec.MinPitchD = _with2.PitchP;
                                minD = _with2.PitchB;
                            }
                        }

                        element = "StdWidth";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        // StdWidth is rounded to an integer with Math.Round's default to-even
                        // rule, so 12.5 becomes 12 and 13.5 becomes 14.
                        _with2.StdWidth = (int)(Math.Round(ClassLibrary.Utils.ToDouble(attrib)));

                        element = "MinRpm";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.MinRpm = ClassLibrary.Utils.ToDouble(attrib);

                        element = "MinDia";
                        if (pro.SelectSingleNode(element).HasChildNodes == false)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = pro.SelectSingleNode(element).InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.MinDia = ClassLibrary.Utils.ToDouble(attrib);

                        XmlNode fact;
                        element = "Kfact";
                        fact = pro.SelectSingleNode(element);

                        if (fact == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "More";
                        node = fact.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "Less";
                        node = fact.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        // More was confirmed to exist just above, so this path lookup finds an
                        // element before the cast.
                        data = (XmlElement)pro.SelectSingleNode("Kfact/More");
                        element = "K1";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.More.K1 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K2";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.More.K2 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K3";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.More.K3 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K4";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.More.K4 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K5";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.More.K5 = ClassLibrary.Utils.ToDouble(attrib);

                        // The same five optional factors are read from Less, which also carries
                        // Section.
                        data = (XmlElement)pro.SelectSingleNode("Kfact/Less");
                        element = "K1";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.K1 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K2";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.K2 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K3";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.K3 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K4";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.K4 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "K5";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.K5 = ClassLibrary.Utils.ToDouble(attrib);

                        // Section exists only on the Less element; More has no counterpart.
                        element = "Section";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.Kfact.Less.Section = ClassLibrary.Utils.ToDouble(attrib);

                        // ValueY requires both Ya and Yb. GetDeflectionLoad later combines them
                        // with a width as Width * Ya + Yb.
                        XmlNode ValueY;
                        element = "ValueY";
                        ValueY = pro.SelectSingleNode(element);

                        if (ValueY == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        data = (XmlElement)ValueY;
                        element = "Ya";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.ValueY.Ya = ClassLibrary.Utils.ToDouble(attrib);

                        element = "Yb";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.ValueY.Yb = ClassLibrary.Utils.ToDouble(attrib);

                        // MinTeeths must exist, but it may hold no MinRpm entries, which leaves
                        // Minteeth empty. Each entry that is present needs Rpm and Teeth
                        // attributes accepted by IsNum, and entries are kept in file order.
                        XmlNode MinTeeths;
                        element = "MinTeeths";
                        MinTeeths = pro.SelectSingleNode(element);

                        if (MinTeeths == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "MinRpm";
                        xdList = MinTeeths.SelectNodes(element);
                        if (xdList == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        // The entries are selected again by a path from the profile; these are the
                        // same MinRpm children that were just checked.
                        var qer = pro.SelectNodes("MinTeeths/MinRpm");

                        foreach (XmlElement data_loopVariable in qer)
                        {
                            data = data_loopVariable;
                            var _with3 = new Minteeth();
                            element = "Rpm";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with3.Rpm = Conversions.ToDouble(attrib);

                            element = "Teeth";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with3.Teeth = Conversions.ToInteger(attrib);
                            _with2.Minteeth.Add(_with3);
                        }

                        // BeltWeight must exist and carry a numeric TypeS.
                        element = "BeltWeight";
                        node = pro.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "TypeS";
                        data = (XmlElement)node;
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.BeltWeight.WeightS = ClassLibrary.Utils.ToDouble(attrib);

                        element = "TypeD";
                        attrib = data.GetAttribute(element);
                        if (data.HasAttribute(element))
                        {
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                        }
                        _with2.BeltWeight.WeightD = ClassLibrary.Utils.ToDouble(attrib);

                        // IniTensions needs TiIn and TiOut, and each must carry all six attributes
                        // mia, mib, mic, mxa, mxb and mxc as numbers; unlike the Kfact values,
                        // none of these is optional.
                        XmlNode tensions;
                        element = "IniTensions";
                        tensions = pro.SelectSingleNode(element);

                        if (tensions == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "TiIn";
                        node = tensions.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "TiOut";
                        node = tensions.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        // TiIn and TiOut were confirmed present above, so these path lookups find
                        // an element.
                        data = (XmlElement)pro.SelectSingleNode("IniTensions/TiIn");
                        element = "mia";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mia = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mib";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mib = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mic";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mic = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxa";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mxa = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxb";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mxb = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxc";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiIn.mxc = ClassLibrary.Utils.ToDouble(attrib);

                        // TiOut is read with exactly the same six checks as TiIn.
                        data = (XmlElement)pro.SelectSingleNode("IniTensions/TiOut");
                        element = "mia";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mia = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mib";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mib = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mic";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mic = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxa";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mxa = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxb";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mxb = ClassLibrary.Utils.ToDouble(attrib);

                        element = "mxc";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.IniTensions.TiOut.mxc = ClassLibrary.Utils.ToDouble(attrib);

                        // Ti holds the ToMin and ToMax values that GetInitMinTesntion and
                        // GetInitMaxTesntion later scale by a width factor; both attributes are
                        // required.
                        XmlElement range;
                        element = "Ti";
                        range = (XmlElement)pro.SelectSingleNode(element);

                        if (range == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "ToMin";
                        if (!range.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = range.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.Ti.ToMin = ClassLibrary.Utils.ToDouble(attrib);

                        element = "ToMax";
                        if (!range.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = range.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 0))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.Ti.ToMax = ClassLibrary.Utils.ToDouble(attrib);

                        // WidthList must contain at least one BeltWidth and at least one
                        // RecommendSize, each with a numeric Size. Both lists keep file order;
                        // GetBeltRecommend takes the first Recommend entry that fits and treats
                        // the last one as the maximum.
                        XmlNode list;
                        element = "WidthList";
                        list = pro.SelectSingleNode(element);

                        if (list == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "BeltWidth";
                        xdList = list.SelectNodes(element);
                        if (xdList == null | xdList.Count == 0)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        // The sizes are read again through a path from the profile; these are the
                        // same nodes whose count was checked above.
                        xdList = pro.SelectNodes("WidthList/BeltWidth");
                        foreach (XmlElement data_loopVariable in xdList)
                        {
                            data = data_loopVariable;
                            double width;
                            element = "Size";

                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            width = ClassLibrary.Utils.ToDouble(attrib);
                            _with2.BeltWidth.Add(width);
                        }

                        // RecommendSize entries go into Recommend exactly as listed, without
                        // sorting.
                        element = "RecommendSize";
                        xdList = list.SelectNodes(element);
                        if (xdList == null | xdList.Count == 0)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        xdList = pro.SelectNodes("WidthList/RecommendSize");
                        foreach (XmlElement data_loopVariable in xdList)
                        {
                            data = data_loopVariable;
                            double recommend;
                            element = "Size";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 0))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            recommend = ClassLibrary.Utils.ToDouble(attrib);
                            _with2.Recommend.Add(recommend);
                        }


                        // BeltList must hold at least one Belt. Teeth, TypeD and Availability are
                        // required numbers, Name is required but may be empty, and KLFact is
                        // optional.
                        XmlNode list2;
                        element = "BeltList";
                        list2 = pro.SelectSingleNode(element);

                        if (list2 == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "Belt";
                        xdList = list2.SelectNodes(element);
                        if (xdList == null | xdList.Count == 0)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        xdList = pro.SelectNodes("BeltList/Belt");
                        foreach (XmlElement data_loopVariable in xdList)
                        {
                            data = data_loopVariable;
                            var _with4 = new Belt();

                            element = "Teeth";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with4.Teeth = ClassLibrary.Utils.ToInt(attrib);

                            element = "Name";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            // An empty Name is accepted; only a non-empty one is tested with
                            // IsZenkaku.
                            if (attrib != "" & ClassLibrary.Utils.IsZenkaku(attrib))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with4.Name = attrib;

                            element = "TypeD";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with4.TypeD = ClassLibrary.Utils.ToInt(attrib);

                            element = "Availability";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _with4.Availability = ClassLibrary.Utils.ToInt(attrib);

                            // KLFact is optional in the same way as the Kfact values: an absent
                            // attribute reads as an empty string that is still converted.
                            element = "KLFact";
                            attrib = data.GetAttribute(element);
                            if (data.HasAttribute(element))
                            {
                                if (attrib == "")
                                {
                                    _BeltSpec.SpecName = "";
                                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                    return;
                                }
                                if (!ClassLibrary.Check.IsNum(attrib, 1))
                                {
                                    _BeltSpec.SpecName = "";
                                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                    return;
                                }
                            }
                            _with4.KLFact = ClassLibrary.Utils.ToDouble(attrib);

                            // The belt length is teeth times PitchP, rounded to two decimals with
                            // halves away from zero; for example 125 teeth at pitch 8 give 1000.
                            _with4.BeltLength = Math.Round(_with4.Teeth * _with2.PitchP, 2, MidpointRounding.AwayFromZero);
                            _with2.BeltList.Add(_with4);
                        }

                        // BeltSpeedLimit is read from the element's text, while the next element,
                        // MaxBeltSpeed, carries its values as attributes.
                        element = "BeltSpeedLimit";
                        node = pro.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        attrib = node.InnerText;
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 2))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.BeltSpeedLimit = ClassLibrary.Utils.ToDouble(attrib);

                        // MaxBeltSpeed must carry MaxDia and two speed limits. GetBeltRecommend
                        // uses BeltSpeedLimit1 when the drive pulley has at most MaxDia teeth, and
                        // BeltSpeedLimit2 otherwise.
                        element = "MaxBeltSpeed";
                        data = (XmlElement)pro.SelectSingleNode(element);
                        if (data == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "MaxDia";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 2))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.MaxBeltSpeed.MaxDia = ClassLibrary.Utils.ToInt(attrib);

                        element = "BeltSpeedLimit1";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 1))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.MaxBeltSpeed.BeltSpeedLimit1 = ClassLibrary.Utils.ToDouble(attrib);

                        element = "BeltSpeedLimit2";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 1))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.MaxBeltSpeed.BeltSpeedLimit2 = ClassLibrary.Utils.ToDouble(attrib);

                        // CheckList must hold at least one Check with Teeth, Time and Empty.
                        // GetBeltRecommend uses the first and last entries by position and finds
                        // others by exact Teeth, so the file order of these entries matters.
                        element = "CheckList";
                        node = pro.SelectSingleNode(element);
                        if (node == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "Check";
                        xdList = node.SelectNodes(element);
                        if (xdList == null | xdList.Count == 0)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        xdList = pro.SelectNodes("CheckList/Check");
                        foreach (XmlElement data_loopVariable in xdList)
                        {
                            data = data_loopVariable;
                            CheckCatalog _check = new CheckCatalog();
                            element = "Teeth";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 2))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _check.Teeth = ClassLibrary.Utils.ToInt(attrib);

                            element = "Time";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 1))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _check.Time = ClassLibrary.Utils.ToDouble(attrib);

                            element = "Empty";
                            if (!data.HasAttribute(element))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            attrib = data.GetAttribute(element);
                            if (attrib == "")
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            if (!ClassLibrary.Check.IsNum(attrib, 1))
                            {
                                _BeltSpec.SpecName = "";
                                sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                                Message.MeaageShow(ref sMsg, ref Sname, ref element);
                                return;
                            }
                            _check.Empty = ClassLibrary.Utils.ToDouble(attrib);

                            _with2.CheckList.Add(_check);
                        }

                        // RpmMax becomes the profile's CheckRpm, the rpm ceiling that
                        // GetBeltRecommend applies for user type 2.
                        element = "CheckRpm";
                        data = (XmlElement)pro.SelectSingleNode(element);

                        if (data == null)
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }

                        element = "RpmMax";
                        if (!data.HasAttribute(element))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        attrib = data.GetAttribute(element);
                        if (attrib == "")
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_002;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        if (!ClassLibrary.Check.IsNum(attrib, 1))
                        {
                            _BeltSpec.SpecName = "";
                            sMsg = sMsg + My.Resources.ResourceMessage.MSG_003;
                            Message.MeaageShow(ref sMsg, ref Sname, ref element);
                            return;
                        }
                        _with2.CheckRpm = ClassLibrary.Utils.ToDouble(attrib);

                        // Reached only after every field of this profile passed, so this is where
                        // the profile becomes visible to GetProfile and IsProfile.
                        _BeltSpec.Profile.Add(_with2);
                    }
                }


            }
            catch (Exception ex)
            {
                // Any unexpected exception, such as a null node, an invalid cast or an overflow,
                // ends the load the same way as a failed check: SpecName is blanked and MSG_042 is
                // shown naming the last element being read.
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                _BeltSpec.SpecName = "";
                if ((element != ""))
                {
                    sMsg = sMsg + My.Resources.ResourceMessage.MSG_042;
                    Message.MeaageShow(ref sMsg, ref Sname, ref element);
                }
                ProjectData.ClearProjectError();
                return;
            }
        }

        /// <summary>
        /// Reopens the master file for the current region and returns one name attribute of the
        /// Spec with the given ID, without touching _BeltSpec. Every failure returns an empty
        /// string; an unknown UIArea returns empty instead of throwing as the constructor does.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public string ReGetSpecName(int SpecID)
        {
            XmlDocument doc = new XmlDocument();

            string Sname = "";
            string attrib = "";
            string Pname = "";



            string strMsg;

            XmlNode node;
            XmlElement data;
            string sTgName;
            string retValue = "";
            string element;

            sTgName = ClassLibrary.config.UIArea;

            switch (sTgName)
            {
                case "1":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_jp;
                        break;
                    }

                case "2":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_euro;
                        break;
                    }

                case "3":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_nam;
                        break;
                    }

                case "4":
                    {
                        Pname = My.MyProject.Application.Info.DirectoryPath + My.Resources.ResourceNames1.GarneLor_oth;
                        break;
                    }

                default:
                    {
                        // An unrecognised region returns an empty string with no message.
                        return retValue;
                    }
            }
            Sname = System.IO.Path.GetFileName(Pname);

            strMsg = My.Resources.ResourceMessage.MSG_001 + "\r\n";
            try
            {
                // A load failure also returns empty silently, unlike the constructor, which shows
                // MSG_006.
                doc.Load(Pname);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                retValue = "";
                ProjectData.ClearProjectError();
                return retValue;
            }
            try
            {
                // When no Spec has the ID, node is null and GetAttribute throws; the catch at the
                // end turns that into an empty result with no message.
                node = doc.SelectSingleNode("//Spec[@SpecID='" + SpecID.ToString() + "']");
                data = (XmlElement)node;
                element = "SpecID";
                attrib = data.GetAttribute("SpecID");
                if (attrib == "")
                {
                    strMsg = strMsg + My.Resources.ResourceMessage.MSG_002;
                    Message.MeaageShow(ref strMsg, ref Sname, ref element);
                    retValue = "";
                    return retValue;
                }
                if (!ClassLibrary.Check.IsNum(attrib, 0))
                {
                    strMsg = strMsg + My.Resources.ResourceMessage.MSG_003;
                    Message.MeaageShow(ref strMsg, ref Sname, ref element);
                    retValue = "";
                    return retValue;
                }

                // The attribute to return is named by a resource string, so which name field is
                // read is decided by resources rather than by this method.
                element = My.Resources.ResourceNames1.SpecName;
                data = (XmlElement)node;
                attrib = data.GetAttribute(element);
                if (attrib == "")
                {
                    strMsg = strMsg + My.Resources.ResourceMessage.MSG_002;
                    Message.MeaageShow(ref strMsg, ref Sname, ref element);
                    retValue = "";
                    return retValue;
                }

                // The alphabetic check runs only when the value read equals the text NameEn. If
                // that check fails, a message is shown but the value is still returned.
                if (attrib == "NameEn")
                {
                    if (ClassLibrary.Utils.IsAlphabetic(attrib) == false)
                    {
                        strMsg = strMsg + My.Resources.ResourceMessage.MSG_003;
                        Message.MeaageShow(ref strMsg, ref Sname, ref element);
                        retValue = attrib;
                        return retValue;
                    }
                }

                retValue = attrib;
                return retValue;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                retValue = "";
                ProjectData.ClearProjectError();
                return retValue;
            }
        }

        /// <summary>
        /// These properties are read-only views over _BeltSpec. They return whatever the
        /// constructor managed to set, including an empty SpecName after a failed load or the
        /// marker text for a spec that was not found.
        /// </summary>
        public int SpecID
        {
            get
            {
                return _BeltSpec.SpecID;
            }
        }

        public Spec BeltSpec
        {
            get
            {
                return _BeltSpec;
            }
        }

        public string SpecName
        {
            get
            {
                return _BeltSpec.SpecName;
            }
        }

        public string SpecNameEn
        {
            get
            {
                return _BeltSpec.SpecNameEn;
            }
        }

        /// <summary>
        /// Linear search by ProfileID that returns the first match. When none matches it returns a
        /// newly constructed Profile rather than null, so callers that must tell absence apart
        /// should use IsProfile.
        /// </summary>
        public Profile GetProfile(int ProfileID)
        {
            int index;
            index = 0;

            var _with5 = _BeltSpec;
            checked
            {
                int loopTo = _with5.Profile.Count - 1;
                for (index = 0; index <= loopTo; index++)
                {
                    var profile = _with5.Profile[index];
                    if (profile.ProfileID == ProfileID)
                        return _with5.Profile[index];
                }

                return new Profile();
            }
        }

        /// <summary>
        /// Same scan as GetProfile, reporting only whether a match exists.
        /// </summary>
        public bool IsProfile(int ProfileID)
        {
            checked
            {
                int loopTo = _BeltSpec.Profile.Count - 1;
                for (int i = 0; i <= loopTo; i++)
                {
                    if (_BeltSpec.Profile[i].ProfileID == ProfileID)
                        return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Counts the profiles the constructor finished reading.
        /// </summary>
        public int GetProfileCount()
        {
            return _BeltSpec.Profile.Count;
        }

        /// <summary>
        /// TypeID 0 selects the value found among profiles with a NameS; every other TypeID returns
        /// the value from profiles with a NameD. Each is 0 when no profile of that kind was loaded.
        /// </summary>
        public double GetMinPitch(int TypeID)
        {
            if (TypeID == 0)
            {
                return _BeltSpec.MinPitchS;
            }
            return _BeltSpec.MinPitchD;
        }

        /// <summary>
        /// MinTD and MinPLD come from the same profile that set MinPitchS.
        /// </summary>
        public double GetMinTD()
        {
            return _BeltSpec.MinTD;
        }

        public double GetMinPLD()
        {
            return _BeltSpec.MinPLD;
        }

        /// <summary>
        /// One standard belt entry as built by GetStdBeltNames. Sequential layout keeps the fields
        /// in declaration order in memory.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        [Serializable()]
        public struct StdBeltNames
        {
            public int StdBeltTeeth;
            public double StdBeltLength;
            public string StdBeltName;
        }

        /// <summary>
        /// Computes the recommended width of one profile for the layouts and drive conditions in
        /// Input. Pulley teeth and pitch diameters come first, then Main.Calc.CalcBelt gives belt
        /// teeth and length, then each condition and pulley yields a required width. The largest of
        /// these, ac, is matched against the profile's Recommend list. With Input.ProfileID 0 a
        /// failed check returns the partial result; with a non-zero ProfileID it throws
        /// NoAvailableBeltFixedException carrying errNo and errMessage. The method also sets _Over
        /// and _RecommendMaxWidth.
        /// </summary>
        public BeltRecommend GetBeltRecommend(Input Input, Profile Profile, [Optional, DefaultParameterValueAttribute(false)] ref bool Over)
        {
            double mnEeccWeight;
            double mnEeccWide;
            double dblKWD;
            BeltLength Length;
            BeltRecommend Recommend;
            List<CheckCatalog> _checkList;
            double dinInp;
            double dblAKW;
            int i;
            Drive drive;
            double DS;
            string errMessage;
            int errNo;
            BeltRecommend GetBeltRecommend;
            int n;
            int m;
            double ac = default;
            double mnEeccRpm = default;
            // d holds required widths and r pulley rpm, both indexed [layout, condition] starting
            // at 1, so up to 20 layouts and 10 drive conditions fit; ll is indexed by layout from
            // 1 and has room for 22.
            double[,] d = new double[21, 11];
            double[,] r = new double[21, 11];
            Layout[] ll;
            ll = new Layout[23];
            // m is the number of drive conditions; intLayout, set below, is the number of pulley
            // layouts.
            m = Input.GetDriveCount();
            int arrCheckListLength;
            int pulleyno;
            double pc;
            double dblRpmp;
            int intLayout = Input.GetLayoutCount();
            // mnEeccWide takes the profile's MinDia and is compared with pulley teeth;
            // mnEeccWeight takes CheckRpm and is compared with rpm.
            mnEeccWide = Profile.MinDia;
            errMessage = "";
            errNo = 0;
            arrCheckListLength = Profile.CheckList.Count;
            _checkList = Profile.CheckList;
            mnEeccWeight = Profile.CheckRpm;
            // Recommend starts from its default value, so any early return reports 0 for every
            // number not yet set.
            Recommend = default(BeltRecommend);
            Recommend.LayoutList = new List<Layout>();
            Recommend.CondInfoList = new List<CondInfo>();

            try
            {
                // First pass: fill ll[1..intLayout] with each pulley's teeth and pitch diameter.
                int loopTo = intLayout;
                for (n = 1; n <= loopTo; n++)
                {
                    ll[n].InOut = Input.GetLayout(n).InOut;
                    // When neither teeth nor an outside value was entered, the teeth count is
                    // derived from the entered pitch diameter by intCalcTeeth, rounded to a whole
                    // tooth.
                    if (Input.GetLayout(n).Teeth == 0d & Input.GetLayout(n).OutSide == 0d)
                    {
                        ll[n].Teeth = intCalcTeeth(Input.GetLayout(n).Pitch, Profile.PitchP);
                    }
                    else
                    {
                        ll[n].Teeth = Input.GetLayout(n).Teeth;
                    }

                    // For user type 2, a pulley with fewer teeth than MinDia rejects the profile.
                    // errNo keeps the pulley number, and MSG_095 gets $1 replaced by that number
                    // and $2 by MinDia. Pulleys with 0 teeth skip this check.
                    if ("2".Equals(ClassLibrary.AppConfig.UserType))
                    {
                        if (ll[n].Teeth > 0 & ll[n].Teeth < mnEeccWide)
                        {
                            Recommend.RecommendWidth = 0;
                            if (Input.ProfileID != 0)
                            {
                                errNo = n;
                                errMessage = My.Resources.ResourceMessage.MSG_095;
                                errMessage = errMessage.Replace("$1", Conversions.ToString(n)).Replace("$2", Conversions.ToString(mnEeccWide));
                                // Thrown only to reach the catch at the end, which rethrows with
                                // errNo and errMessage attached.
                                throw new NoAvailableBeltFixedException();
                            }
                            else
                            {
                                GetBeltRecommend = Recommend;
                                return GetBeltRecommend;
                            }
                        }
                    }

                    // Td and Pld come from this object's own profile found by ID, while PitchP
                    // comes from the Profile passed in.
                    ll[n].Pitch = dblPitch(Input.TypeID, Profile.PitchP, ll[n].InOut, ll[n].Teeth, Input.GetLayout(n).OutSide, GetProfile(Profile.ProfileID).Td, GetProfile(Profile.ProfileID).Pld);
                    ll[n].Xcoord = Input.GetLayout(n).Xcoord;
                    ll[n].Ycoord = Input.GetLayout(n).Ycoord;
                }

                Recommend.Pitch = Profile.PitchP;
                // Layout 1 is the reference pulley: its pitch diameter gives the drive pulley
                // value, the belt velocity and the rpm ratio of every other pulley.
                Recommend.DrivePully = ll[1].Pitch;
                // CalcBelt returns the belt teeth, the length and a per-pulley tim array used
                // further down.
                Length = Main.Calc.CalcBelt(Input.TypeID, Profile, intLayout, ll);
                // A zero length from CalcBelt rejects the profile; a fixed profile gets MSG_093.
                if (Length.Length == 0.0f)
                {
                    Recommend.RecommendWidth = 0;
                    if (Input.ProfileID != 0)
                    {
                        errMessage = My.Resources.ResourceMessage.MSG_093;
                        throw new NoAvailableBeltFixedException();
                    }
                    else
                    {
                        GetBeltRecommend = Recommend;
                        return GetBeltRecommend;
                    }
                }

                Recommend.CalcTeeth = Length.Teeth;
                Recommend.BeltLength = Length.Length;
                // MaxVelocity collects the highest belt speed over all drive conditions; user type
                // 2 later checks it against the profile speed limit.
                Recommend.MaxVelocity = 0;
                int loopTo1 = m;
                for (n = 1; n <= loopTo1; n++)
                {
                    // One CondInfo per drive condition, holding one DriveInfo per pulley with its
                    // rating, width exponent and required width.
                    var conditon = new CondInfo();
                    conditon.Cond = n;
                    conditon.DriveInfoList = new List<DriveInfo>();
                    drive = Input.GetDrive(n);
                    // Belt speed for condition n, computed from layout 1's pitch diameter and the
                    // condition's rpm.
                    dblRpmp = dblVelocity(ll[1].Pitch, drive.Rpm);
                    if (dblRpmp > Recommend.MaxVelocity)
                    {
                        Recommend.MaxVelocity = dblRpmp;
                    }

                    int loopTo2 = intLayout;
                    for (i = 1; i <= loopTo2; i++)
                    {
                        var DriveInfo = new DriveInfo();
                        DriveInfo.No = i;
                        DS = ll[i].Pitch;
                        // For TypeID 0 a pulley with InOut 1 gets rating 0 and width 0, so it
                        // never raises ac and skips the rating check.
                        if (Input.TypeID == 0 && ll[i].InOut == 1)
                        {
                            dinInp = 0;
                            d[i, n] = 0;
                            DriveInfo.AKW = dinInp;
                            DriveInfo.NeedWidth = d[i, n];
                            conditon.DriveInfoList.Add(DriveInfo);
                        }
                        else
                        {
                            // The pulley's rpm is the drive rpm scaled by the pitch-diameter ratio
                            // to layout 1, and it is stored in r for the user type 2 checks.
                            r[i, n] = dblCalcRpm(drive.Rpm, ll[1].Pitch, ll[i].Pitch);
                            dblRpmp = r[i, n];
                            // dblGetsngMinAKW is virtual and returns 0 in this class, so a
                            // subclass override has to supply a positive rating for any pulley to
                            // pass the next check.
                            dblAKW = dblGetsngMinAKW(DS, dblRpmp, Profile);
                            DriveInfo.AKW = dblAKW;
                            if (dblAKW <= 0)
                            {
                                Recommend.RecommendWidth = 0;
                                if (Input.ProfileID != 0)
                                {
                                    errMessage = My.Resources.ResourceMessage.MSG_094;
                                    errMessage = errMessage.Replace("$1", Conversions.ToString(i));
                                    throw new NoAvailableBeltFixedException();
                                }
                                else
                                {
                                    GetBeltRecommend = Recommend;
                                    return GetBeltRecommend;
                                }
                            }
                            // Length.tim and TransPowerList are zero-based while pulleys are
                            // numbered from 1, hence i - 1. TGFact.GetKmi turns this pulley's tim
                            // value into the factor passed as KMI.
                            mnEeccRpm = Main.TGFact.GetKmi(Length.tim[i - 1]);
                            // Transmitted power for this pulley in this condition, multiplied by
                            // Input.ExceptSF inside dblGetKWD.
                            dblKWD = dblGetKWD(drive.TransPowerList[i - 1], Input);
                            // The width exponent is stored for display; dblGetNEEDW computes it
                            // again itself.
                            DriveInfo.Widfk = dblGetWidfk(dblKWD, dblAKW, mnEeccRpm, Profile);
                            // Required width for this pulley and condition. ac keeps the maximum
                            // over every pulley and condition, and that maximum becomes the
                            // calculated width.
                            d[i, n] = dblGetNEEDW(dblKWD, dblAKW, mnEeccRpm, Length.Teeth, Profile);
                            DriveInfo.NeedWidth = d[i, n];
                            if (ac < d[i, n])
                            {
                                ac = d[i, n];
                            }

                            conditon.DriveInfoList.Add(DriveInfo);
                        }
                    }

                    // User type 2 adds three checks per condition on the loaded pulley with the
                    // fewest teeth, chosen by GetPulleyNo: its teeth against the last CheckList
                    // entry, its rpm against CheckRpm and, unless the spec and profile pair is
                    // exempt, its rpm against the Empty limit of the CheckList entry with exactly
                    // its teeth.
                    if ("2".Equals(ClassLibrary.AppConfig.UserType))
                    {
                        pulleyno = GetPulleyNo(ll, drive, intLayout);
                        pc = ll[pulleyno].Teeth;
                        dblRpmp = r[pulleyno, n];
                        // More teeth than the last CheckList entry rejects with MSG_117. Example:
                        // last entry 40 teeth, pulley 44 teeth.
                        if (_checkList[arrCheckListLength - 1].Teeth < pc)
                        {
                            if (Input.ProfileID != 0)
                            {
                                errMessage = My.Resources.ResourceMessage.MSG_117;
                                throw new NoAvailableBeltFixedException();
                            }
                            else
                            {
                                GetBeltRecommend = Recommend;
                                return GetBeltRecommend;
                            }
                        }

                        // An rpm above CheckRpm rejects with MSG_118.
                        if (mnEeccWeight < dblRpmp)
                        {
                            if (Input.ProfileID != 0)
                            {
                                errMessage = My.Resources.ResourceMessage.MSG_118;
                                throw new NoAvailableBeltFixedException();
                            }
                            else
                            {
                                GetBeltRecommend = Recommend;
                                return GetBeltRecommend;
                            }
                        }
                        // Spec 4 and spec 9, each with profile 1, skip the Empty-limit check.
                        // SpecID here is this object's property, the ID the constructor loaded.
                        if (!((SpecID == 4 & Profile.ProfileID == 1) || (SpecID == 9 & Profile.ProfileID == 1)))
                        {
                            // Only pulleys with at least the first entry's teeth are looked up. An
                            // entry whose Empty is 0 sets no limit; otherwise an rpm equal to or
                            // above Empty rejects with MSG_116. Example: an entry of 24 teeth with
                            // Empty 6000 rejects a 24-tooth pulley at 6000 rpm and passes it at
                            // 5999.
                            if (pc >= _checkList[0].Teeth)
                            {
                                var query = from I in _checkList
                                             where I.Teeth == pc
                                             select I;
                                List<CheckCatalog> _checks;

                                _checks = query.ToList();
                                if (_checks.Count > 0 && _checks[0].Empty != 0 && _checks[0].Empty <= dblRpmp)
                                {
                                    Recommend.RecommendWidth = 0;
                                    if (Input.ProfileID != 0)
                                    {
                                        errMessage = My.Resources.ResourceMessage.MSG_116;
                                        throw new NoAvailableBeltFixedException();
                                    }
                                    else
                                    {
                                        GetBeltRecommend = Recommend;
                                        return GetBeltRecommend;
                                    }
                                }
                            }
                        }
                    }
                    // A condition is added only after all its checks pass.
                    Recommend.CondInfoList.Add(conditon);
                }

                // Both calculated-width fields receive the same maximum.
                Recommend.CalcWidth = ac;
                Recommend.CalcWidthRslt = ac;
                // When the profile is chosen automatically, it is skipped if half its first
                // recommended width exceeds ac, both rounded to one decimal. Example: Recommend[0]
                // = 10 gives 5.0, so ac = 4.3 returns with width 0, while ac = 5.0 continues.
                if (Profile.Recommend[0] != 0 & Input.ProfileID == 0)
                {
                    if (Math.Round(Profile.Recommend[0] / 2.0d, 1, MidpointRounding.AwayFromZero) > Math.Round(ac, 1, MidpointRounding.AwayFromZero))
                    {
                        Recommend.RecommendWidth = 0;
                        GetBeltRecommend = Recommend;
                        return GetBeltRecommend;
                    }
                }
                // User type 2 also limits belt speed: a drive pulley with at most MaxDia teeth
                // uses BeltSpeedLimit1, a larger one BeltSpeedLimit2. Example: MaxDia 40 and a
                // 36-tooth drive pulley select limit 1.
                if ("2".Equals(ClassLibrary.AppConfig.UserType))
                {
                    double eccTeeth = default, eccRpm = default;
                    eccTeeth = Profile.MaxBeltSpeed.MaxDia;
                    if (ll[1].Teeth <= eccTeeth)
                    {
                        eccRpm = Profile.MaxBeltSpeed.BeltSpeedLimit1;
                    }
                    else
                    {
                        eccRpm = Profile.MaxBeltSpeed.BeltSpeedLimit2;
                    }
                    if (Recommend.MaxVelocity > eccRpm)
                    {
                        Recommend.RecommendWidth = 0;
                        if (Input.ProfileID != 0)
                        {
                            errMessage = My.Resources.ResourceMessage.MSG_114;
                            // With UILength "1" the limit is shown as stored; otherwise it is
                            // converted by FromVelocity and truncated to a whole number before
                            // being placed in $1, with Unit4 in $2.
                            if ("1".Equals(ClassLibrary.config.UILength))
                            {
                                errMessage = errMessage.Replace("$1", Conversions.ToString(eccRpm)).Replace("$2", ClassLibrary.config.Unit4);
                            }
                            else
                            {
                                errMessage = errMessage.Replace("$1", ClassLibrary.Utils.Truncate((decimal)ClassLibrary.config.FromVelocity(eccRpm), 0).ToString("0")).Replace("$2", ClassLibrary.config.Unit4);
                            }
                            throw new NoAvailableBeltFixedException();
                        }
                        else
                        {
                            GetBeltRecommend = Recommend;
                            return GetBeltRecommend;
                        }
                    }
                }

                // Picks the first recommended width that is at least ac, both rounded to one
                // decimal with halves away from zero. Example: Recommend 10, 15, 20 and ac 14.96
                // round to 15.0, so 15 is chosen; ac 20.06 rounds to 20.1, so none fits and the
                // width stays 0. Entries are taken in file order.
                Recommend.RecommendWidth = 0;
                int loopTo3 = checked(Profile.Recommend.Count - 1);
                for (n = 0; n <= loopTo3; n++)
                {
                    if (Math.Round(ac, 1, MidpointRounding.AwayFromZero) <= Math.Round(Profile.Recommend[n], 1, MidpointRounding.AwayFromZero))
                    {
                        Recommend.RecommendWidth = Profile.Recommend[n];
                        break;
                    }
                }

                // User type 1 with a fixed profile accepts an oversize result: the raw ac becomes
                // the width and _Over records it. Every other case sets _Over to false.
                if ("1".Equals(ClassLibrary.AppConfig.UserType) && Input.ProfileID != 0 && Recommend.RecommendWidth == 0)
                {
                    Recommend.RecommendWidth = ac;
                    _Over = true;
                }
                else
                {
                    _Over = false;
                }

                // The last Recommend entry is treated as the maximum; profiles loaded by the
                // constructor always have at least one entry.
                _RecommendMaxWidth = Profile.Recommend[checked(Profile.Recommend.Count - 1)];

                // With a fixed profile and still no width, each required width is compared with
                // that maximum, conditions in the outer loop and pulleys in the inner one; the
                // first that exceeds it throws MSG_096 naming the pulley. If none exceeds it, the
                // method continues with width 0.
                if (Input.ProfileID != 0 && Recommend.RecommendWidth == 0)
                {
                    double recommendMaxWidth;
                    recommendMaxWidth = GetRecommendMaxWidth();
                    int loopTo4 = m;
                    for (i = 1; i <= loopTo4; i++)
                    {
                        int loopTo5 = intLayout;
                        for (n = 1; n <= loopTo5; n++)
                        {
                            if (Math.Round(recommendMaxWidth, 1, MidpointRounding.AwayFromZero) < Math.Round(d[n, i], 1, MidpointRounding.AwayFromZero))
                            {
                                errMessage = My.Resources.ResourceMessage.MSG_096;
                                errMessage = errMessage.Replace("$1", Conversions.ToString(n));
                                throw new NoAvailableBeltFixedException();
                            }
                        }
                    }
                }

                // The chosen width is copied unchanged into RecommendWidthRslt.
                Recommend.RecommendWidthRslt = Recommend.RecommendWidth;
                // n is the value left by the preceding loops: after the Recommend search it is the
                // index of the chosen entry, or the list's count when none fitted, and after the
                // width check block above, when that block ran through at least one condition, it
                // is intLayout + 1. StdFlag is 0 when that value is below the BeltWidth count and
                // 1 otherwise.
                if (n < Profile.BeltWidth.Count)
                {
                    Recommend.StdFlag = 0;
                }
                else
                {
                    Recommend.StdFlag = 1;
                }
                // The returned layouts are Input's layouts with Teeth and Pitch replaced by the
                // values worked out above.
                Recommend.LayoutList = new List<Layout>();

                int loopTo6 = intLayout;
                for (n = 1; n <= loopTo6; n++)
                {
                    Layout layout;

                    layout = new Layout();
                    layout = Input.GetLayout(n);
                    layout.Teeth = ll[n].Teeth;
                    layout.Pitch = ll[n].Pitch;
                    Recommend.LayoutList.Add(layout);
                }
                return Recommend;

            }
            catch (NoAvailableBeltFixedException me)
            {
                // Every rejection thrown above arrives here and is replaced by a new exception
                // carrying errNo, set only by the MinDia check and 0 otherwise, and the prepared
                // message. Other exception types are not caught and propagate unchanged.
                ProjectData.SetProjectError(me);
                Exception e = me;
                throw new NoAvailableBeltFixedException(errNo, errMessage);
            }
        }

        /// <summary>
        /// Returns the layout number of the pulley with the fewest teeth among those carrying load,
        /// the first one on ties, or 0 when none carries load. With Main.Input in mode 1 load comes
        /// from LoadChk in the load list; otherwise it comes from a positive transmitted power in
        /// drivex. Example: loaded pulleys with 30, 20 and 20 teeth give 2.
        /// </summary>
        public int GetPulleyNo(Layout[] LayoutList, Drive drivex, int zn)
        {
            double dinNp;
            int dinNo;
            int j;
            int dinLoop;
            double dinTeeth;
            List<Load> _load;
            dinNp = 0;
            dinNo = 0;
            // Mode 1 reads load flags from the global Main.Input rather than from drivex, so in
            // that mode the result is the same for every drive condition.
            if (Main.Input.InputMode == 1)
            {
                _load = Main.Input.GetLoadList();

                int loopTo = zn;
                for (dinLoop = 1; dinLoop <= loopTo; dinLoop++)
                {
                    if (_load[dinLoop - 1].LoadChk == 1)
                    {
                        dinTeeth = LayoutList[dinLoop].Teeth;
                        // dinNp 0 means no candidate yet, so the first loaded pulley becomes the
                        // candidate; the strict comparison after it keeps earlier pulleys on ties.
                        if (dinNp == 0)
                        {
                            dinNp = dinTeeth;
                            dinNo = dinLoop;
                        }
                        if (dinNp > dinTeeth)
                        {
                            dinNp = dinTeeth;
                            dinNo = dinLoop;
                        }
                    }
                }
            }
            else
            {
                int loopTo1 = zn;
                for (j = 1; j <= loopTo1; j++)
                {
                    if (drivex.TransPowerList[j - 1] > 0)
                    {
                        dinTeeth = LayoutList[j].Teeth;
                        if (dinNp == 0)
                        {
                            dinNp = dinTeeth;
                            dinNo = j;
                        }
                        if (dinNp > dinTeeth)
                        {
                            dinNp = dinTeeth;
                            dinNo = j;
                        }
                    }
                }
            }
            return dinNo;
        }

        /// <summary>
        /// Reports the flag set by the last GetBeltRecommend call or by SetOver.
        /// </summary>
        public bool GetOver()
        {
            return _Over;
        }
        public void SetOver(bool flag)
        {
            _Over = flag;
        }

        /// <summary>
        /// Value stored by the last GetBeltRecommend call, 0 before any call.
        /// </summary>
        public double GetRecommendMaxWidth()
        {
            return _RecommendMaxWidth;
        }

        /// <summary>
        /// Width factor: Width * 10 divided by the profile's StdWidth, raised to Widfk. Example:
        /// StdWidth 25 and Width 5 give 2 raised to 1.14, about 2.20; Width 2.5 gives exactly 1.
        /// </summary>
        public virtual double GetWidthF(double Width, int ProfileID, double Widfk)
        {
            double dblWidfk;
            dblWidfk = Math.Pow(Width * 10 / GetProfile(ProfileID).StdWidth, Widfk);
            return dblWidfk;
        }

        /// <summary>
        /// Pitch diameter of one pulley. For TypeID 0 with InOut 1 it is the entered outside value
        /// plus twice (Td - Pld): OutSide 50, Td 1.0 and Pld 0.5 give 51. Otherwise it is Teeth *
        /// PitchP divided by config.pai, so 20 teeth at pitch 5 give 100 / config.pai.
        /// </summary>
        public double dblPitch(int TypeID, double PitchP, int InOut, double Teeth, double OutSide, double Td, double Pld)
        {
            double retValue = default;
            if (InOut == 1 & TypeID == 0)
            {
                retValue = OutSide + (Td - Pld) * 2;
            }
            else
            {
                retValue = Teeth * PitchP / ClassLibrary.config.pai;
            }
            return retValue;
        }

        /// <summary>
        /// Belt speed from pitch diameter and rpm: Pitch * Rpm * config.pai / 60000. Example: 100
        /// and 1200 give 2 * config.pai.
        /// </summary>
        public double dblVelocity(double Pitch, double Rpm)
        {
            return Pitch * Rpm * ClassLibrary.config.pai / (60000.0d);
        }

        /// <summary>
        /// Speed of a driven pulley from the drive rpm and the pitch-diameter ratio; the sign of
        /// Rpm is dropped. Example: -1000 rpm, Pitch1 60 and PitchN 120 give 500.
        /// </summary>
        public double dblCalcRpm(double Rpm, double Pitch1, double PitchN)
        {
            double retValue;
            retValue = Math.Abs(Rpm) * (Pitch1 / PitchN);
            return retValue;
        }

        /// <summary>
        /// Reverses dblPitch's tooth formula and rounds with Math.Round's to-even rule, so an exact
        /// 20.5 becomes 20.
        /// </summary>
        public int intCalcTeeth(double DS, double PitchP)
        {
            int retValue;
            retValue = (int)Math.Round(DS * ClassLibrary.config.pai / PitchP);
            return retValue;
        }

        /// <summary>
        /// Design power as TransPower times SF, returned boxed as object; dblGetKWD converts it
        /// back to double.
        /// </summary>
        public object dblCalcKWD(double TransPower, double SF)
        {
            double retValue;
            retValue = TransPower * SF;
            return retValue;
        }

        /// <summary>
        /// Overridable member whose base version does nothing.
        /// </summary>
        public virtual void CalcWidth()
        {
        }

        /// <summary>
        /// Raises rpm to the profile's MinRpm when below it. Example: MinRpm 900 turns 600 into 900
        /// and leaves 1200 unchanged.
        /// </summary>
        public virtual double dblGetRpm(double rpm, Profile Profile)
        {
            if (rpm < Profile.MinRpm)
            {
                return Profile.MinRpm;
            }
            return rpm;
        }

        /// <summary>
        /// Base value 0, which makes GetBeltRecommend reject every loaded pulley unless a subclass
        /// overrides this.
        /// </summary>
        public virtual double dblGetsngMinAKW(double DS, double dblRpm, Profile Profile)
        {
            return 0;
        }

        /// <summary>
        /// Applies Input.ExceptSF to the transmitted power through dblCalcKWD.
        /// </summary>
        public virtual double dblGetKWD(double TransPower, Input Input)
        {
            double retValue;
            retValue = Conversions.ToDouble(dblCalcKWD(TransPower, Input.ExceptSF));
            return retValue;
        }

        /// <summary>
        /// Required width: StdWidth / 10 times (KWD / (AKW * KMI)) raised to 1 / Widfk. Example
        /// with the base Widfk 1.14: StdWidth 100, KWD 2, AKW 1 and KMI 1 give 10 * 2^0.877, about
        /// 18.4. GetBeltRecommend never calls this with AKW at or below 0.
        /// </summary>
        public virtual double dblGetNEEDW(double KWD, double AKW, double KMI, double Teeth, Profile Profile)
        {
            double retValue;
            double dblWidthF;
            dblWidthF = dblGetWidfk(KWD, AKW, KMI, Profile);

            retValue = Profile.StdWidth / 10d * Math.Pow(KWD / (AKW * KMI), (double)(1.0f / dblWidthF));

            return retValue;
        }

        /// <summary>
        /// The base exponent is the constant 1.14; overrides receive the power, rating, factor and
        /// profile to compute their own.
        /// </summary>
        public virtual double dblGetWidfk(double KWD, double AKW, double KMI, Profile Profile)
        {
            return 1.14d;
        }

        /// <summary>
        /// Lists the belts of one profile that suit the drive type, in BeltList order. Example:
        /// belts with TypeD 0, 1 and 2 give two entries for TypeID 0 (TypeD 0 and 1).
        /// </summary>
        public virtual List<StdBeltNames> GetStdBeltNames(int TypeID, int SpecId, int ProfileID)
        {
            string strPitchName;
            Profile profile;
            List<StdBeltNames> List;
            List = new List<StdBeltNames>();
            profile = GetProfile(ProfileID);

            // The profile name used for naming is NameS for TypeID 0 and NameD otherwise, which is
            // empty when the profile has no NameD.
            if (TypeID == 0)
            {
                strPitchName = profile.ProfileNameS;
            }
            else
            {
                strPitchName = profile.ProfileNameD;
            }

            int loopTo = checked(profile.BeltList.Count - 1);
            for (int i = 0; i <= loopTo; i++)
            {
                var Belt = profile.BeltList[i];
                var _with9 = new StdBeltNames();

                // TypeID 0 leaves out TypeD 2 belts, TypeID 1 leaves out TypeD 0 belts, and any
                // other TypeID keeps every belt.
                if (!(TypeID == 0 && Belt.TypeD == 2))
                {
                    if (!(TypeID == 1 && Belt.TypeD == 0))
                    {
                        _with9.StdBeltLength = Belt.BeltLength;
                        _with9.StdBeltTeeth = Belt.Teeth;
                        _with9.StdBeltName = MakeStdBeltName(ProfileID, strPitchName, Belt.Name, Belt.Teeth);
                        List.Add(_with9);
                    }
                }
            }

            return List;
        }

        /// <summary>
        /// Base version returns null, so the names produced by GetStdBeltNames are null unless a
        /// subclass overrides this.
        /// </summary>
        public virtual string MakeStdBeltName(int ProfileID, string ProfileName, string Name, int Teeth)
        {
            return null;
        }

        /// <summary>
        /// Returns the size name of the first belt whose teeth lie within 0.1 of Teeth and that
        /// passes the same TypeID filter as GetStdBeltNames, or an empty string when none does.
        /// </summary>
        public virtual string GetBeltSize(int TypeID, int SpecId, int ProfileID, double Teeth, double Width)
        {
            string strPitchName;
            Profile profile;
            profile = GetProfile(ProfileID);

            if (TypeID == 0)
            {
                strPitchName = profile.ProfileNameS;
            }
            else
            {
                strPitchName = profile.ProfileNameD;
            }

            int loopTo = checked(profile.BeltList.Count - 1);
            for (int i = 0; i <= loopTo; i++)
            {
                var Belt = profile.BeltList[i];

                if (!(TypeID == 0 && Belt.TypeD == 2))
                {
                    if (!(TypeID == 1 && Belt.TypeD == 0))
                    {
                        // Teeth is a double, so it is matched within 0.1 either side rather than
                        // by equality.
                        if (Belt.Teeth - 0.1d < Teeth & Teeth < Belt.Teeth + 0.1d)
                        {
                            string retValue = MakeSizeNameS(ProfileID, strPitchName, Belt.Name, Belt.Teeth, Width);
                            return retValue;
                        }
                    }
                }
            }

            string retValue2 = "";
            return retValue2;
        }

        /// <summary>
        /// Base version returns null, which GetBeltSize passes straight back for a matching belt.
        /// </summary>
        public virtual string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            return null;
        }

        /// <summary>
        /// Width * 10 rounded up, followed by the profile and length names. Example: Width 2.54
        /// gives 25.4, rounded up to 26, so the result is "26" + ProfileName + LengthName.
        /// </summary>
        public virtual string MakeSizeName(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            string retValue;
            retValue = Conversions.ToString(Math.Ceiling((decimal)(Width * 10))) + ProfileName + LengthName;
            return retValue;
        }

        /// <summary>
        /// Joins the profile's standard widths with '/'. Example: 10, 15 and 20 give "10/15/20"; an
        /// empty list gives an empty string. ToString formats each number with the current culture.
        /// </summary>
        public virtual string GetStdBeltWidths(int ProfileID)
        {
            string retValue = "",
            wd;
            Profile profile;
            profile = GetProfile(ProfileID);

            int loopTo = checked(profile.BeltWidth.Count - 1);
            for (int i = 0; i <= loopTo; i++)
            {
                wd = profile.BeltWidth[i].ToString();
                retValue = retValue + wd + "/";
            }

            // The trailing '/' is removed only when something was appended.
            if (retValue.Length > 0)
            {
                retValue = retValue.Substring(0, checked(retValue.Length - 1));
            }

            return retValue;
        }

        /// <summary>
        /// Maximum initial tension: the profile's Ti.ToMax multiplied by WidthF, such as a value
        /// from GetWidthF.
        /// </summary>
        public virtual double GetInitMaxTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double retValue = 0;
            Profile profile;
            profile = GetProfile(ProfileID);

            {
                var withBlock = profile.Ti;
                retValue = withBlock.ToMax * WidthF;
            }

            return retValue;
        }

        /// <summary>
        /// Minimum initial tension: the profile's Ti.ToMin multiplied by WidthF.
        /// </summary>
        public virtual double GetInitMinTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double retValue = 0;
            Profile profile;
            profile = GetProfile(ProfileID);

            {
                var withBlock = profile.Ti;
                retValue = withBlock.ToMin * WidthF;
            }

            return retValue;
        }

        /// <summary>
        /// Deflection load: (InitTension + SpanLength / BeltLength * weight) / 16, with weight =
        /// Width * Ya + Yb. A zero tension or a zero weight gives 0. Example: tension 160, span
        /// 200, length 1000, Width 10, Ya 1 and Yb 0 give (160 + 2) / 16 = 10.125.
        /// </summary>
        public virtual double GetDeflectionLoad(int ProfileID, double Width, double InitTension, double SpanLength, double BeltLength)
        {
            double retValue;
            Profile profile;
            profile = GetProfile(ProfileID);

            if (InitTension == 0)
            {
                retValue = 0;
            }
            else
            {
                double weightNS;
                weightNS = Width * profile.ValueY.Ya + profile.ValueY.Yb;
                if (weightNS == 0)
                {
                    retValue = 0;
                }
                else
                {
                    retValue = (InitTension + SpanLength / BeltLength * weightNS) / (16.0d);
                }
            }

            return retValue;
        }

        /// <summary>
        /// Availability code of the first belt within 0.1 teeth of Teeth that suits the drive type,
        /// or -1. TypeID 0 accepts TypeD 0 and 1 and returns -1 for TypeD 2; other TypeIDs accept
        /// TypeD 1 and 2 and return -1 for TypeD 0. A TypeD outside 0 to 2 matches neither switch,
        /// so the search moves on to the next belt.
        /// </summary>
        public virtual int GetTeethAvailability(int TypeID, int ProfileID, double Teeth)
        {
            List<Belt> BeltList;
            BeltList = GetProfile(ProfileID).BeltList;

            int loopTo = checked(BeltList.Count - 1);
            for (int i = 0; i <= loopTo; i++)
            {
                var Belt = BeltList[i];
                if (Belt.Teeth - 0.1d < Teeth & Teeth < Belt.Teeth + 0.1d)
                {
                    if (TypeID == 0)
                    {
                        switch (Belt.TypeD)
                        {
                            case 0:
                            case 1:
                                {
                                    return Belt.Availability;
                                }

                            case 2:
                                {
                                    return -1;
                                }

                            default:
                                {
                                    break;
                                }
                        }
                    }

                    // Reached for every TypeID other than 0, and for TypeID 0 only when TypeD was
                    // outside 0 to 2.
                    switch (Belt.TypeD)
                    {
                        case 1:
                        case 2:
                            {
                                return Belt.Availability;
                            }

                        case 0:
                            {
                                return -1;
                            }
                    }
                }
            }

            return -1;
        }

        /// <summary>
        /// Base version returns null; GetBeltImg returns whatever this gives for the matching belt.
        /// </summary>
        public virtual ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            return null;
        }

        /// <summary>
        /// Returns the file list for the first belt within 0.1 teeth of Teeth. The search stops at
        /// that belt even when its TypeD does not suit the drive type, and the empty list is then
        /// returned. When the belt does suit, the result comes from GetBeltFileName, which is null
        /// in this class.
        /// </summary>
        public virtual ArrayList GetBeltImg(int TypeID, int SpecId, int ProfileID, double Teeth)
        {
            ArrayList retValue = new ArrayList();
            Profile profile;
            profile = GetProfile(ProfileID);

            int loopTo = checked(profile.BeltList.Count - 1);
            for (int i = 0; i <= loopTo; i++)
            {
                var Belt = profile.BeltList[i];
                if (Belt.Teeth - 0.1d < Teeth & Teeth < Belt.Teeth + 0.1d)
                {
                    if (TypeID == 0)
                    {
                        if (Belt.TypeD == 0 | Belt.TypeD == 1)
                        {
                            retValue = GetBeltFileName(TypeID, Belt.Availability);
                        }
                    }
                    else
                    {
                        // Because | binds tighter than &&, this reads as TypeID 1 with TypeD 1 or
                        // 2; a TypeID other than 0 or 1 never matches.
                        if (TypeID == 1 && Belt.TypeD == 1 | Belt.TypeD == 2)
                        {
                            retValue = GetBeltFileName(TypeID, Belt.Availability);
                        }
                    }

                    return retValue;
                }
            }

            return retValue;
        }
    }
}
