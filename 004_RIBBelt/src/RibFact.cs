/*
 * Loads three factor tables from an XML master file into dictionaries keyed by the integer Idx
 * attribute, then sums entries from them into a total service factor. GetMst fills the Ke and Ki
 * lists and the Less and More Ko tables; GetSF only looks keys up in them, so every key a
 * ServiceFactor choice uses must exist there. The tables are never cleared, so a second GetMst on
 * the same instance meets the Ko rows it already holds and rejects them as duplicates.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using ClassLibrary;

namespace RIB_Belt
{
    /// <summary>
    /// Service-factor tables of the ribbed belt, read from the RIB_Fact master file. GetMst must run
    /// before GetSF.
    /// </summary>
    [Serializable()]
    public class RibFact : GarneLor.TGFact
    {
        /// <summary>
        /// One row of base factors, one per running-time choice 1, 2 and 3; any other non-zero
        /// running time reads hr3. The new modifier hides a base-class member of the same name.
        /// </summary>
        [Serializable()]
        public new struct Ko
        {
            public double hr1;
            public double hr2;
            public double hr3;
        }

        /// <summary>
        /// Less serves driving unit 1 and More every other non-zero driving unit; both are keyed by
        /// application.
        /// </summary>
        [Serializable()]
        public new struct KoList
        {
            public Dictionary<int, Ko> Less;
            public Dictionary<int, Ko> More;
        }

        /// <summary>
        /// Added once for each chosen use environment.
        /// </summary>
        private Dictionary<int, double> _KeList;
        /// <summary>
        /// Multiplied by the idler count of each idler kind.
        /// </summary>
        private Dictionary<int, double> _KiList;
        private KoList _KoList;

        /// <summary>
        /// _KoList is a struct field, so its dictionaries can be assigned in place here; if they
        /// were left null, ReadKo's ContainsKey would throw NullReferenceException.
        /// </summary>
        public RibFact()
        {
            _KeList = new Dictionary<int, double>();
            _KiList = new Dictionary<int, double>();
            _KoList.Less = new Dictionary<int, Ko>();
            _KoList.More = new Dictionary<int, Ko>();
        }

        /// <summary>
        /// Reads the factor file. Errors carry the file name and the node being read.
        /// </summary>
        public void GetMst()
        {
            XmlNode el = null;
            // Set before each read so the catch blocks can report which node failed; ReadKo and
            // ReadHr take it by ref for the same reason.
            string nodeName = "";
            string value;
            string attr;
            string fileName = My.MyProject.Application.Info.DirectoryPath + "/Mst/RIB_Belt/" + My.Resources.ResourceNames1.RIB_Fact;
            string fName = Path.GetFileName(fileName);
            try
            {
                XmlDocument doc = FileXML.LoadXML(fileName);
                nodeName = "RibFactor";
                FileXML.chkItem(doc, ref el, nodeName);

                nodeName = "KeList";
                XmlElement keListNode = FileXML.getNode((XmlElement)el, nodeName);
                nodeName = "Ke";
                // Each Ke element gives a numeric value and an Idx attribute, and the Idx is
                // checked against the keys already read before Add.
                foreach (XmlElement keElement in FileXML.getNodeList(keListNode, nodeName))
                {
                    nodeName = "Ke";
                    value = FileXML.getValue(keElement);
                    Check.IsNum2(value, 0);
                    nodeName = "Idx";
                    FileXML.hasAttribute(keElement, nodeName);
                    attr = FileXML.getAttribute(keElement, nodeName);
                    Check.IsNum2(attr, 2);
                    Check.chkDup(attr, _KeList);
                    _KeList.Add(Utils.ToInt(attr), Utils.ToDouble(value));
                }

                nodeName = "KiList";
                XmlElement kiListNode = FileXML.getNode((XmlElement)el, nodeName);
                nodeName = "Ki";
                foreach (XmlElement kiElement in FileXML.getNodeList(kiListNode, nodeName))
                {
                    nodeName = "Ki";
                    value = FileXML.getValue(kiElement);
                    Check.IsNum2(value, 0);
                    nodeName = "Idx";
                    FileXML.hasAttribute(kiElement, nodeName);
                    attr = FileXML.getAttribute(kiElement, nodeName);
                    Check.IsNum2(attr, 2);
                    Check.chkDup(attr, _KiList);
                    _KiList.Add(Utils.ToInt(attr), Utils.ToDouble(value));
                }

                nodeName = "KoList";
                XmlElement koListNode = FileXML.getNode((XmlElement)el, nodeName);
                nodeName = "Ko";
                XmlElement koNode = FileXML.getNode(koListNode, nodeName);
                // Less rows are read before More rows. nodeName is left at the last attribute
                // read, and that is the name the catch blocks report.
                ReadKo(koNode, "Less", _KoList.Less, ref nodeName);
                ReadKo(koNode, "More", _KoList.More, ref nodeName);
            }
            catch (NoItemException)
            {
                // Each handler throws the same exception type again, now with the file name
                // (without its directory) and the node being read, so a broken master is reported
                // by file and element.
                throw new NoItemException(fName, nodeName);
            }
            catch (ValueNothingException)
            {
                throw new ValueNothingException(fName, nodeName);
            }
            catch (InvaildDataException)
            {
                throw new InvaildDataException(fName, nodeName);
            }
            catch (DataDuplicateException)
            {
                throw new DataDuplicateException(fName, nodeName);
            }
        }

        /// <summary>
        /// Reads the Less or More rows (Idx, hr1 to hr3) of the Ko node into list.
        /// </summary>
        private static void ReadKo(XmlElement koNode, string item, Dictionary<int, Ko> list, ref string nodeName)
        {
            nodeName = item;
            foreach (XmlElement koElement in FileXML.getNodeList(koNode, item))
            {
                Ko ko = new Ko();
                nodeName = "Idx";
                FileXML.hasAttribute(koElement, nodeName);
                string attr = FileXML.getAttribute(koElement, nodeName);
                Check.IsNum2(attr, 2);
                // The key is checked before hr1 to hr3 are read, so a repeated Idx is reported
                // while nodeName is still Idx.
                if (list.ContainsKey(Utils.ToInt(attr)))
                    throw new DataDuplicateException();
                ko.hr1 = ReadHr(koElement, "hr1", ref nodeName);
                ko.hr2 = ReadHr(koElement, "hr2", ref nodeName);
                ko.hr3 = ReadHr(koElement, "hr3", ref nodeName);
                list.Add(Utils.ToInt(attr), ko);
            }
        }

        private static double ReadHr(XmlElement koElement, string item, ref string nodeName)
        {
            nodeName = item;
            FileXML.hasAttribute(koElement, nodeName);
            string value = FileXML.getAttribute(koElement, nodeName);
            Check.IsNum2(value, 0);
            return Utils.ToDouble(value);
        }

        /// <summary>
        /// Total service factor: the application's base factor for the driving unit and running
        /// time, plus one Ke per use environment and Ki times the count per idler kind, rounded to
        /// one decimal. 0 while any of application, driving unit or running time is unset.
        /// </summary>
        public double GetSF(ServiceFactor SF)
        {
            if (SF.Application == 0 || SF.RunningTime == 0 || SF.DrivingUnit == 0)
                return 0;
            // Worked case: Application 2, DrivingUnit 2 and RunningTime 3 pick More[2].hr3. Adding
            // Ke[4] and two idlers of kind 2, the test gets 1.4 + 0.2 + 0.1 × 2 = 1.8.
            Dictionary<int, Ko> koList = SF.DrivingUnit == 1 ? _KoList.Less : _KoList.More;
            // A choice with no row here throws KeyNotFoundException, and so do the Ke and Ki
            // lookups below.
            Ko ko = koList[SF.Application];
            double total = SF.RunningTime == 1 ? ko.hr1 : SF.RunningTime == 2 ? ko.hr2 : ko.hr3;
            foreach (int env in SF.UseEnvironments)
                total += _KeList[env];
            foreach (GarneLor.NumberOfIdlers idler in SF.GetNumberOfIdlers())
                total += _KiList[idler.Idx] * idler.Num;
            // AwayFromZero sends a midpoint upward: 1.25 becomes 1.3, where the default banker's
            // rounding would give 1.2.
            return Math.Round(total, 1, MidpointRounding.AwayFromZero);
        }
    }
}
