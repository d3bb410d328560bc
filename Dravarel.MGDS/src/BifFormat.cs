namespace Dravarel.MGDS
{
    /// <summary>
    /// Specifies the format of a Binary Interchange File (.BIF or .GDS).
    /// </summary>
    [System.Serializable]
    public enum BifFormat
    {
        /// <summary>
        /// Hewlett Packard HP-UX.
        /// </summary>
        HP = 0,
        /// <summary>
        /// Encore Prime.
        /// </summary>
        Prime = 1,
        /// <summary>
        /// DEC Ultrix.
        /// </summary>
        Ultrix = 2,
        /// <summary>
        /// Vax/VMS.
        /// </summary>
        VMS = 3,
        /// <summary>
        /// NT.
        /// </summary>
        NT = 4,
    }
}
