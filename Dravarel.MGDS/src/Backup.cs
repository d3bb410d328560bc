namespace Dravarel.MGDS
{
    /// <summary>
    /// Specifies the frequency with which MicroGDS will create backups of an active drawing.
    /// </summary>
    [System.Serializable]
    public enum Backup
    {
        /// <summary>
        /// Do not backup.
        /// </summary>
        Never = 0,
        /// <summary>
        /// Backup each minute.
        /// </summary>
        Every1 = 1,
        /// <summary>
        /// Backup every 15 minutes.
        /// </summary>
        Every15 = 2,
        /// <summary>
        /// Backup every 30 minutes.
        /// </summary>
        Every30 = 3,
        /// <summary>
        /// Backup every 60 minutes.
        /// </summary>
        Every60 = 4,
    }
}
