namespace GarneLor
{
    /// <summary>
    /// Prefix of the lines that the FlashLog methods write.
    /// </summary>
    public static class LogUtility
    {
        public static string SharpLogMsg = "# ";
    }
}
