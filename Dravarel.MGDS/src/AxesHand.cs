namespace Dravarel.MGDS
{
    /// <summary>
    /// Specifies the right- or left- handedness of the plotting axes.
    /// </summary>
    [System.Serializable]
    public enum AxesHand
    {
        /// <summary>
        /// Normally oriented axes.
        /// </summary>
        Right = 1,
        /// <summary>
        /// Handedness inverted - Y axis points downwards.
        /// </summary>
        Left = -1,
        /// <summary>
        /// Axes handedness unchanged.
        /// </summary>
        NoNormalization = 0,
    }
}
