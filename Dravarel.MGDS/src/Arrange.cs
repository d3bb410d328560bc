namespace Dravarel.MGDS
{
    /// <summary>
    /// Specifies how multiple drawing windows are sorted.
    /// </summary>
    [System.Serializable]
    public enum Arrange
    {
        /// <summary>
        /// Arranges drawings so they overlap on the screen, but do not overlap the Panel or Message window.
        /// </summary>
        Cascade = 0,
        /// <summary>
        /// Arranges all child windows in tile format.
        /// </summary>
        Tile = 1,
        /// <summary>
        /// Arranges the drawings at the foot of the screen full-width but very short, invokes an animation of each drawing's Icon and caption.
        /// </summary>
        Icons = 2,
        /// <summary>
        /// Reduce the drawing to a short, full-width bar on the screen.
        /// </summary>
        Minimise = 3,
        /// <summary>
        /// Maximise the drawing to occupy all the MicroGDS display area.
        /// </summary>
        Maximise = 4,
        /// <summary>
        /// Reverses previous Minimise and Maximise actions.
        /// </summary>
        Restore = 5,
        /// <summary>
        /// Arrange the drawings horizontally, full-width but shortened to share the display area.
        /// </summary>
        TileHoriz = 7,
        /// <summary>
        /// Arrange the drawings vertically, full-height but slimmed to share the display area.
        /// </summary>
        TileVert = 6,
    }
}
