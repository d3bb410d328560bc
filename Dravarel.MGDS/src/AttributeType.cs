namespace Dravarel.MGDS
{
    /// <summary>
    /// Defines data types for attribute field data.
    /// </summary>
    [System.Serializable]
    public enum AttributeType
    {
        /// <summary>
        /// Whole Word Text.
        /// </summary>
        Text = 0,
        /// <summary>
        /// Only the first Word.
        /// </summary>
        Words = 1,
        /// <summary>
        /// 64 bit Decimal Number.
        /// </summary>
        DecDbl = 2,
        /// <summary>
        /// 32 bit Number.
        /// </summary>
        DecSing = 3,
        /// <summary>
        /// 64 bit Number.
        /// </summary>
        Number = 4,
    }
}
