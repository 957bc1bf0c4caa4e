/*
 * Loads rib-belt master data from an XML file chosen by a region code into a dictionary of specs
 * keyed by spec ID, each holding forms keyed by form ID, and answers lookups, belt names, power
 * and selection checks from it. GetMst must run, or a filled dictionary must be passed to the
 * constructor, before any lookup, because every accessor reads _BeltSpecs by key and throws on an
 * unknown ID. The current SpecID is shared state read by GetSpec, GetForms and the one-argument
 * get_GetForm, and its setter accepts only IDs already loaded. The calculation methods are virtual
 * and combine per-form coefficients with caller-supplied speeds, diameters and loads. RibBeltBean
 * and SelectCondBean carry the IDs and operating values into those methods.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Microsoft.VisualBasic.CompilerServices;

using ClassLibrary;
using Utils = ClassLibrary.Utils;
/// <summary>
/// RibBelt -  RIB-BELTクラス
/// </summary>

namespace RIB_Belt
{
    /// <summary>
    /// Holds the spec table plus a current spec and form selection; the table only grows, and
    /// nothing in this class removes entries.
    /// </summary>
    [Serializable]
    public class RibBelt
    {
        /// <summary>
        /// Has no setter here, so AreaID stays null unless a subclass or other code inside the
        /// class assigns it.
        /// </summary>
        private string _AreaID;

        /// <summary>
        /// Spec ID to Spec; each Spec's Forms maps form ID to Form. GetMst adds to it, and it is
        /// protected so subclasses can read or fill it directly.
        /// </summary>
        protected Dictionary<int, Spec> _BeltSpecs;

        /// <summary>
        /// Starts at 0, so GetSpec and GetForms throw unless spec 0 exists or SpecID has been set
        /// to a loaded ID.
        /// </summary>
        private int _SpecID;
        private int _FormID;

        /// <summary>
        /// Set by get_MstFilePath even when the file then turns out to be missing, so it holds the
        /// last path tried.
        /// </summary>
        private string _MstFilePath;

        /// <summary>
        /// Starts with an empty table; GetMst must be called to populate it.
        /// </summary>
        public RibBelt()
        {
            _SpecID = 0;
            _FormID = 0;
            _BeltSpecs = new Dictionary<int, Spec>();
        }

        /// <summary>
        /// Stores the given dictionary reference itself, so later GetMst calls add to the caller's
        /// dictionary and the caller's changes show here; a null argument is stored and every later
        /// lookup fails.
        /// </summary>
        public RibBelt(Dictionary<int, Spec> mst)
        {
            _SpecID = 0;
            _FormID = 0;
            _BeltSpecs = mst;
        }

        public string AreaID
        {
            get { return _AreaID; }
        }

        public Dictionary<int, Spec> GetSpecs
        {
            get { return _BeltSpecs; }
        }

        /// <summary>
        /// Delegates to the indexer with the current _SpecID, so it throws the same plain Exception
        /// when that ID is not loaded.
        /// </summary>
        public Spec GetSpec
        {
            get { return this[_SpecID]; }
        }

        /// <summary>
        /// Returns the Spec for an ID, throwing a plain Exception rather than KeyNotFoundException
        /// when the ID is absent.
        /// </summary>
        public Spec this[int SpecId]
        {
            get
            {
                if (!_BeltSpecs.ContainsKey(SpecId))
                {
                    throw new Exception();
                }
                return _BeltSpecs[SpecId];
            }
        }

        /// <summary>
        /// Reads the forms of the current SpecID; an unknown form ID used on the returned
        /// dictionary raises KeyNotFoundException.
        /// </summary>
        public Dictionary<int, Form> GetForms
        {
            get { return this[SpecID].Forms; }
        }

        /// <summary>
        /// Has the side effect of changing the current SpecID, so later calls to GetSpec, GetForms
        /// and get_GetForm(int) use this spec; an unloaded ID throws from the setter before
        /// anything changes.
        /// </summary>
        public Dictionary<int, Form> get_GetForms(int wSpecID)
        {
            SpecID = wSpecID;
            return this[SpecID].Forms;
        }

        /// <summary>
        /// Looks the form up in the current spec only; use the two-argument overload to avoid
        /// depending on the stored selection.
        /// </summary>
        public Form get_GetForm(int wFormID)
        {
            return this[SpecID].Forms[wFormID];
        }

        public Form get_GetForm(int wSpecID, int wFormID)
        {
            return this[wSpecID].Forms[wFormID];
        }

        /// <summary>
        /// The setter validates against the loaded table, so it must run after GetMst; for example,
        /// with specs 1 and 2 loaded, setting 3 throws and _SpecID keeps its old value.
        /// </summary>
        public int SpecID
        {
            get { return _SpecID; }
            set
            {
                if (!_BeltSpecs.ContainsKey(value))
                {
                    throw new Exception();
                }
                _SpecID = value;
            }
        }

        /// <summary>
        /// Unlike SpecID, FormID is stored without checking that the form exists.
        /// </summary>
        public int FormID
        {
            get { return _FormID; }
            set { _FormID = value; }
        }

        /// <summary>
        /// Chooses the Japanese name when the configured UI language is "1" and the English name
        /// for any other value; it reads the dictionary directly, so a missing ID raises
        /// KeyNotFoundException.
        /// </summary>
        public string get_SpecNm(int SpecID)
        {
            Spec ws = _BeltSpecs[SpecID];
            if (ClassLibrary.config.UILanguage == "1")
            {
                return ws.NameJp;
            }
            else
            {
                return ws.NameEn;
            }
        }

        /// <summary>
        /// Maps region codes "1", "2" and "3" to resource file names and throws NotExistsException
        /// for any other code; the Standard argument does not affect the result.
        /// </summary>
        public string get_MstFilePath(string area, int Standard = 0)
        {
            string fname = "";
            switch (area)
            {
                case "1":
                    fname = global::RIB_Belt.My.Resources.ResourceNames1.RIB_Belt_jp;
                    break;
                case "2":
                    fname = global::RIB_Belt.My.Resources.ResourceNames1.RIB_Belt_euro;
                    break;
                case "3":
                    fname = global::RIB_Belt.My.Resources.ResourceNames1.RIB_Belt_nam;
                    break;
                default:
                    throw new ClassLibrary.NotExistsException("MasterFile");
            }

            // The path is the application directory plus a fixed Mst/RIB_Belt subfolder, so the
            // master files must be deployed beside the executable.
            _MstFilePath = global::RIB_Belt.My.MyProject.Application.Info.DirectoryPath + "/Mst/RIB_Belt/" + fname;
            if (System.IO.File.Exists(_MstFilePath) == false)
            {
                throw new NotExistsException(fname);
            }

            return _MstFilePath;
        }

        /// <summary>
        /// Parses every Spec and its Forms and adds them to _BeltSpecs; each spec is added as soon
        /// as it is complete, so an error part way leaves the earlier specs loaded. A second call
        /// with the same file fails on duplicate spec IDs.
        /// </summary>
        public void GetMst(string area, int stand)
        {
            var doc = new System.Xml.XmlDocument();
            // item always names the element or attribute being read, so the catch blocks can
            // report which entry in which file failed.
            var item = "";
            XmlNode node = null;

            // Resolving the path runs before the try block, so its NotExistsException propagates
            // unchanged rather than being rewrapped with the file name.
            string fname = get_MstFilePath(area, stand);  //fnameにファイルのフルパスを設定
            string mstnm = System.IO.Path.GetFileName(fname);
            try
            {
                doc = ClassLibrary.FileXML.LoadXML(fname);

                item = "RibBelt";
                // Checks that the root item exists and returns it through node, which the Specs
                // check then uses.
                ClassLibrary.FileXML.chkItem(doc, ref node, item);

                item = "Specs";
                ClassLibrary.FileXML.chkItem(node, item);
                item = "Spec";
                // The Spec list is taken from the whole document rather than from the Specs node
                // found above.
                var nodelist = ClassLibrary.FileXML.getNodeList(doc, item);

                string value = "";
                foreach (XmlElement specsnode in nodelist)
                {
                    Spec spec = new Spec();

                    item = "SpecID";
                    ClassLibrary.FileXML.hasAttribute(specsnode, item);
                    value = ClassLibrary.FileXML.getAttribute(specsnode, item);
                    // The spec ID must pass IsNum2 with argument 2 before it is converted to an
                    // int key.
                    ClassLibrary.Check.IsNum2(value, 2);
                    int intSpecID = ClassLibrary.Utils.ToInt(value);

                    item = "NameJP";
                    ClassLibrary.FileXML.hasAttribute(specsnode, item);
                    value = ClassLibrary.FileXML.getAttribute(specsnode, item);
                    spec.NameJp = value;

                    item = "NameEN";
                    ClassLibrary.FileXML.hasAttribute(specsnode, item);
                    value = ClassLibrary.FileXML.getAttribute(specsnode, item);

                    // English names for which IsZenkaku returns true are rejected as invalid data,
                    // and the same rule applies to form names below.
                    if (ClassLibrary.Utils.IsZenkaku(value))
                    {
                        throw new ClassLibrary.InvaildDataException();
                    }

                    spec.NameEn = value;

                    item = "Forms";
                    var formsnode = ClassLibrary.FileXML.getNode(specsnode, item);
                    item = "Form";
                    var formnodelist = ClassLibrary.FileXML.getNodeList(formsnode, item);

                    // Each spec gets a fresh form dictionary, so form IDs only need to be unique
                    // within one spec.
                    spec.Forms = new Dictionary<int, Form>();
                    foreach (XmlElement formnode in formnodelist)
                    {
                        Form form = new Form();

                        item = "FormID";
                        ClassLibrary.FileXML.hasAttribute(formnode, item);
                        value = ClassLibrary.FileXML.getAttribute(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 2);
                        // Form IDs are converted with VB Conversions while spec IDs above use
                        // Utils.ToInt; both must first pass IsNum2 with argument 2.
                        int intFormID = Conversions.ToInteger(value);

                        item = "Name";
                        ClassLibrary.FileXML.hasAttribute(formnode, item);
                        value = ClassLibrary.FileXML.getAttribute(formnode, item);

                        if (ClassLibrary.Utils.IsZenkaku(value))
                        {
                            throw new ClassLibrary.InvaildDataException();
                        }
                        form.Name = value;

                        // Each numeric child element is checked for presence, read as text,
                        // validated with IsNum2(value, 0) and only then converted, so a missing
                        // element raises NoItemException and a bad value raises from the check
                        // before conversion.
                        item = "Diff1";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Diff1 = Conversions.ToDouble(value);

                        item = "Diff2";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Diff2 = Conversions.ToDouble(value);

                        item = "Diff3";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Diff3 = Conversions.ToDouble(value);

                        item = "BeltWeight";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.BeltWeight = Conversions.ToDouble(value);

                        item = "MinPulley";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MinPulley = Conversions.ToDouble(value);

                        item = "MinIdlerPulley";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MinIdlerPulley = Conversions.ToDouble(value);

                        item = "MaxRpm";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MaxRpm = Conversions.ToDouble(value);

                        // MinLimit, MaxLimit and Kfact are child nodes whose coefficients are
                        // stored as attributes, unlike the element values read above.
                        item = "MinLimit";
                        var minlimitnode = ClassLibrary.FileXML.getNode(formnode, item);

                        item = "Limit1";
                        ClassLibrary.FileXML.hasAttribute(minlimitnode, item);
                        value = ClassLibrary.FileXML.getAttribute(minlimitnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MinLimit.Limit1 = Conversions.ToDouble(value);

                        item = "Limit2";
                        ClassLibrary.FileXML.hasAttribute(minlimitnode, item);
                        value = ClassLibrary.FileXML.getAttribute(minlimitnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MinLimit.Limit2 = Conversions.ToDouble(value);

                        item = "MaxLimit";
                        var maxlimitnode = ClassLibrary.FileXML.getNode(formnode, item);

                        item = "Limit1";
                        ClassLibrary.FileXML.hasAttribute(maxlimitnode, item);
                        value = ClassLibrary.FileXML.getAttribute(maxlimitnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MaxLimit.Limit1 = Conversions.ToDouble(value);

                        item = "Limit2";
                        ClassLibrary.FileXML.hasAttribute(maxlimitnode, item);
                        value = ClassLibrary.FileXML.getAttribute(maxlimitnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.MaxLimit.Limit2 = Conversions.ToDouble(value);

                        item = "Kfact";
                        var kfactnode = ClassLibrary.FileXML.getNode(formnode, item);

                        item = "K1";
                        ClassLibrary.FileXML.hasAttribute(kfactnode, item);
                        value = ClassLibrary.FileXML.getAttribute(kfactnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Kfact.K1 = Conversions.ToDouble(value);

                        item = "K2";
                        ClassLibrary.FileXML.hasAttribute(kfactnode, item);
                        value = ClassLibrary.FileXML.getAttribute(kfactnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Kfact.K2 = Conversions.ToDouble(value);

                        item = "K3";
                        ClassLibrary.FileXML.hasAttribute(kfactnode, item);
                        value = ClassLibrary.FileXML.getAttribute(kfactnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.Kfact.K3 = Conversions.ToDouble(value);

                        item = "K4";
                        // データ不備対応
                        try
                        {
                            // K4 may be absent: value is preset to "0", and when a NoItemException
                            // is caught it keeps whatever it held when the exception was raised,
                            // so a missing attribute yields K4 = 0.
                            value = 0.ToString();
                            ClassLibrary.FileXML.hasAttribute(kfactnode, item);
                            value = ClassLibrary.FileXML.getAttribute(kfactnode, item);
                            ClassLibrary.Check.IsNum2(value, 0);
                        }
                        catch (ClassLibrary.NoItemException ex)
                        {
                        }

                        // Conversion happens outside the inner try, so a K4 value that fails with
                        // any exception other than NoItemException still reaches the outer
                        // handlers.
                        form.Kfact.K4 = Conversions.ToDouble(value);

                        item = "BeltList";
                        var beltlistnode = ClassLibrary.FileXML.getNode(formnode, item);
                        item = "Belt";
                        var beltnodelist = ClassLibrary.FileXML.getNodeList(beltlistnode, item);

                        // Belts are kept in file order; LengthFact and GetStdBeltNames rely on
                        // that order, and LengthFact reads index 0, so a form with no Belt entries
                        // makes it throw.
                        var beltlist = new List<BeltList>();
                        foreach (XmlElement beltnode in beltnodelist)
                        {
                            BeltList belt = new BeltList();

                            item = "in";
                            // The inch attribute is optional and defaults to 0, which
                            // MakeStdBeltName then prints as the leading number; the mm attribute
                            // is required.
                            value = 0.ToString();
                            if (ClassLibrary.FileXML.IsAttribute(beltnode, item))
                            {
                                value = ClassLibrary.FileXML.getAttribute(beltnode, item);
                                ClassLibrary.Check.IsNum2(value, 0);
                            }
                            belt.inch = Conversions.ToDouble(value);

                            item = "mm";
                            ClassLibrary.FileXML.hasAttribute(beltnode, item);
                            value = ClassLibrary.FileXML.getAttribute(beltnode, item);
                            ClassLibrary.Check.IsNum2(value, 0);
                            belt.mm = Conversions.ToDouble(value);

                            beltlist.Add(belt);
                        }
                        form.BeltList = beltlist;

                        item = "ValueY";
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.ValueY = Conversions.ToDouble(value);

                        // item is set to FormID so a duplicate is reported under that name, and
                        // the check comes only after the whole form has been parsed, so a parse
                        // error in the duplicate form is reported first.
                        item = "FormID";
                        if (spec.Forms.ContainsKey(intFormID))
                        {
                            throw new ClassLibrary.DataDuplicateException();
                        }

                        // 最大ベルト速度
                        item = "BeltSpeedLimit";
                        // BeltSpeedLimit is still read after the duplicate check and before the
                        // form is added, so a missing value here also rejects the whole form.
                        ClassLibrary.FileXML.chkItem(formnode, item);
                        value = ClassLibrary.FileXML.getValue(formnode, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        form.BeltSpeedLimit = Conversions.ToDouble(value);

                        //　　基本動力値表
                        item = "BasicPowerTable";
                        var basicPowerDate = ClassLibrary.FileXML.getNode(formnode, item);
                        // The basic power table always ends up holding exactly one entry per form,
                        // built from the single BasicPowerTable node.
                        var BasicPowerForm = new List<BasicPowerTable>();
                        var basicPower = new BasicPowerTable();
                        item = "MinPulley";
                        ClassLibrary.FileXML.chkItem(basicPowerDate, item);
                        value = ClassLibrary.FileXML.getValue(basicPowerDate, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        basicPower.MinPulley = Conversions.ToDouble(value);
                        item = "MaxPulley";
                        ClassLibrary.FileXML.chkItem(basicPowerDate, item);
                        value = ClassLibrary.FileXML.getValue(basicPowerDate, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        basicPower.MaxPulley = Conversions.ToDouble(value);
                        item = "RpmLimit";
                        ClassLibrary.FileXML.chkItem(basicPowerDate, item);
                        value = ClassLibrary.FileXML.getValue(basicPowerDate, item);
                        ClassLibrary.Check.IsNum2(value, 0);
                        // RpmLimit is converted to an integer while the other table values are
                        // doubles.
                        basicPower.RpmLimit = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(value);
                        BasicPowerForm.Add(basicPower);
                        form.BasicPowerTable = BasicPowerForm;

                        spec.Forms.Add(intFormID, form);
                    }

                    // As with forms, item is renamed so a duplicate spec ID is reported as SpecID.
                    item = "SpecID";
                    if (_BeltSpecs.ContainsKey(intSpecID))
                    {
                        throw new ClassLibrary.DataDuplicateException();
                    }
                    //累積
                    _BeltSpecs.Add(intSpecID, spec);   //ドキュメントのデータをRibBeltへコピー
                }

            }
            catch (ClassLibrary.FileReadException ex)
            {
                // File read errors pass through unchanged.
                throw;
            }
            catch (ClassLibrary.NoItemException ex)
            {
                // Each data exception is rethrown as a new exception carrying the master file name
                // and the current item, so messages say where the bad entry is.
                throw new ClassLibrary.NoItemException(mstnm, item);
            }
            catch (ClassLibrary.ValueNothingException ex)
            {
                throw new ClassLibrary.ValueNothingException(mstnm, item);
            }
            catch (ClassLibrary.InvaildDataException ex)
            {
                throw new ClassLibrary.InvaildDataException(mstnm, item);
            }
            catch (ClassLibrary.DataDuplicateException ex)
            {
                throw new ClassLibrary.DataDuplicateException(mstnm, item);
            }
            catch (Exception ex)
            {
                // Any other exception type, including InvalidCastException from a conversion,
                // passes through without the file name or item.
                throw;
            }
        }

        /// <summary>
        /// Both this and GetStdList return the number of loaded specs, not forms or belts.
        /// </summary>
        public int GetCntSpec()
        {
            return _BeltSpecs.Count;
        }

        public int GetStdList()
        {
            return _BeltSpecs.Count;
        }

        /// <summary>
        /// Reads the table directly, so unknown IDs raise KeyNotFoundException rather than the
        /// indexer's plain Exception.
        /// </summary>
        public double MinPulley(int SpecID, int FormID)
        {
            return _BeltSpecs[SpecID].Forms[FormID].MinPulley;
        }

        /// <summary>
        /// ベルト仕様重量表からベルト重量を求める
        /// </summary>
        public double BeltWeight(RibBeltBean bean)
        {
            // Uses the bean's IDs as keys without validation; unknown IDs raise
            // KeyNotFoundException.
            return _BeltSpecs[bean.SpecID].Forms[bean.FormID].BeltWeight;       //基点値の項目
        }

        /// <summary>
        /// ベルト長さ補正の計算をする
        /// </summary>
        public virtual double LengthFact(RibBeltBean bean, double val)
        {
            // mult_fact and fact are the form-specific constants of the length formula; fact stays
            // 0 for forms other than 1 and 2.
            double mult_fact = 0;
            double fact = 0.0;

            // Rounds the requested length to two decimals with midpoint away from zero, so
            // 1000.005 becomes 1000.01 before it is compared with the belt list.
            val = System.Convert.ToDouble(Utils.Round(new decimal(val), 2, MidpointRounding.AwayFromZero));

            List<BeltList> wsbl = _BeltSpecs[bean.SpecID].Forms[bean.FormID].BeltList;
            // Ldn defaults to the first listed length, which is used when no belt is at or below
            // val.
            BeltList first = wsbl[0];        //[検査4]配列wsblの０(0)番目
            double Ldn = first.mm;
            // Reverse works in place on the list stored in the Form, so the second Reverse must
            // always run afterwards or every later caller sees the belts backwards.
            wsbl.Reverse();
            // Walking the reversed list finds the last entry in file order whose mm is at or below
            // val; with lengths 1000, 1200, 1400 and val 1300, Ldn becomes 1200.
            foreach (var item in wsbl)
            {
                if (item.mm <= val)
                {
                    Ldn = item.mm;
                    break;
                }
            }
            wsbl.Reverse();

            wsbl = null;

            switch (bean.FormID)
            {
                case 1:
                    mult_fact = 1015;
                    fact = 0.4;
                    break;
                case 2:
                    mult_fact = 1400;
                    fact = 0.2;
                    break;
                default:
                    mult_fact = 2100;
                    break;
            }
            // Returns 1 plus the log10 distance of Ldn from mult_fact, both in inches, over log10
            // of mult_fact in inches plus fact; for form 2 with Ldn = 1400 the numerator is 0 and
            // the result is exactly 1, and shorter belts give values below 1.
            return 1
            + (Math.Log10(Ldn / 25.4) - Math.Log10(mult_fact / 25.4))
             / (Math.Log10(mult_fact / 25.4) + fact);
        }

        /// <summary>
        /// 動力値Kr補正用、速度比補正計数を求める
        /// </summary>
        public virtual double KSRFact(List<Layout> LayoutList, Input Input)
        {
            double wkmaxpd, wkmaxrat, wkminrat;
            double wksrf;
            int j, i;
            Layout wl;
            // The two tables are read in parallel: s1 holds descending ratio thresholds and s2 the
            // factor returned for each.
            double[] s1 = new double[] { 1.99, 1.51, 1.34, 1.24, 1.18, 1.12, 1.08, 1.04, 1.01, 1.0 };
            List<double> SrfVal1 = s1.ToList();
            double[] s2 = new double[] { 1.1373, 1.1202, 1.1036, 1.0875, 1.0719, 1.0567, 1.0419, 1.0276, 1.0136, 1.0 };
            List<double> SrfVal2 = s2.ToList();

            wkmaxpd = 0;
            // Index 0 is the reference pulley; mode 0 searches the other layouts for the largest
            // pitch among those whose InOut is not 1 and whose transmitted power is not zero.
            if (Input.InputMode == 0)
            {

                for (j = 1; j <= LayoutList.Count - 1; j++)
                {
                    Layout wl1 = LayoutList[j];
                    if (wl1.InOut != 1)
                    {

                        if (Input.IsTransPower0(LayoutList[j].No))
                        {
                            continue;
                        }

                        if (wkmaxpd < LayoutList[j].Pitch)
                        {
                            Layout wl2 = LayoutList[j];
                            wkmaxpd = wl2.Pitch;
                        }
                    }
                }
            }
            else
            {
                for (i = 1; i <= LayoutList.Count - 1; i++)
                {
                    Layout wl1 = LayoutList[i];

                    // The non-short-circuit | always calls GetLoadChk, even when InOut is 1; in
                    // this mode layouts with load check 0 are also skipped.
                    if (LayoutList[i].InOut == 1 | Input.GetLoadChk(LayoutList[i].No) == 0)
                    {
                        continue;
                    }

                    if (Input.IsTransPower0(LayoutList[i].No))
                    {
                        continue;
                    }

                    if (wkmaxpd < LayoutList[i].Pitch)
                    {
                        Layout wl2 = LayoutList[i];
                        wkmaxpd = wl2.Pitch;
                    }
                }
            }

            wkmaxrat = 0;

            wl = LayoutList[0];
            // The larger of pitch0/max and max/pitch0 is taken, so the ratio is at least 1
            // whichever pulley is bigger; if no layout qualifies, max stays 0, the division gives
            // infinity for a positive pitch0, and the first factor 1.1373 is returned.
            wkmaxrat = wl.Pitch / wkmaxpd;
            wkminrat = 0;

            Layout wl3 = LayoutList[0];
            wkminrat = wkmaxpd / wl3.Pitch;

            wksrf = (wkmaxrat > wkminrat) ? wkmaxrat : wkminrat;

            // Returns the factor for the first threshold below the ratio; for a ratio of 1.3 the
            // thresholds 1.99, 1.51 and 1.34 fail, 1.24 passes at index 3, and 1.0875 is returned,
            // while a ratio of exactly 1.0 falls through to the final 1.0.
            for (var k = 0; k <= SrfVal1.Count - 1; k++)
            {
                if (SrfVal1[k] < wksrf)
                {
                    return SrfVal2[k];
                }
            }
            return SrfVal2[SrfVal2.Count - 1];

        }

        /// <summary>
        /// 動力値Kr補正を求める
        /// </summary>
        public virtual double Kr(AKWBean bean, double Rpm, double KSR)
        {
            // Kr is K2 times rpm in thousands times (1 - 1/KSR); a KSR of 1 gives 0, and with KSR
            // 1.1373, K2 = 1 and Rpm 2000 it gives about 2 x 0.1207 = 0.241.
            Form form = _BeltSpecs[bean.SpecID].Forms[bean.FormID];
            return form.Kfact.K2 * (Rpm / 1000) * (1 - 1 / KSR);
        }

        /// <summary>
        /// 巻掛角補正値を求める
        /// </summary>
        public virtual double ContactAngleFact(double d)
        {
            // Angles of 180 or more give 1.0; smaller angles give 1.25 x (1 - 1.00898^-d), so d =
            // 0 gives 0 and d = 90 gives about 0.69.
            double a = 0.0;

            if (180f <= d)
            {
                a = 1.0f;
            }
            else
            {
                a = 1.25f * (1 - 1 / Math.Pow(1.00898, d));
            }
            return a;

        }

        /// <summary>
        /// 最高許容回転数を求める
        /// </summary>
        public virtual double MaxRpm(string SpecID, string FormID)
        {
            // The string IDs are converted with VB Conversions, so text that is not numeric throws
            // before the lookup; the same holds for the other string-ID methods below.
            Form form = _BeltSpecs[Conversions.ToInteger(SpecID)].Forms[Conversions.ToInteger(FormID)];
            return form.MaxRpm;
        }

        /// <summary>
        /// 最高ベルト速度を取得する
        /// </summary>
        public virtual double BeltSpeedLimit(string SpecID, string FormID)
        {
            Form form = _BeltSpecs[Conversions.ToInteger(SpecID)].Forms[Conversions.ToInteger(FormID)];
            return form.BeltSpeedLimit;
        }

        /// <summary>
        /// 基本動力値表の取得
        /// </summary>
        public virtual List<BasicPowerTable> BasicPowerTable(string SpecID, string FormID)
        {
            Form form = _BeltSpecs[Conversions.ToInteger(SpecID)].Forms[Conversions.ToInteger(FormID)];
            // Returns the form's own list, so changes made by the caller alter the loaded master
            // data.
            List<BasicPowerTable> basicP = form.BasicPowerTable;
            return basicP;
        }


        /// <summary>
        /// 最高許容負荷を求める
        /// </summary>
        public virtual double MaxLimit(string SpecID, string FormID, double Rpm, double LoadTolerance)
        {
            // 引数の誤差を見込んで求める
            Limit max = _BeltSpecs[Conversions.ToInteger(SpecID)].Forms[Conversions.ToInteger(FormID)].MaxLimit;

            // The ceiling is Limit1 x Rpm^Limit2 raised by the tolerance fraction; with Limit1 2,
            // Limit2 0.5, Rpm 100 and tolerance 0.1 it is 2 x 10 x 1.1 = 22.
            double limit = max.Limit1 * Math.Pow(Rpm, max.Limit2);
            return limit * (1 + LoadTolerance);
        }

        /// <summary>
        /// 最低許容負荷を求める
        /// </summary>
        public virtual double MinLimit(string SpecID, string FormID, double Rpm, double LoadTolerance)
        {
            Limit min = _BeltSpecs[Conversions.ToInteger(SpecID)].Forms[Conversions.ToInteger(FormID)].MinLimit;

            // The floor uses the same power law lowered by the tolerance; the same inputs give 2 x
            // 10 x 0.9 = 18.
            double limit = min.Limit1 * Math.Pow(Rpm, min.Limit2);
            return limit * (1 - LoadTolerance);

        }

        /// <summary>
        /// ベルト長さ名を作成する
        /// </summary>
        public virtual List<StdBeltNames> GetStdBeltNames(int SpecID, string FormID)
        {
            // The spec lookup goes through the indexer, so an unknown spec ID throws a plain
            // Exception, while an unknown form ID throws KeyNotFoundException.
            var spec = this[SpecID];
            var form = spec.Forms[Conversions.ToInteger(FormID)];
            var beltlist = form.BeltList;

            List<StdBeltNames> list = new List<StdBeltNames>();
            foreach (var listitem in beltlist)
            {
                // Each entry pairs the length in mm with its display name, in the file order of
                // the belt list.
                StdBeltNames bName = new StdBeltNames();
                bName.StdBeltLength = listitem.mm;
                bName.StdBeltName = MakeStdBeltName(SpecID, FormID, listitem);
                list.Add(bName);
            }
            return list;
        }

        /// <summary>
        /// 標準ベルト名を生成する
        /// </summary>
        public virtual string MakeStdBeltName(int SpecID, string FormID, BeltList Len)
        {
            string rtn = "";
            // The switch compares FormID as text, so only the exact string "2" takes the short
            // form, Name followed by the mm length; any other ID, for example a belt of 40 inches
            // and 1016 mm with name X, gives "40X (1016mm)".
            switch (FormID)
            {
                case "2":
                    rtn = this[SpecID].Forms[Conversions.ToInteger(FormID)].Name + Len.mm;
                    break;
                default:
                    rtn = Len.inch + this[SpecID].Forms[Conversions.ToInteger(FormID)].Name + " (" + Len.mm + "mm)";
                    break;
            }
            return rtn;
        }

        /// <summary>
        /// 必要動力値（AKW）を求める
        /// </summary>
        public virtual double CalcAKW(RibBeltBean bean, double PitchDia, double Rpm)
        {
            // 仕様によって計算式が異なるので、継承先で定義すること
            Form form = _BeltSpecs[bean.SpecID].Forms[bean.FormID];
            // With v = PitchDia x Rpm / 1000, the result is v x (K1 - K2/PitchDia - K3 x v^2 - K4
            // x log10 v); v must be positive, since log10 of zero or a negative number is not
            // finite and the result is then NaN or infinite.
            return PitchDia * (Rpm / 1000) * (form.Kfact.K1 - form.Kfact.K2 / PitchDia - form.Kfact.K3 * Math.Pow(PitchDia * (Rpm / 1000), 2) - form.Kfact.K4 * Math.Log10(PitchDia * (Rpm / 1000)));
        }

        /// <summary>
        /// 補正動力値（CorrAKW）を求める
        /// </summary>
        public virtual double CalcCorrAKW(AKWBean bean)
        {
            AKWBean b = bean;
            // Adds Kr to AKW and then scales the sum by both factors; for AKW 2, Kr 0.5, contact
            // factor 0.9 and length factor 1.0 the result is 2.25.
            return (b.AKW + b.Kr) * b.ArcContactFact * b.LengthFact;
        }

        /// <summary>
        /// 選定条件をチェックする
        /// </summary>
        public virtual bool IsSelectCond(SelectCondBean Bean)
        {
            bool okR, okth, okmin;

            // All three checks run before the switch, so each must find the spec and form even
            // when its result is ignored; an unknown ID throws here.
            okR = IsSelectCond01(Bean);
            okth = IsSelectCond02(Bean);
            okmin = IsSelectCond03(Bean);

            // Form 1 passes on the rpm and maximum-load checks alone; every other form must also
            // exceed the minimum load.
            switch (Bean.FormID)
            {
                case 1: //RIB-BELT18, RIB-ULTRA12
                    return okR & okth ? true : false;
                default:
                    return okR & okmin & okth ? true : false;
            }
        }

        /// <summary>
        /// 選定条件 設定上限値内かの確認
        /// </summary>
        protected virtual bool IsSelectCond01(SelectCondBean Bean)
        {
            var b = Bean;
            // Passes when Rpm equals the maximum, since the comparison is inclusive; the IDs are
            // turned into strings only because MaxRpm takes strings.
            if (b.Rpm <= MaxRpm(b.SpecID.ToString(), b.FormID.ToString()))
                return true;
            return false;
        }

        /// <summary>
        /// 選定条件 設定上限値内かの確認
        /// </summary>
        protected virtual bool IsSelectCond02(SelectCondBean Bean)
        {
            var b = Bean;
            // Inclusive: a load exactly at the tolerance-raised ceiling still passes.
            if (b.Load <= MaxLimit(b.SpecID.ToString(), b.FormID.ToString(), b.Rpm, b.LoadTolerance))
                return true;
            return false;
        }

        /// <summary>
        /// 選定条件 設定下限値内かの確認
        /// </summary>
        protected virtual bool IsSelectCond03(SelectCondBean Bean)
        {
            var b = Bean;

            // Strict: a load exactly equal to the tolerance-lowered floor fails.
            if (b.Load > MinLimit(b.SpecID.ToString(), b.FormID.ToString(), b.Rpm, b.LoadTolerance))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// BELTイメージファイルを取得する
        /// </summary>
        public virtual string GetBeltImage()
        {
            // Returns a fixed image file name; subclasses can override it for other belt types.
            return "BELT_RIBSTAR.png";
        }
    }

    /// <summary>
    /// Carries the spec and form IDs used as dictionary keys by BeltWeight, LengthFact and CalcAKW;
    /// the IDs are not validated when set.
    /// </summary>
    [Serializable()]
    public class RibBeltBean
    {
        private int _SpecID;
        private int _FormID;

        public RibBeltBean()
        {
        }

        public int SpecID
        {
            get { return _SpecID; }
            set { _SpecID = value; }
        }

        public int FormID
        {
            get { return _FormID; }
            set { _FormID = value; }
        }

    }

    /// <summary>
    /// Adds the operating point checked by IsSelectCond: the Rpm and Load are compared against the
    /// form's limits, and LoadTolerance is a fraction, so 0.1 widens both limits by ten percent.
    /// </summary>
    [Serializable()]
    public class SelectCondBean : RibBeltBean
    {
        private double _Rpm;
        private double _Load;
        private double _LoadTolerance;

        public SelectCondBean() : base()
        {
        }

        public double Rpm
        {
            get { return _Rpm; }
            set { _Rpm = value; }
        }

        public double Load
        {
            get { return _Load; }
            set { _Load = value; }
        }

        public double LoadTolerance
        {
            get { return _LoadTolerance; }
            set { _LoadTolerance = value; }
        }
    }
}
