namespace GarneLor
{
    /// <summary>
    /// Load input mode, as held in Input.InputMode (0: actual load, 1: motor).
    /// </summary>
    public static class ModeType
    {
        public static class InputModeEnum
        {
            public const int MM_MODE = 1;
        }
    }
}
