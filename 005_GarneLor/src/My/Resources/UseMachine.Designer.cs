namespace GarneLor.My.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class UseMachine {

        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal UseMachine() {
        }

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("GarneLor.UseMachine", typeof(UseMachine).Assembly);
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
        ///   Office machines
        /// </summary>
        internal static string UseMachine01 {
            get {
                return ResourceManager.GetString("UseMachine01", resourceCulture);
            }
        }

        /// <summary>
        ///   Projectors
        /// </summary>
        internal static string UseMachine02 {
            get {
                return ResourceManager.GetString("UseMachine02", resourceCulture);
            }
        }

        /// <summary>
        ///   Light printers
        /// </summary>
        internal static string UseMachine03 {
            get {
                return ResourceManager.GetString("UseMachine03", resourceCulture);
            }
        }

        /// <summary>
        ///   Household appliances
        /// </summary>
        internal static string UseMachine04 {
            get {
                return ResourceManager.GetString("UseMachine04", resourceCulture);
            }
        }

        /// <summary>
        ///   Sewing machines
        /// </summary>
        internal static string UseMachine05 {
            get {
                return ResourceManager.GetString("UseMachine05", resourceCulture);
            }
        }

        /// <summary>
        ///   Vacuum cleaners
        /// </summary>
        internal static string UseMachine06 {
            get {
                return ResourceManager.GetString("UseMachine06", resourceCulture);
            }
        }

        /// <summary>
        ///   Measuring instruments
        /// </summary>
        internal static string UseMachine07 {
            get {
                return ResourceManager.GetString("UseMachine07", resourceCulture);
            }
        }

        /// <summary>
        ///   Medical equipment
        /// </summary>
        internal static string UseMachine08 {
            get {
                return ResourceManager.GetString("UseMachine08", resourceCulture);
            }
        }

        /// <summary>
        ///   Cameras and optics
        /// </summary>
        internal static string UseMachine09 {
            get {
                return ResourceManager.GetString("UseMachine09", resourceCulture);
            }
        }

        /// <summary>
        ///   Small fans
        /// </summary>
        internal static string UseMachine10 {
            get {
                return ResourceManager.GetString("UseMachine10", resourceCulture);
            }
        }

        /// <summary>
        ///   Blowers
        /// </summary>
        internal static string UseMachine11 {
            get {
                return ResourceManager.GetString("UseMachine11", resourceCulture);
            }
        }

        /// <summary>
        ///   Ventilators
        /// </summary>
        internal static string UseMachine12 {
            get {
                return ResourceManager.GetString("UseMachine12", resourceCulture);
            }
        }

        /// <summary>
        ///   Light conveyors
        /// </summary>
        internal static string UseMachine13 {
            get {
                return ResourceManager.GetString("UseMachine13", resourceCulture);
            }
        }

        /// <summary>
        ///   Belt conveyors (heavy)
        /// </summary>
        internal static string UseMachine14 {
            get {
                return ResourceManager.GetString("UseMachine14", resourceCulture);
            }
        }

        /// <summary>
        ///   Screw conveyors
        /// </summary>
        internal static string UseMachine15 {
            get {
                return ResourceManager.GetString("UseMachine15", resourceCulture);
            }
        }

        /// <summary>
        ///   Textile machines
        /// </summary>
        internal static string UseMachine16 {
            get {
                return ResourceManager.GetString("UseMachine16", resourceCulture);
            }
        }

        /// <summary>
        ///   Printing machines
        /// </summary>
        internal static string UseMachine17 {
            get {
                return ResourceManager.GetString("UseMachine17", resourceCulture);
            }
        }

        /// <summary>
        ///   Paper machinery
        /// </summary>
        internal static string UseMachine18 {
            get {
                return ResourceManager.GetString("UseMachine18", resourceCulture);
            }
        }

        /// <summary>
        ///   Lathes and drills
        /// </summary>
        internal static string UseMachine19 {
            get {
                return ResourceManager.GetString("UseMachine19", resourceCulture);
            }
        }

        /// <summary>
        ///   Grinders
        /// </summary>
        internal static string UseMachine20 {
            get {
                return ResourceManager.GetString("UseMachine20", resourceCulture);
            }
        }

        /// <summary>
        ///   Woodworking machines
        /// </summary>
        internal static string UseMachine21 {
            get {
                return ResourceManager.GetString("UseMachine21", resourceCulture);
            }
        }

        /// <summary>
        ///   Centrifugal pumps
        /// </summary>
        internal static string UseMachine22 {
            get {
                return ResourceManager.GetString("UseMachine22", resourceCulture);
            }
        }

        /// <summary>
        ///   Rotary compressors
        /// </summary>
        internal static string UseMachine23 {
            get {
                return ResourceManager.GetString("UseMachine23", resourceCulture);
            }
        }

        /// <summary>
        ///   Piston pumps
        /// </summary>
        internal static string UseMachine24 {
            get {
                return ResourceManager.GetString("UseMachine24", resourceCulture);
            }
        }

        /// <summary>
        ///   Hoists
        /// </summary>
        internal static string UseMachine25 {
            get {
                return ResourceManager.GetString("UseMachine25", resourceCulture);
            }
        }

        /// <summary>
        ///   Bucket elevators
        /// </summary>
        internal static string UseMachine26 {
            get {
                return ResourceManager.GetString("UseMachine26", resourceCulture);
            }
        }

        /// <summary>
        ///   Cranes
        /// </summary>
        internal static string UseMachine27 {
            get {
                return ResourceManager.GetString("UseMachine27", resourceCulture);
            }
        }

        /// <summary>
        ///   Crushers
        /// </summary>
        internal static string UseMachine28 {
            get {
                return ResourceManager.GetString("UseMachine28", resourceCulture);
            }
        }

        /// <summary>
        ///   Mills
        /// </summary>
        internal static string UseMachine29 {
            get {
                return ResourceManager.GetString("UseMachine29", resourceCulture);
            }
        }

        /// <summary>
        ///   Kneaders
        /// </summary>
        internal static string UseMachine30 {
            get {
                return ResourceManager.GetString("UseMachine30", resourceCulture);
            }
        }

        /// <summary>
        ///   Presses and shears
        /// </summary>
        internal static string UseMachine31 {
            get {
                return ResourceManager.GetString("UseMachine31", resourceCulture);
            }
        }

        /// <summary>
        ///   Punches
        /// </summary>
        internal static string UseMachine32 {
            get {
                return ResourceManager.GetString("UseMachine32", resourceCulture);
            }
        }

        /// <summary>
        ///   Mining machinery
        /// </summary>
        internal static string UseMachine33 {
            get {
                return ResourceManager.GetString("UseMachine33", resourceCulture);
            }
        }

        /// <summary>
        ///   Steel mill machinery
        /// </summary>
        internal static string UseMachine34 {
            get {
                return ResourceManager.GetString("UseMachine34", resourceCulture);
            }
        }

        /// <summary>
        ///   Office equipment
        /// </summary>
        internal static string UseMachineC01 {
            get {
                return ResourceManager.GetString("UseMachineC01", resourceCulture);
            }
        }

        /// <summary>
        ///   Household equipment
        /// </summary>
        internal static string UseMachineC02 {
            get {
                return ResourceManager.GetString("UseMachineC02", resourceCulture);
            }
        }

        /// <summary>
        ///   Instruments
        /// </summary>
        internal static string UseMachineC03 {
            get {
                return ResourceManager.GetString("UseMachineC03", resourceCulture);
            }
        }

        /// <summary>
        ///   Fans
        /// </summary>
        internal static string UseMachineC04 {
            get {
                return ResourceManager.GetString("UseMachineC04", resourceCulture);
            }
        }

        /// <summary>
        ///   Conveyors
        /// </summary>
        internal static string UseMachineC05 {
            get {
                return ResourceManager.GetString("UseMachineC05", resourceCulture);
            }
        }

        /// <summary>
        ///   Textile and printing
        /// </summary>
        internal static string UseMachineC06 {
            get {
                return ResourceManager.GetString("UseMachineC06", resourceCulture);
            }
        }

        /// <summary>
        ///   Machine tools
        /// </summary>
        internal static string UseMachineC07 {
            get {
                return ResourceManager.GetString("UseMachineC07", resourceCulture);
            }
        }

        /// <summary>
        ///   Pumps and compressors
        /// </summary>
        internal static string UseMachineC08 {
            get {
                return ResourceManager.GetString("UseMachineC08", resourceCulture);
            }
        }

        /// <summary>
        ///   Hoists and elevators
        /// </summary>
        internal static string UseMachineC09 {
            get {
                return ResourceManager.GetString("UseMachineC09", resourceCulture);
            }
        }

        /// <summary>
        ///   Crushers and mills
        /// </summary>
        internal static string UseMachineC10 {
            get {
                return ResourceManager.GetString("UseMachineC10", resourceCulture);
            }
        }

        /// <summary>
        ///   Presses
        /// </summary>
        internal static string UseMachineC11 {
            get {
                return ResourceManager.GetString("UseMachineC11", resourceCulture);
            }
        }

        /// <summary>
        ///   Heavy machinery
        /// </summary>
        internal static string UseMachineC12 {
            get {
                return ResourceManager.GetString("UseMachineC12", resourceCulture);
            }
        }
    }
}
