namespace Dravarel.MGDS
{
    /// <summary>
    /// Specifies the co-ordinate system against which axes are plotted.
    /// </summary>
    [System.Serializable]
    public enum AxesRelative
    {
        /// <summary>
        /// Plot against the exact co-ordinates of those axes.
        /// </summary>
        ToSetAxes = 0,
        /// <summary>
        /// Plot against the co-ordinates of the centre of the axes.
        /// </summary>
        ToCentreAxes = 1,
        /// <summary>
        /// Plot against normalized co-ordinates in the range 0-1.
        /// </summary>
        ToNormalAxes = 2,
    }
}
