namespace RIB_Belt
{
    /// <summary>
    /// Tension choice of the result tab (Result.SelectTension, 0 to 3). Result names the modes by
    /// how the tension is set, the print code by what is measured; both name the same four values.
    /// </summary>
    public enum SelectTension
    {
        /// <summary>Logical tension, no spring.</summary>
        NonTension = 0,
        Auto = 0,
        /// <summary>Without spring, initial tension entered.</summary>
        Without = 1,
        SetDefectionLoad = 1,
        /// <summary>Spring with logical tension.</summary>
        SpringTypeWihtAutoTension = 2,
        SetDefection = 2,
        /// <summary>Spring with initial tension entered.</summary>
        SpringTypeWithFreeTension = 3,
        SetDeflectionAndDeflectionLoad = 3,
    }

    /// <summary>
    /// Ways of moving a pulley to reach the target belt length (Adjust.FMoveType).
    /// </summary>
    public class AdjustMove
    {
        public enum OptionEnum
        {
            LinearMove = 0,
            RotationMove = 1,
        }
    }

    /// <summary>
    /// Rotation direction of the drive pulley (Input.Rotation).
    /// </summary>
    public enum E_Dir
    {
        Right = 0,
    }

    /// <summary>
    /// Side of the belt a pulley runs on (Layout.InOut).
    /// </summary>
    public enum E_InOut
    {
        Out = 1,
    }
}
