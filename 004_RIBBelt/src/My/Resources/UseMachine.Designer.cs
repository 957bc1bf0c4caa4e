namespace RIB_Belt.My.Resources
{
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class UseMachine
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal UseMachine()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("RIB_Belt.UseMachine", typeof(UseMachine).Assembly);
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
        ///   Light duty
        /// </summary>
        internal static string Application01
        {
            get { return ResourceManager.GetString("Application01", resourceCulture); }
        }

        /// <summary>
        ///   Medium duty
        /// </summary>
        internal static string Application02
        {
            get { return ResourceManager.GetString("Application02", resourceCulture); }
        }

        /// <summary>
        ///   Heavy duty
        /// </summary>
        internal static string Application03
        {
            get { return ResourceManager.GetString("Application03", resourceCulture); }
        }

        /// <summary>
        ///   Extra heavy duty
        /// </summary>
        internal static string Application04
        {
            get { return ResourceManager.GetString("Application04", resourceCulture); }
        }

        /// <summary>
        ///   Office machines
        /// </summary>
        internal static string UseMachine01
        {
            get { return ResourceManager.GetString("UseMachine01", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC01
        {
            get { return ResourceManager.GetString("UseMachineC01", resourceCulture); }
        }

        /// <summary>
        ///   Household appliances
        /// </summary>
        internal static string UseMachine02
        {
            get { return ResourceManager.GetString("UseMachine02", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC02
        {
            get { return ResourceManager.GetString("UseMachineC02", resourceCulture); }
        }

        /// <summary>
        ///   Measuring instruments
        /// </summary>
        internal static string UseMachine03
        {
            get { return ResourceManager.GetString("UseMachine03", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC03
        {
            get { return ResourceManager.GetString("UseMachineC03", resourceCulture); }
        }

        /// <summary>
        ///   Small fans
        /// </summary>
        internal static string UseMachine04
        {
            get { return ResourceManager.GetString("UseMachine04", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC04
        {
            get { return ResourceManager.GetString("UseMachineC04", resourceCulture); }
        }

        /// <summary>
        ///   Light conveyors
        /// </summary>
        internal static string UseMachine05
        {
            get { return ResourceManager.GetString("UseMachine05", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC05
        {
            get { return ResourceManager.GetString("UseMachineC05", resourceCulture); }
        }

        /// <summary>
        ///   Textile machines (light)
        /// </summary>
        internal static string UseMachine06
        {
            get { return ResourceManager.GetString("UseMachine06", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC06
        {
            get { return ResourceManager.GetString("UseMachineC06", resourceCulture); }
        }

        /// <summary>
        ///   Printing machines
        /// </summary>
        internal static string UseMachine07
        {
            get { return ResourceManager.GetString("UseMachine07", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC07
        {
            get { return ResourceManager.GetString("UseMachineC07", resourceCulture); }
        }

        /// <summary>
        ///   Food machines
        /// </summary>
        internal static string UseMachine08
        {
            get { return ResourceManager.GetString("UseMachine08", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC08
        {
            get { return ResourceManager.GetString("UseMachineC08", resourceCulture); }
        }

        /// <summary>
        ///   Agitators (liquid)
        /// </summary>
        internal static string UseMachine09
        {
            get { return ResourceManager.GetString("UseMachine09", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC09
        {
            get { return ResourceManager.GetString("UseMachineC09", resourceCulture); }
        }

        /// <summary>
        ///   Machine tools
        /// </summary>
        internal static string UseMachine10
        {
            get { return ResourceManager.GetString("UseMachine10", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC10
        {
            get { return ResourceManager.GetString("UseMachineC10", resourceCulture); }
        }

        /// <summary>
        ///   Woodworking machines
        /// </summary>
        internal static string UseMachine11
        {
            get { return ResourceManager.GetString("UseMachine11", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC11
        {
            get { return ResourceManager.GetString("UseMachineC11", resourceCulture); }
        }

        /// <summary>
        ///   Pumps
        /// </summary>
        internal static string UseMachine12
        {
            get { return ResourceManager.GetString("UseMachine12", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC12
        {
            get { return ResourceManager.GetString("UseMachineC12", resourceCulture); }
        }

        /// <summary>
        ///   Compressors (rotary)
        /// </summary>
        internal static string UseMachine13
        {
            get { return ResourceManager.GetString("UseMachine13", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC13
        {
            get { return ResourceManager.GetString("UseMachineC13", resourceCulture); }
        }

        /// <summary>
        ///   Blowers
        /// </summary>
        internal static string UseMachine14
        {
            get { return ResourceManager.GetString("UseMachine14", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC14
        {
            get { return ResourceManager.GetString("UseMachineC14", resourceCulture); }
        }

        /// <summary>
        ///   Conveyors
        /// </summary>
        internal static string UseMachine15
        {
            get { return ResourceManager.GetString("UseMachine15", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC15
        {
            get { return ResourceManager.GetString("UseMachineC15", resourceCulture); }
        }

        /// <summary>
        ///   Laundry machines
        /// </summary>
        internal static string UseMachine16
        {
            get { return ResourceManager.GetString("UseMachine16", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC16
        {
            get { return ResourceManager.GetString("UseMachineC16", resourceCulture); }
        }

        /// <summary>
        ///   Paper machines
        /// </summary>
        internal static string UseMachine17
        {
            get { return ResourceManager.GetString("UseMachine17", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC17
        {
            get { return ResourceManager.GetString("UseMachineC17", resourceCulture); }
        }

        /// <summary>
        ///   Textile machines
        /// </summary>
        internal static string UseMachine18
        {
            get { return ResourceManager.GetString("UseMachine18", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC18
        {
            get { return ResourceManager.GetString("UseMachineC18", resourceCulture); }
        }

        /// <summary>
        ///   Mixers
        /// </summary>
        internal static string UseMachine19
        {
            get { return ResourceManager.GetString("UseMachine19", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC19
        {
            get { return ResourceManager.GetString("UseMachineC19", resourceCulture); }
        }

        /// <summary>
        ///   Elevators
        /// </summary>
        internal static string UseMachine20
        {
            get { return ResourceManager.GetString("UseMachine20", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC20
        {
            get { return ResourceManager.GetString("UseMachineC20", resourceCulture); }
        }

        /// <summary>
        ///   Compressors (piston)
        /// </summary>
        internal static string UseMachine21
        {
            get { return ResourceManager.GetString("UseMachine21", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC21
        {
            get { return ResourceManager.GetString("UseMachineC21", resourceCulture); }
        }

        /// <summary>
        ///   Mills
        /// </summary>
        internal static string UseMachine22
        {
            get { return ResourceManager.GetString("UseMachine22", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC22
        {
            get { return ResourceManager.GetString("UseMachineC22", resourceCulture); }
        }

        /// <summary>
        ///   Crushers
        /// </summary>
        internal static string UseMachine23
        {
            get { return ResourceManager.GetString("UseMachine23", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC23
        {
            get { return ResourceManager.GetString("UseMachineC23", resourceCulture); }
        }

        /// <summary>
        ///   Hoists
        /// </summary>
        internal static string UseMachine24
        {
            get { return ResourceManager.GetString("UseMachine24", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC24
        {
            get { return ResourceManager.GetString("UseMachineC24", resourceCulture); }
        }

        /// <summary>
        ///   Rubber machines
        /// </summary>
        internal static string UseMachine25
        {
            get { return ResourceManager.GetString("UseMachine25", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC25
        {
            get { return ResourceManager.GetString("UseMachineC25", resourceCulture); }
        }

        /// <summary>
        ///   Saws
        /// </summary>
        internal static string UseMachine26
        {
            get { return ResourceManager.GetString("UseMachine26", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC26
        {
            get { return ResourceManager.GetString("UseMachineC26", resourceCulture); }
        }

        /// <summary>
        ///   Vibrating screens
        /// </summary>
        internal static string UseMachine27
        {
            get { return ResourceManager.GetString("UseMachine27", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC27
        {
            get { return ResourceManager.GetString("UseMachineC27", resourceCulture); }
        }

        /// <summary>
        ///   Kilns
        /// </summary>
        internal static string UseMachine28
        {
            get { return ResourceManager.GetString("UseMachine28", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC28
        {
            get { return ResourceManager.GetString("UseMachineC28", resourceCulture); }
        }

        /// <summary>
        ///   Presses
        /// </summary>
        internal static string UseMachine29
        {
            get { return ResourceManager.GetString("UseMachine29", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC29
        {
            get { return ResourceManager.GetString("UseMachineC29", resourceCulture); }
        }

        /// <summary>
        ///   Extruders
        /// </summary>
        internal static string UseMachine30
        {
            get { return ResourceManager.GetString("UseMachine30", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC30
        {
            get { return ResourceManager.GetString("UseMachineC30", resourceCulture); }
        }

        /// <summary>
        ///   Excavators
        /// </summary>
        internal static string UseMachine31
        {
            get { return ResourceManager.GetString("UseMachine31", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC31
        {
            get { return ResourceManager.GetString("UseMachineC31", resourceCulture); }
        }

        /// <summary>
        ///   Mining machines
        /// </summary>
        internal static string UseMachine32
        {
            get { return ResourceManager.GetString("UseMachine32", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC32
        {
            get { return ResourceManager.GetString("UseMachineC32", resourceCulture); }
        }

        /// <summary>
        ///   Rolling mills
        /// </summary>
        internal static string UseMachine33
        {
            get { return ResourceManager.GetString("UseMachine33", resourceCulture); }
        }

        /// <summary>
        ///   (empty)
        /// </summary>
        internal static string UseMachineC33
        {
            get { return ResourceManager.GetString("UseMachineC33", resourceCulture); }
        }
    }
}
