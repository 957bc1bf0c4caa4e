namespace GarneLor.My.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class ResourceMessage {

        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal ResourceMessage() {
        }

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("GarneLor.ResourceMessage", typeof(ResourceMessage).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///   [Hand:Ok]The master file $1 could not be read.
        /// </summary>
        internal static string MSG_001 {
            get {
                return ResourceManager.GetString("MSG_001", resourceCulture);
            }
        }

        /// <summary>
        ///   Element $2 has no value.
        /// </summary>
        internal static string MSG_002 {
            get {
                return ResourceManager.GetString("MSG_002", resourceCulture);
            }
        }

        /// <summary>
        ///   Element $2 has an invalid value.
        /// </summary>
        internal static string MSG_003 {
            get {
                return ResourceManager.GetString("MSG_003", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The design file was made for another area or standard.
        /// </summary>
        internal static string MSG_005_1 {
            get {
                return ResourceManager.GetString("MSG_005_1", resourceCulture);
            }
        }

        /// <summary>
        ///   The file could not be loaded.
        /// </summary>
        internal static string MSG_006 {
            get {
                return ResourceManager.GetString("MSG_006", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Element $1 is missing.
        /// </summary>
        internal static string MSG_007 {
            get {
                return ResourceManager.GetString("MSG_007", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Element $1 has no value.
        /// </summary>
        internal static string MSG_008 {
            get {
                return ResourceManager.GetString("MSG_008", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Element $1 has an invalid value.
        /// </summary>
        internal static string MSG_009 {
            get {
                return ResourceManager.GetString("MSG_009", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]No belt can be made for these conditions.
        /// </summary>
        internal static string MSG_010 {
            get {
                return ResourceManager.GetString("MSG_010", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]$1 is empty.
        /// </summary>
        internal static string MSG_011 {
            get {
                return ResourceManager.GetString("MSG_011", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]$1 has an invalid value.
        /// </summary>
        internal static string MSG_012 {
            get {
                return ResourceManager.GetString("MSG_012", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The pulley cannot be moved to reach the target number of teeth.
        /// </summary>
        internal static string MSG_013 {
            get {
                return ResourceManager.GetString("MSG_013", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]A back-side pulley is smaller than the minimum diameter $1 $2.
        /// </summary>
        internal static string MSG_033 {
            get {
                return ResourceManager.GetString("MSG_033", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The contact angle of a back-side pulley exceeds $1 degrees.
        /// </summary>
        internal static string MSG_034 {
            get {
                return ResourceManager.GetString("MSG_034", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The number of teeth is below the recommended minimum for this speed.
        /// </summary>
        internal static string MSG_035 {
            get {
                return ResourceManager.GetString("MSG_035", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The belt selected in the design file could not be recalculated.
        /// </summary>
        internal static string MSG_040 {
            get {
                return ResourceManager.GetString("MSG_040", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The design file $1 could not be read.
        /// </summary>
        internal static string MSG_041 {
            get {
                return ResourceManager.GetString("MSG_041", resourceCulture);
            }
        }

        /// <summary>
        ///   Element $2 was not found.
        /// </summary>
        internal static string MSG_042 {
            get {
                return ResourceManager.GetString("MSG_042", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]Use a pulley with at least $1 teeth.
        /// </summary>
        internal static string MSG_090 {
            get {
                return ResourceManager.GetString("MSG_090", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The pulley speed exceeds the recommended maximum speed.
        /// </summary>
        internal static string MSG_091 {
            get {
                return ResourceManager.GetString("MSG_091", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]No belt fits this pulley layout.
        /// </summary>
        internal static string MSG_093 {
            get {
                return ResourceManager.GetString("MSG_093", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Pulley $1 cannot transmit power at this diameter and speed.
        /// </summary>
        internal static string MSG_094 {
            get {
                return ResourceManager.GetString("MSG_094", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Pulley $1 has fewer teeth than the minimum of $2.
        /// </summary>
        internal static string MSG_095 {
            get {
                return ResourceManager.GetString("MSG_095", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Pulley $1 needs a belt wider than the widest available belt.
        /// </summary>
        internal static string MSG_096 {
            get {
                return ResourceManager.GetString("MSG_096", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]Set a service factor of at least 1 for this belt.
        /// </summary>
        internal static string MSG_098 {
            get {
                return ResourceManager.GetString("MSG_098", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]This belt is sold by the piece.
        /// </summary>
        internal static string MSG_110 {
            get {
                return ResourceManager.GetString("MSG_110", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]This belt is sold by the piece; the minimum cut width is $1 $2.
        /// </summary>
        internal static string MSG_111 {
            get {
                return ResourceManager.GetString("MSG_111", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The pulley speed is above the limit for this number of teeth.
        /// </summary>
        internal static string MSG_113 {
            get {
                return ResourceManager.GetString("MSG_113", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The belt speed exceeds the limit of $1 $2.
        /// </summary>
        internal static string MSG_114 {
            get {
                return ResourceManager.GetString("MSG_114", resourceCulture);
            }
        }

        /// <summary>
        ///   [Hand:Ok]The pulley speed is above the limit for this number of teeth.
        /// </summary>
        internal static string MSG_116 {
            get {
                return ResourceManager.GetString("MSG_116", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The number of teeth is above the checked range.
        /// </summary>
        internal static string MSG_117 {
            get {
                return ResourceManager.GetString("MSG_117", resourceCulture);
            }
        }

        /// <summary>
        ///   [Asterisk:Ok]The pulley speed exceeds the checked maximum speed.
        /// </summary>
        internal static string MSG_118 {
            get {
                return ResourceManager.GetString("MSG_118", resourceCulture);
            }
        }
    }
}
