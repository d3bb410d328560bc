namespace Dravarel.MGDS
{
    /// <summary>
    /// A series of flags that define the corresponding acceleration buttons.
    /// </summary>
    [System.FlagsAttribute] [System.Serializable]
    public enum ButtonVis
    {
        /// <summary>
        /// No acceleration buttons.
        /// </summary>
        None = 0,
        /// <summary>
        /// 2D window acceleration buttons.
        /// </summary>
        Wnd2D = 1,
        /// <summary>
        /// 3D window acceleration buttons.
        /// </summary>
        Wnd3D = 2,
        /// <summary>
        /// 2D navigator acceleration buttons.
        /// </summary>
        Nav2D = 4,
        /// <summary>
        /// 3D navigator acceleration buttons.
        /// </summary>
        Nav3D = 8,
    }
}
