namespace RIB_Belt.My.Resources
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class ResourceNames1
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal ResourceNames1()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("RIB_Belt.ResourceNames1", typeof(ResourceNames1).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        /// <summary>
        ///   RIB_Belt_jp.xml
        /// </summary>
        internal static string RIB_Belt_jp
        {
            get { return ResourceManager.GetString("RIB_Belt_jp", resourceCulture); }
        }

        /// <summary>
        ///   RIB_Belt_euro.xml
        /// </summary>
        internal static string RIB_Belt_euro
        {
            get { return ResourceManager.GetString("RIB_Belt_euro", resourceCulture); }
        }

        /// <summary>
        ///   RIB_Belt_nam.xml
        /// </summary>
        internal static string RIB_Belt_nam
        {
            get { return ResourceManager.GetString("RIB_Belt_nam", resourceCulture); }
        }

        /// <summary>
        ///   RIB_Fact.xml
        /// </summary>
        internal static string RIB_Fact
        {
            get { return ResourceManager.GetString("RIB_Fact", resourceCulture); }
        }

        /// <summary>
        ///   Product_RIB.png
        /// </summary>
        internal static string Product
        {
            get { return ResourceManager.GetString("Product", resourceCulture); }
        }

        /// <summary>
        ///   Image/RIB_Belt/Product_RIB.pdf
        /// </summary>
        internal static string Product_RIB
        {
            get { return ResourceManager.GetString("Product_RIB", resourceCulture); }
        }

        /// <summary>
        ///   /rib
        /// </summary>
        internal static string PerOne
        {
            get { return ResourceManager.GetString("PerOne", resourceCulture); }
        }

        /// <summary>
        ///   Ribbed belt design
        /// </summary>
        internal static string Print_Foot
        {
            get { return ResourceManager.GetString("Print_Foot", resourceCulture); }
        }

        /// <summary>
        ///   Clockwise
        /// </summary>
        internal static string cboRotation_1
        {
            get { return ResourceManager.GetString("cboRotation_1", resourceCulture); }
        }

        /// <summary>
        ///   Counterclockwise
        /// </summary>
        internal static string cboRotation_2
        {
            get { return ResourceManager.GetString("cboRotation_2", resourceCulture); }
        }

        /// <summary>
        ///   Actual load
        /// </summary>
        internal static string InputMode_Actual
        {
            get { return ResourceManager.GetString("InputMode_Actual", resourceCulture); }
        }

        /// <summary>
        ///   Motor load
        /// </summary>
        internal static string InputMode_Motor
        {
            get { return ResourceManager.GetString("InputMode_Motor", resourceCulture); }
        }

        /// <summary>
        ///   A4
        /// </summary>
        internal static string PaperSize_1
        {
            get { return ResourceManager.GetString("PaperSize_1", resourceCulture); }
        }

        /// <summary>
        ///   Letter
        /// </summary>
        internal static string PaperSize_2
        {
            get { return ResourceManager.GetString("PaperSize_2", resourceCulture); }
        }

        /// <summary>
        ///   Japanese
        /// </summary>
        internal static string PrintLang_1
        {
            get { return ResourceManager.GetString("PrintLang_1", resourceCulture); }
        }

        /// <summary>
        ///   English
        /// </summary>
        internal static string PrintLang_2
        {
            get { return ResourceManager.GetString("PrintLang_2", resourceCulture); }
        }

        /// <summary>
        ///   PDF (*.pdf)|*.pdf
        /// </summary>
        internal static string PdfSaveDialogFilter
        {
            get { return ResourceManager.GetString("PdfSaveDialogFilter", resourceCulture); }
        }

        /// <summary>
        ///   Save as
        /// </summary>
        internal static string FileSaveDialogTitle
        {
            get { return ResourceManager.GetString("FileSaveDialogTitle", resourceCulture); }
        }

        /// <summary>
        ///   Design file (*.xml)|*.xml
        /// </summary>
        internal static string XmlDialogFilter
        {
            get { return ResourceManager.GetString("XmlDialogFilter", resourceCulture); }
        }

        /// <summary>
        ///   Open
        /// </summary>
        internal static string FileOpenDialogTitle
        {
            get { return ResourceManager.GetString("FileOpenDialogTitle", resourceCulture); }
        }

        /// <summary>
        ///   Belt
        /// </summary>
        internal static string grdRecommnd_0
        {
            get { return ResourceManager.GetString("grdRecommnd_0", resourceCulture); }
        }

        /// <summary>
        ///   Form
        /// </summary>
        internal static string grdRecommnd_1
        {
            get { return ResourceManager.GetString("grdRecommnd_1", resourceCulture); }
        }

        /// <summary>
        ///   Belt length
        /// </summary>
        internal static string grdRecommnd_2
        {
            get { return ResourceManager.GetString("grdRecommnd_2", resourceCulture); }
        }

        /// <summary>
        ///   Ribs
        /// </summary>
        internal static string grdRecommnd_3
        {
            get { return ResourceManager.GetString("grdRecommnd_3", resourceCulture); }
        }

        /// <summary>
        ///   Drive pulley
        /// </summary>
        internal static string grdRecommnd_4
        {
            get { return ResourceManager.GetString("grdRecommnd_4", resourceCulture); }
        }

        /// <summary>
        ///   Max. belt speed
        /// </summary>
        internal static string grdRecommnd_5
        {
            get { return ResourceManager.GetString("grdRecommnd_5", resourceCulture); }
        }

        /// <summary>
        ///   Max. initial tension
        /// </summary>
        internal static string grdRecommnd_6
        {
            get { return ResourceManager.GetString("grdRecommnd_6", resourceCulture); }
        }

        /// <summary>
        ///   No
        /// </summary>
        internal static string grdLayout_00
        {
            get { return ResourceManager.GetString("grdLayout_00", resourceCulture); }
        }

        /// <summary>
        ///   X
        /// </summary>
        internal static string grdLayout_01
        {
            get { return ResourceManager.GetString("grdLayout_01", resourceCulture); }
        }

        /// <summary>
        ///   Y
        /// </summary>
        internal static string grdLayout_02
        {
            get { return ResourceManager.GetString("grdLayout_02", resourceCulture); }
        }

        /// <summary>
        ///   In/Out
        /// </summary>
        internal static string grdLayout_03
        {
            get { return ResourceManager.GetString("grdLayout_03", resourceCulture); }
        }

        /// <summary>
        ///   Pulley dia.
        /// </summary>
        internal static string grdLayout_04
        {
            get { return ResourceManager.GetString("grdLayout_04", resourceCulture); }
        }

        /// <summary>
        ///   Arc of contact
        /// </summary>
        internal static string grdLayout_05
        {
            get { return ResourceManager.GetString("grdLayout_05", resourceCulture); }
        }

        /// <summary>
        ///   (deg)
        /// </summary>
        internal static string grdLayout_05_1
        {
            get { return ResourceManager.GetString("grdLayout_05_1", resourceCulture); }
        }

        /// <summary>
        ///   Span length
        /// </summary>
        internal static string grdLayout_06
        {
            get { return ResourceManager.GetString("grdLayout_06", resourceCulture); }
        }

        /// <summary>
        ///   Centre distance
        /// </summary>
        internal static string grdLayout_07
        {
            get { return ResourceManager.GetString("grdLayout_07", resourceCulture); }
        }

        /// <summary>
        ///   Drive pulley speed
        /// </summary>
        internal static string grdTransmission_01
        {
            get { return ResourceManager.GetString("grdTransmission_01", resourceCulture); }
        }

        /// <summary>
        ///   Slip rate
        /// </summary>
        internal static string grdTransmission_02
        {
            get { return ResourceManager.GetString("grdTransmission_02", resourceCulture); }
        }

        /// <summary>
        ///   Belt speed
        /// </summary>
        internal static string grdTransmission_03
        {
            get { return ResourceManager.GetString("grdTransmission_03", resourceCulture); }
        }

        /// <summary>
        ///   Power / Pulley No.
        /// </summary>
        internal static string grdTransmission_04
        {
            get { return ResourceManager.GetString("grdTransmission_04", resourceCulture); }
        }

        /// <summary>
        ///   Condition
        /// </summary>
        internal static string grdTransmission_06
        {
            get { return ResourceManager.GetString("grdTransmission_06", resourceCulture); }
        }

        /// <summary>
        ///   Cond. 
        /// </summary>
        internal static string grdTransmission_1
        {
            get { return ResourceManager.GetString("grdTransmission_1", resourceCulture); }
        }

        /// <summary>
        ///   Pulley speed
        /// </summary>
        internal static string DataGridView6_00
        {
            get { return ResourceManager.GetString("DataGridView6_00", resourceCulture); }
        }

        /// <summary>
        ///   Transmitted power
        /// </summary>
        internal static string DataGridView6_01
        {
            get { return ResourceManager.GetString("DataGridView6_01", resourceCulture); }
        }

        /// <summary>
        ///   Design power
        /// </summary>
        internal static string DataGridView6_02
        {
            get { return ResourceManager.GetString("DataGridView6_02", resourceCulture); }
        }

        /// <summary>
        ///   Span tension
        /// </summary>
        internal static string DataGridView6_03
        {
            get { return ResourceManager.GetString("DataGridView6_03", resourceCulture); }
        }

        /// <summary>
        ///   Ribs
        /// </summary>
        internal static string DataGridView6_04
        {
            get { return ResourceManager.GetString("DataGridView6_04", resourceCulture); }
        }

        /// <summary>
        ///   Deflection
        /// </summary>
        internal static string DataGridView6_05
        {
            get { return ResourceManager.GetString("DataGridView6_05", resourceCulture); }
        }

        /// <summary>
        ///   Deflection load (new)
        /// </summary>
        internal static string DataGridView6_06
        {
            get { return ResourceManager.GetString("DataGridView6_06", resourceCulture); }
        }

        /// <summary>
        ///   Deflection load (re-tension)
        /// </summary>
        internal static string DataGridView6_07
        {
            get { return ResourceManager.GetString("DataGridView6_07", resourceCulture); }
        }

        /// <summary>
        ///   Deflection load (min.)
        /// </summary>
        internal static string DataGridView6_08
        {
            get { return ResourceManager.GetString("DataGridView6_08", resourceCulture); }
        }

        /// <summary>
        ///   Frequency (new)
        /// </summary>
        internal static string DataGridView6_09
        {
            get { return ResourceManager.GetString("DataGridView6_09", resourceCulture); }
        }

        /// <summary>
        ///   Frequency (re-tension)
        /// </summary>
        internal static string DataGridView6_10
        {
            get { return ResourceManager.GetString("DataGridView6_10", resourceCulture); }
        }

        /// <summary>
        ///   Frequency (min.)
        /// </summary>
        internal static string DataGridView6_11
        {
            get { return ResourceManager.GetString("DataGridView6_11", resourceCulture); }
        }

        /// <summary>
        ///   Static shaft load
        /// </summary>
        internal static string DataGridView6_12
        {
            get { return ResourceManager.GetString("DataGridView6_12", resourceCulture); }
        }

        /// <summary>
        ///   Dynamic shaft load
        /// </summary>
        internal static string DataGridView6_13
        {
            get { return ResourceManager.GetString("DataGridView6_13", resourceCulture); }
        }

        /// <summary>
        ///   Logical tension
        /// </summary>
        internal static string DataGridView6_14
        {
            get { return ResourceManager.GetString("DataGridView6_14", resourceCulture); }
        }

        /// <summary>
        ///   Installation tension
        /// </summary>
        internal static string DataGridView6_15
        {
            get { return ResourceManager.GetString("DataGridView6_15", resourceCulture); }
        }

        /// <summary>
        ///   Re-installation tension
        /// </summary>
        internal static string DataGridView6_16
        {
            get { return ResourceManager.GetString("DataGridView6_16", resourceCulture); }
        }

        /// <summary>
        ///   In
        /// </summary>
        internal static string RadioIN
        {
            get { return ResourceManager.GetString("RadioIN", resourceCulture); }
        }

        /// <summary>
        ///   Out
        /// </summary>
        internal static string RadioOUT
        {
            get { return ResourceManager.GetString("RadioOUT", resourceCulture); }
        }

        /// <summary>
        ///   (Auto)
        /// </summary>
        internal static string Auto
        {
            get { return ResourceManager.GetString("Auto", resourceCulture); }
        }

        /// <summary>
        ///   Load (1/0)
        /// </summary>
        internal static string LoadCheck
        {
            get { return ResourceManager.GetString("LoadCheck", resourceCulture); }
        }

        /// <summary>
        ///   Pulley
        /// </summary>
        internal static string Pulley
        {
            get { return ResourceManager.GetString("Pulley", resourceCulture); }
        }

        /// <summary>
        ///   the service factor
        /// </summary>
        internal static string ServiceFactor
        {
            get { return ResourceManager.GetString("ServiceFactor", resourceCulture); }
        }

        /// <summary>
        ///   the direction
        /// </summary>
        internal static string Direction
        {
            get { return ResourceManager.GetString("Direction", resourceCulture); }
        }

        /// <summary>
        ///   the spring pivot
        /// </summary>
        internal static string SpringLength
        {
            get { return ResourceManager.GetString("SpringLength", resourceCulture); }
        }

        /// <summary>
        ///   the spring tension
        /// </summary>
        internal static string SpringTension
        {
            get { return ResourceManager.GetString("SpringTension", resourceCulture); }
        }

        /// <summary>
        ///   Belt length
        /// </summary>
        internal static string BeltLength
        {
            get { return ResourceManager.GetString("BeltLength", resourceCulture); }
        }

        /// <summary>
        ///   Input
        /// </summary>
        internal static string tabInput
        {
            get { return ResourceManager.GetString("tabInput", resourceCulture); }
        }

        /// <summary>
        ///   Recommend
        /// </summary>
        internal static string tabRecommend
        {
            get { return ResourceManager.GetString("tabRecommend", resourceCulture); }
        }

        /// <summary>
        ///   Layout
        /// </summary>
        internal static string tabAdjust
        {
            get { return ResourceManager.GetString("tabAdjust", resourceCulture); }
        }

        /// <summary>
        ///   Result
        /// </summary>
        internal static string tabResult
        {
            get { return ResourceManager.GetString("tabResult", resourceCulture); }
        }

        /// <summary>
        ///   Product
        /// </summary>
        internal static string tabProduct
        {
            get { return ResourceManager.GetString("tabProduct", resourceCulture); }
        }

        /// <summary>
        ///   Layout design
        /// </summary>
        internal static string tabLayoutDesign
        {
            get { return ResourceManager.GetString("tabLayoutDesign", resourceCulture); }
        }

        /// <summary>
        ///   Area
        /// </summary>
        internal static string lblArea
        {
            get { return ResourceManager.GetString("lblArea", resourceCulture); }
        }

        /// <summary>
        ///   Rotation
        /// </summary>
        internal static string lblRotation
        {
            get { return ResourceManager.GetString("lblRotation", resourceCulture); }
        }

        /// <summary>
        ///   Pulleys
        /// </summary>
        internal static string lblPulleyCount
        {
            get { return ResourceManager.GetString("lblPulleyCount", resourceCulture); }
        }

        /// <summary>
        ///   Conditions
        /// </summary>
        internal static string lblCondCount
        {
            get { return ResourceManager.GetString("lblCondCount", resourceCulture); }
        }

        /// <summary>
        ///   Power unit
        /// </summary>
        internal static string lblPowerUnit
        {
            get { return ResourceManager.GetString("lblPowerUnit", resourceCulture); }
        }

        /// <summary>
        ///   Service factor
        /// </summary>
        internal static string lblService
        {
            get { return ResourceManager.GetString("lblService", resourceCulture); }
        }

        /// <summary>
        ///   Service factor...
        /// </summary>
        internal static string btnServiceFactor
        {
            get { return ResourceManager.GetString("btnServiceFactor", resourceCulture); }
        }

        /// <summary>
        ///   Calculate
        /// </summary>
        internal static string btnCalculation
        {
            get { return ResourceManager.GetString("btnCalculation", resourceCulture); }
        }

        /// <summary>
        ///   Layout &gt;&gt;
        /// </summary>
        internal static string btnGoToAdjust
        {
            get { return ResourceManager.GetString("btnGoToAdjust", resourceCulture); }
        }

        /// <summary>
        ///   Standard length
        /// </summary>
        internal static string lblStdBelt
        {
            get { return ResourceManager.GetString("lblStdBelt", resourceCulture); }
        }

        /// <summary>
        ///   Move pulley
        /// </summary>
        internal static string lblMovePulley
        {
            get { return ResourceManager.GetString("lblMovePulley", resourceCulture); }
        }

        /// <summary>
        ///   Linear
        /// </summary>
        internal static string optLinear
        {
            get { return ResourceManager.GetString("optLinear", resourceCulture); }
        }

        /// <summary>
        ///   Arm
        /// </summary>
        internal static string optRotational
        {
            get { return ResourceManager.GetString("optRotational", resourceCulture); }
        }

        /// <summary>
        ///   Direction
        /// </summary>
        internal static string lblDirection
        {
            get { return ResourceManager.GetString("lblDirection", resourceCulture); }
        }

        /// <summary>
        ///   Spring
        /// </summary>
        internal static string chkSpring
        {
            get { return ResourceManager.GetString("chkSpring", resourceCulture); }
        }

        /// <summary>
        ///   Pivot, tension
        /// </summary>
        internal static string lblSpring
        {
            get { return ResourceManager.GetString("lblSpring", resourceCulture); }
        }

        /// <summary>
        ///   Adjust
        /// </summary>
        internal static string btnAdjust
        {
            get { return ResourceManager.GetString("btnAdjust", resourceCulture); }
        }

        /// <summary>
        ///   Result &gt;&gt;
        /// </summary>
        internal static string btnGoToDetails
        {
            get { return ResourceManager.GetString("btnGoToDetails", resourceCulture); }
        }

        /// <summary>
        ///   Size
        /// </summary>
        internal static string lblBeltSize
        {
            get { return ResourceManager.GetString("lblBeltSize", resourceCulture); }
        }

        /// <summary>
        ///   Without spring
        /// </summary>
        internal static string optwithoutSpring
        {
            get { return ResourceManager.GetString("optwithoutSpring", resourceCulture); }
        }

        /// <summary>
        ///   Spring, logical tension
        /// </summary>
        internal static string optWithSpringClogicalTension
        {
            get { return ResourceManager.GetString("optWithSpringClogicalTension", resourceCulture); }
        }

        /// <summary>
        ///   Spring, initial tension
        /// </summary>
        internal static string optWithSpringINitTension
        {
            get { return ResourceManager.GetString("optWithSpringINitTension", resourceCulture); }
        }

        /// <summary>
        ///   Initial tension
        /// </summary>
        internal static string lblInitTension
        {
            get { return ResourceManager.GetString("lblInitTension", resourceCulture); }
        }

        /// <summary>
        ///   Spring pulley
        /// </summary>
        internal static string lblPullyNo
        {
            get { return ResourceManager.GetString("lblPullyNo", resourceCulture); }
        }

        /// <summary>
        ///   Recalculate
        /// </summary>
        internal static string btnRecalc
        {
            get { return ResourceManager.GetString("btnRecalc", resourceCulture); }
        }

        /// <summary>
        ///   Print
        /// </summary>
        internal static string btnPrint
        {
            get { return ResourceManager.GetString("btnPrint", resourceCulture); }
        }

        /// <summary>
        ///   Product information (PDF)
        /// </summary>
        internal static string lblPDF_RIB
        {
            get { return ResourceManager.GetString("lblPDF_RIB", resourceCulture); }
        }

        /// <summary>
        ///   Draw
        /// </summary>
        internal static string btnLCCalc
        {
            get { return ResourceManager.GetString("btnLCCalc", resourceCulture); }
        }

        /// <summary>
        ///   Save
        /// </summary>
        internal static string btnSave
        {
            get { return ResourceManager.GetString("btnSave", resourceCulture); }
        }

        /// <summary>
        ///   Menu
        /// </summary>
        internal static string btnMenu
        {
            get { return ResourceManager.GetString("btnMenu", resourceCulture); }
        }

        /// <summary>
        ///   Exit
        /// </summary>
        internal static string btnExit
        {
            get { return ResourceManager.GetString("btnExit", resourceCulture); }
        }

        /// <summary>
        ///   RIB Belt
        /// </summary>
        internal static string MainTitle
        {
            get { return ResourceManager.GetString("MainTitle", resourceCulture); }
        }

        /// <summary>
        ///   Paper size
        /// </summary>
        internal static string lblPaperSize
        {
            get { return ResourceManager.GetString("lblPaperSize", resourceCulture); }
        }

        /// <summary>
        ///   Language
        /// </summary>
        internal static string lblLanguage
        {
            get { return ResourceManager.GetString("lblLanguage", resourceCulture); }
        }

        /// <summary>
        ///   Customer
        /// </summary>
        internal static string lblCustomer
        {
            get { return ResourceManager.GetString("lblCustomer", resourceCulture); }
        }

        /// <summary>
        ///   Title
        /// </summary>
        internal static string lblTitle
        {
            get { return ResourceManager.GetString("lblTitle", resourceCulture); }
        }

        /// <summary>
        ///   Document No.
        /// </summary>
        internal static string lblDocNumber
        {
            get { return ResourceManager.GetString("lblDocNumber", resourceCulture); }
        }

        /// <summary>
        ///   Clear
        /// </summary>
        internal static string btnClear
        {
            get { return ResourceManager.GetString("btnClear", resourceCulture); }
        }

        /// <summary>
        ///   Return
        /// </summary>
        internal static string btnReturn
        {
            get { return ResourceManager.GetString("btnReturn", resourceCulture); }
        }
    }
}
