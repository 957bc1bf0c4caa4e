namespace RIB_Belt.My.Resources
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class ResourceMessage
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal ResourceMessage()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("RIB_Belt.ResourceMessage", typeof(ResourceMessage).Assembly);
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
        ///   [Hand:Ok]The file $1 could not be found.
        /// </summary>
        internal static string MSG_006
        {
            get { return ResourceManager.GetString("MSG_006", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The design file element $1 has an invalid value.
        /// </summary>
        internal static string MSG_009
        {
            get { return ResourceManager.GetString("MSG_009", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]Enter $1.
        /// </summary>
        internal static string MSG_011
        {
            get { return ResourceManager.GetString("MSG_011", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1 must be a number.
        /// </summary>
        internal static string MSG_012
        {
            get { return ResourceManager.GetString("MSG_012", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1 must be greater than 0.
        /// </summary>
        internal static string MSG_013
        {
            get { return ResourceManager.GetString("MSG_013", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1 must be a whole number.
        /// </summary>
        internal static string MSG_014
        {
            get { return ResourceManager.GetString("MSG_014", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1 must be at least $2.
        /// </summary>
        internal static string MSG_015
        {
            get { return ResourceManager.GetString("MSG_015", resourceCulture); }
        }

        /// <summary>
        ///   [Question:YesNo]The belt length is not a standard size. Print anyway?
        /// </summary>
        internal static string MSG_028
        {
            get { return ResourceManager.GetString("MSG_028", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The pulley number is not in the layout.
        /// </summary>
        internal static string MSG_030
        {
            get { return ResourceManager.GetString("MSG_030", resourceCulture); }
        }

        /// <summary>
        ///   No standard size
        /// </summary>
        internal static string MSG_031
        {
            get { return ResourceManager.GetString("MSG_031", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1 is too long.
        /// </summary>
        internal static string MSG_036
        {
            get { return ResourceManager.GetString("MSG_036", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]No report template for $1 / $2.
        /// </summary>
        internal static string MSG_037
        {
            get { return ResourceManager.GetString("MSG_037", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The PDF could not be written.
        /// </summary>
        internal static string MSG_038
        {
            get { return ResourceManager.GetString("MSG_038", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The design file could not be read.
        /// </summary>
        internal static string MSG_041
        {
            get { return ResourceManager.GetString("MSG_041", resourceCulture); }
        }

        /// <summary>
        ///   Element $2 was not found.
        /// </summary>
        internal static string MSG_042
        {
            get { return ResourceManager.GetString("MSG_042", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The design file could not be saved.
        /// </summary>
        internal static string MSG_043
        {
            get { return ResourceManager.GetString("MSG_043", resourceCulture); }
        }

        /// <summary>
        ///   A pulley is smaller than the minimum pulley diameter.
        /// </summary>
        internal static string MSG_053
        {
            get { return ResourceManager.GetString("MSG_053", resourceCulture); }
        }

        /// <summary>
        ///   A back-side idler is smaller than the minimum diameter $1 $2.
        /// </summary>
        internal static string MSG_055
        {
            get { return ResourceManager.GetString("MSG_055", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]$1: the pulley chosen carries a load. A spring pulley must carry none.
        /// </summary>
        internal static string MSG_058
        {
            get { return ResourceManager.GetString("MSG_058", resourceCulture); }
        }

        /// <summary>
        ///   The belt speed exceeds $1 $2.
        /// </summary>
        internal static string MSG_060
        {
            get { return ResourceManager.GetString("MSG_060", resourceCulture); }
        }

        /// <summary>
        ///   Check the result with the belt maker before use.
        /// </summary>
        internal static string MSG_061
        {
            get { return ResourceManager.GetString("MSG_061", resourceCulture); }
        }

        /// <summary>
        ///   The service factor of the selected belt is below the required one.
        /// </summary>
        internal static string MSG_087
        {
            get { return ResourceManager.GetString("MSG_087", resourceCulture); }
        }

        /// <summary>
        ///   The number of ribs is outside the recommended range.
        /// </summary>
        internal static string MSG_088
        {
            get { return ResourceManager.GetString("MSG_088", resourceCulture); }
        }

        /// <summary>
        ///   The logical tension is above $1 $2 per rib.
        /// </summary>
        internal static string MSG_089
        {
            get { return ResourceManager.GetString("MSG_089", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]No belt can be formed on this layout.
        /// </summary>
        internal static string MSG_093
        {
            get { return ResourceManager.GetString("MSG_093", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The belt speed exceeds the limit of $1 $2.
        /// </summary>
        internal static string MSG_097
        {
            get { return ResourceManager.GetString("MSG_097", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]Pulley $1 turns faster than the limit of $2 rpm.
        /// </summary>
        internal static string MSG_101
        {
            get { return ResourceManager.GetString("MSG_101", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]Pulley $1 must lie between $2 $3 and $4 $3.
        /// </summary>
        internal static string MSG_103
        {
            get { return ResourceManager.GetString("MSG_103", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The number of ribs at pulley $1 is out of range.
        /// </summary>
        internal static string MSG_104
        {
            get { return ResourceManager.GetString("MSG_104", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]No belt meets these conditions.
        /// </summary>
        internal static string MSG_105
        {
            get { return ResourceManager.GetString("MSG_105", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]Enter at least two pulleys and one drive condition.
        /// </summary>
        internal static string MSG_106
        {
            get { return ResourceManager.GetString("MSG_106", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The move did not reach the target length.
        /// </summary>
        internal static string MSG_039
        {
            get { return ResourceManager.GetString("MSG_039", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The pulleys cannot carry a belt (check positions and diameters).
        /// </summary>
        internal static string MSG_107
        {
            get { return ResourceManager.GetString("MSG_107", resourceCulture); }
        }

        /// <summary>
        ///   3
        /// </summary>
        internal static string MSG_VALUE_08
        {
            get { return ResourceManager.GetString("MSG_VALUE_08", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The master file $1 could not be read.
        /// </summary>
        internal static string MSG_001
        {
            get { return ResourceManager.GetString("MSG_001", resourceCulture); }
        }

        /// <summary>
        ///   Element $2 has no value.
        /// </summary>
        internal static string MSG_002
        {
            get { return ResourceManager.GetString("MSG_002", resourceCulture); }
        }

        /// <summary>
        ///   Element $2 has an invalid value.
        /// </summary>
        internal static string MSG_003
        {
            get { return ResourceManager.GetString("MSG_003", resourceCulture); }
        }

        /// <summary>
        ///   Element $2 is duplicated.
        /// </summary>
        internal static string MSG_004
        {
            get { return ResourceManager.GetString("MSG_004", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]Calculate and choose a belt first.
        /// </summary>
        internal static string MSG_109
        {
            get { return ResourceManager.GetString("MSG_109", resourceCulture); }
        }

        /// <summary>
        ///   [Hand:Ok]The initial tension must be at least $1 $2.
        /// </summary>
        internal static string MSG_108
        {
            get { return ResourceManager.GetString("MSG_108", resourceCulture); }
        }
    }
}
