/*
 * Builds a flat list of timing-belt selection rows in the constructor and answers lookups against
 * it. The rows come from a region-specific XML file, chosen by config.UIArea. Each Spec element is
 * read twice: once for profiles with a NameS attribute (TypeID 0) and once for profiles with a
 * NameD attribute (TypeID 1). Every row gets running Spec_Id and Profile_Id numbers alongside the
 * SpecID and ProfileID read from the file. TypeSelect and SpecSelect filter the list, SpecID and
 * ProfileID turn running numbers back into file IDs, and FlashLog dumps the list as text. If
 * loading fails, the list stays empty, so lookups return an empty list or 0.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Xml;
using ClassLibrary;
using GarneLor.My.Resources;
namespace GarneLor
{
    public class BeltSelectC
    {
        /// <summary>
        /// Filled only by the constructor. Rows are kept in pass order, all TypeID 0 rows and then
        /// all TypeID 1 rows, and in document order of specs and profiles within a pass.
        /// </summary>
        private List<BeltSelect> al;
        /// <summary>
        /// Returns a new list of the rows whose TypeID matches, in list order. An unknown TypeID
        /// gives an empty list, not null. The local al hides the field, which is why the field is
        /// reached through this.al.
        /// </summary>
        public List<BeltSelect> TypeSelect(int TypeID)
        {
            int i;
            List<BeltSelect> al = new List<BeltSelect>();
            var loopTo = this.al.Count - 1;
            for (i = 0; i <= loopTo; i++)
            {
                BeltSelect c = this.al[i];
                if (c.TypeID == TypeID)
                {
                    al.Add(c);
                }
            }
            return al;
        }

        /// <summary>
        /// Spec_Id is the running number set by the constructor, not the file's SpecID, so this
        /// returns one spec's profiles from one pass only. For example, Spec_Id 1 returns
        /// first-pass rows only.
        /// </summary>
        public List<BeltSelect> SpecSelect(int Spec_Id)
        {
            int i;
            List<BeltSelect> al = new List<BeltSelect>();
            var loopTo = this.al.Count - 1;
            for (i = 0; i <= loopTo; i++)
            {
                BeltSelect c = this.al[i];
                if (c.Spec_Id == Spec_Id)
                {
                    al.Add(c);
                }
            }

            return al;
        }

        /// <summary>
        /// Turns a running Spec_Id into the SpecID attribute of its Spec element by taking the
        /// first matching row. Returns 0 when no row matches, including when the list is empty.
        /// </summary>
        public int SpecID(int Spec_Id)
        {
            int i;
            var loopTo = al.Count - 1;
            for (i = 0; i <= loopTo; i++)
            {
                BeltSelect c = this.al[i];
                if (c.Spec_Id == Spec_Id)
                {
                    return c.SpecID;
                }
            }

            return 0;
        }

        /// <summary>
        /// Turns a running Profile_Id into the ProfileID attribute read from the file. Profile_Id
        /// goes up once per row, so at most one row matches; returns 0 when none does.
        /// </summary>
        public int ProfileID(int Profile_Id)
        {
            int i;
            var loopTo = this.al.Count - 1;
            for (i = 0; i <= loopTo; i++)
            {
                BeltSelect c = this.al[i];
                if (c.Profile_Id == Profile_Id)
                {
                    return c.ProfileID;
                }
            }

            return 0;
        }

        public BeltSelectC()
        {
            al = new List<BeltSelect>();
            var xBS = new XmlDocument();
            var xix = new XmlDocument();
            var xSpec = new XmlDocument();
            int cK, cP, iType;
            string sName, kName;
            string xpath;
            XmlElement xel;
            int kID;
            XmlNode cNd, cNd1;
            int iSpecID;
            string sSpec, sSpec_Name, sType_Name;
            XmlElement xe;
            int iSpec_ID;
            XmlNode xn;
            XmlNodeList xSpecs0;
            string cFn;
            int iProfile_ID;
            string sProfile_Name;
            try
            {
                cFn = "";
                // UIArea values "1" to "4" pick one of four data files under the application
                // directory. Null becomes "" and, like any other value, falls to the default
                // branch, which leaves the list empty and returns without reading a file.
                switch (config.UIArea ?? "")
                {
                    case "1":
                        {
                            cFn = GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.GarneLor_jp;
                            break;
                        }
                    case "2":
                        {
                            cFn = GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.GarneLor_euro;
                            break;
                        }
                    case "3":
                        {
                            cFn = GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.GarneLor_nam;
                            break;
                        }
                    case "4":
                        {
                            cFn = GarneLor.My.MyProject.Application.Info.DirectoryPath + GarneLor.My.Resources.ResourceNames1.GarneLor_oth;
                            break;
                        }

                    default:
                        {
                            this.al.Clear();
                            return;
                        }
                }

                xBS.Load(cFn);
                xSpecs0 = xBS.SelectNodes("TimingBelt/Specs/Spec");
                // cK and cP are set once and keep counting through both passes, so second-pass
                // numbers carry on instead of restarting. Example: if two specs have 3 and 2 NameS
                // profiles, the first pass gives Spec_Id 1 and 2 and Profile_Id 1 to 5. If the
                // first spec also has 2 NameD profiles, the second pass gives Spec_Id 3 and
                // Profile_Id 6 and 7.
                cK = 0;
                cP = 0;
                iType = 0;
                sType_Name = GarneLor.My.Resources.ResourceNames1.cboType_1;  // シングル
                sName = GarneLor.My.Resources.ResourceNames1.SpecName;
                foreach (XmlNode xn1 in xSpecs0)
                {
                    xn = xn1;
                    xe = (XmlElement)xn;
                    sSpec_Name = xe.GetAttribute(sName);
                    iSpec_ID = Conversions.ToInteger(xe.GetAttribute("SpecID"));
                    // Re-parses the Spec's inner XML as a separate document, so Profiles/Profile
                    // and the // search below see only this spec's profiles. The load throws if
                    // the inner XML lacks exactly one root element.
                    xix.LoadXml(xn.InnerXml);
                    var xPro = xix.SelectNodes("Profiles/Profile/@NameS");
                    // A spec adds to cK only when it has at least one profile name in this pass,
                    // so a spec without one gets no Spec_Id and no rows.
                    if (xPro.Count > 0)
                    {
                        cK += 1;
                    }

                    foreach (XmlNode cNd1s in xPro)
                    {
                        cNd = cNd1s;
                        cP += 1;
                        iSpecID = cK;
                        iProfile_ID = cP;
                        sProfile_Name = cNd.InnerText;
                        // Finds the Profile element by name to read its ProfileID. If two profiles
                        // in one spec share a name, SelectSingleNode returns the first, so both
                        // rows get that element's ProfileID.
                        xpath = "//Profile[@NameS='" + sProfile_Name + "']";
                        xel = (XmlElement)xix.SelectSingleNode(xpath);
                        // Conversions.ToInteger throws on a value that is not a number. That sends
                        // control to the catch block and throws away every row built so far.
                        kID = Conversions.ToInteger(xel.GetAttribute("ProfileID"));
                        {
                            var withBlock = new BeltSelect();
                            withBlock.Profile_Id = iProfile_ID;
                            withBlock.ProfileID = kID;
                            withBlock.Profile_Name = sProfile_Name;
                            withBlock.Spec_Id = iSpecID;
                            withBlock.SpecID = iSpec_ID;
                            withBlock.Spec_Name = sSpec_Name;
                            withBlock.TypeID = iType;
                            withBlock.Type_Name = sType_Name;
                            al.Add(withBlock);
                        }
                    }
                }

                // The second pass walks the same Spec nodes again, reading NameD instead of NameS
                // and tagging rows with TypeID 1. Both passes take Type_Name from the same
                // resource string.
                iType = 1;
                sType_Name = GarneLor.My.Resources.ResourceNames1.cboType_1;
                foreach (XmlNode xn2 in xSpecs0)
                {
                    xn = xn2;
                    xe = (XmlElement)xn;
                    sSpec_Name = xe.GetAttribute(sName);
                    iSpec_ID = Conversions.ToInteger(xe.GetAttribute("SpecID"));
                    xix.LoadXml(xn.InnerXml);
                    var xPro = xix.SelectNodes("Profiles/Profile/@NameD");
                    if (xPro.Count > 0)
                    {
                        cK += 1;
                    }
                    
                    foreach (XmlNode cNd1s1 in xPro)
                    {
                        cNd1 = cNd1s1;
                        cP += 1;
                        iSpecID = cK;
                        iProfile_ID = cP;
                        sProfile_Name = cNd1.InnerText;
                        xpath = "//Profile[@NameD='" + sProfile_Name + "']";
                        xel = (XmlElement)xix.SelectSingleNode(xpath);
                        kID = Conversions.ToInteger(xel.GetAttribute("ProfileID"));
                        {
                            var withBlock = new BeltSelect();
                            withBlock.Profile_Id = iProfile_ID;
                            withBlock.ProfileID = kID;
                            withBlock.Profile_Name = sProfile_Name;
                            withBlock.Spec_Id = iSpecID;
                            withBlock.SpecID = iSpec_ID;
                            withBlock.Spec_Name = sSpec_Name;
                            withBlock.TypeID = iType;
                            withBlock.Type_Name = sType_Name;
                            al.Add(withBlock);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception while loading, such as a missing file or malformed XML, removes
                // rows already added, so a partial list is never kept. The exception is swallowed
                // and the constructor returns normally.
                this.al.Clear();
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Builds a CRLF-separated text dump of every row between header and footer lines, with
        /// each field line indented five spaces. With an empty list, only the two header lines and
        /// the footer line are returned.
        /// </summary>
        public string FlashLog()
        {
            var sb = new System.Text.StringBuilder();
            string nb;
            nb = "     ";
            sb.Append("Class BeltSelectC >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("ベルト選択リスト:al").Append("\r\n");
            foreach (var detailDr in al)
            {
                sb.Append(nb).Append("----->>").Append("\r\n");
                sb.Append(nb).Append("タイプ(0:シングル 1:ダブル) TypeID:").Append(detailDr.TypeID.ToString()).Append("\r\n");
                sb.Append(nb).Append("タイプ Type_Name:").Append(detailDr.Type_Name).Append("\r\n");
                sb.Append(nb).Append("連番 Spec_Id:").Append(detailDr.Spec_Id.ToString()).Append("\r\n");
                sb.Append(nb).Append("仕様番号 SpecID:").Append(detailDr.SpecID.ToString()).Append("\r\n");
                sb.Append(nb).Append("仕様名 Spec_Name:").Append(detailDr.Spec_Name.ToString()).Append("\r\n");
                sb.Append(nb).Append("連番 Profile_Id:").Append(detailDr.Profile_Id.ToString()).Append("\r\n");
                sb.Append(nb).Append("歯形番号(仕様毎) ProfileID:").Append(detailDr.ProfileID.ToString()).Append("\r\n");
                sb.Append(nb).Append("歯形名 Profile_Name:").Append(detailDr.Profile_Name.ToString()).Append("\r\n");
                sb.Append(nb).Append("<<-----").Append("\r\n");
            }

            sb.Append("Class BeltSelectC <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();
        }
    }
}
