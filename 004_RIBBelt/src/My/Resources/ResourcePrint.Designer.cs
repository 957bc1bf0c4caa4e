namespace RIB_Belt.My.Resources
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class ResourcePrint
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal ResourcePrint()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("RIB_Belt.ResourcePrint", typeof(ResourcePrint).Assembly);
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
        ///   * 
        /// </summary>
        internal static string Astah
        {
            get { return ResourceManager.GetString("Astah", resourceCulture); }
        }

        /// <summary>
        ///   Logical tension
        /// </summary>
        internal static string Calculated
        {
            get { return ResourceManager.GetString("Calculated", resourceCulture); }
        }

        /// <summary>
        ///   Spring, logical tension, 
        /// </summary>
        internal static string CalculatedWith
        {
            get { return ResourceManager.GetString("CalculatedWith", resourceCulture); }
        }

        /// <summary>
        ///   Spring, initial tension 
        /// </summary>
        internal static string InitialWith
        {
            get { return ResourceManager.GetString("InitialWith", resourceCulture); }
        }

        /// <summary>
        ///   Without spring, initial tension 
        /// </summary>
        internal static string WithoutSpring
        {
            get { return ResourceManager.GetString("WithoutSpring", resourceCulture); }
        }

        /// <summary>
        ///   spring pulley 
        /// </summary>
        internal static string SpringNo
        {
            get { return ResourceManager.GetString("SpringNo", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string Terminate
        {
            get { return ResourceManager.GetString("Terminate", resourceCulture); }
        }

        /// <summary>
        ///   Motor load
        /// </summary>
        internal static string LoadInputMethod1
        {
            get { return ResourceManager.GetString("LoadInputMethod1", resourceCulture); }
        }

        /// <summary>
        ///   Actual load
        /// </summary>
        internal static string LoadInputMethod2
        {
            get { return ResourceManager.GetString("LoadInputMethod2", resourceCulture); }
        }

        /// <summary>
        ///   Report/RIB_Belt/A4.rpt
        /// </summary>
        internal static string ReportTemplateA4
        {
            get { return ResourceManager.GetString("ReportTemplateA4", resourceCulture); }
        }

        /// <summary>
        ///   Report/RIB_Belt/Letter.rpt
        /// </summary>
        internal static string ReportTemplateLetter
        {
            get { return ResourceManager.GetString("ReportTemplateLetter", resourceCulture); }
        }

        /// <summary>
        ///   Dusty
        /// </summary>
        internal static string UseEnv01
        {
            get { return ResourceManager.GetString("UseEnv01", resourceCulture); }
        }

        /// <summary>
        ///   Wet or oily
        /// </summary>
        internal static string UseEnv02
        {
            get { return ResourceManager.GetString("UseEnv02", resourceCulture); }
        }

        /// <summary>
        ///   High temperature
        /// </summary>
        internal static string UseEnv03
        {
            get { return ResourceManager.GetString("UseEnv03", resourceCulture); }
        }

        /// <summary>
        ///   Frequent start and stop
        /// </summary>
        internal static string UseEnv04
        {
            get { return ResourceManager.GetString("UseEnv04", resourceCulture); }
        }

        /// <summary>
        ///   Shock load
        /// </summary>
        internal static string UseEnv05
        {
            get { return ResourceManager.GetString("UseEnv05", resourceCulture); }
        }

        /// <summary>
        ///   Normal torque motor
        /// </summary>
        internal static string DrivingUnit01
        {
            get { return ResourceManager.GetString("DrivingUnit01", resourceCulture); }
        }

        /// <summary>
        ///   High torque motor
        /// </summary>
        internal static string DrivingUnit02
        {
            get { return ResourceManager.GetString("DrivingUnit02", resourceCulture); }
        }

        /// <summary>
        ///   Running time
        /// </summary>
        internal static string RunningTime
        {
            get { return ResourceManager.GetString("RunningTime", resourceCulture); }
        }

        /// <summary>
        ///   Up to 8 h/day
        /// </summary>
        internal static string RunningTime01
        {
            get { return ResourceManager.GetString("RunningTime01", resourceCulture); }
        }

        /// <summary>
        ///   8 to 16 h/day
        /// </summary>
        internal static string RunningTime02
        {
            get { return ResourceManager.GetString("RunningTime02", resourceCulture); }
        }

        /// <summary>
        ///   Over 16 h/day
        /// </summary>
        internal static string RunningTime03
        {
            get { return ResourceManager.GetString("RunningTime03", resourceCulture); }
        }

        /// <summary>
        ///   Inside idler on the slack side
        /// </summary>
        internal static string Idler01
        {
            get { return ResourceManager.GetString("Idler01", resourceCulture); }
        }

        /// <summary>
        ///   Inside idler on the tight side
        /// </summary>
        internal static string Idler02
        {
            get { return ResourceManager.GetString("Idler02", resourceCulture); }
        }

        /// <summary>
        ///   Outside idler on the slack side
        /// </summary>
        internal static string Idler03
        {
            get { return ResourceManager.GetString("Idler03", resourceCulture); }
        }

        /// <summary>
        ///   Outside idler on the tight side
        /// </summary>
        internal static string Idler04
        {
            get { return ResourceManager.GetString("Idler04", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Logo
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Logo", resourceCulture); }
        }
    }
}
