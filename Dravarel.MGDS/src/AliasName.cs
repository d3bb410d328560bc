namespace Dravarel.MGDS
{
    /// <summary>
    /// Defines MicroGDS naming scopes.
    /// </summary>
    [System.Serializable]
    public enum AliasName
    {
        /// <summary>
        /// The scope of a symbol name (e.g. a layer) is restricted to the current drawing.
        /// </summary>
        Layer = 1,
        /// <summary>
        /// The scope of a window name is restricted to the current drawing.
        /// </summary>
        Window = 2,
        /// <summary>
        /// The scope of a raster name or path is not restricted.
        /// </summary>
        Raster = 3, // definition includes scan in
        /// <summary>
        /// Values are explicit and 6 is unused. Keep the existing numbers when adding members so
        /// stored or exchanged values still match.
        /// </summary>
        Library = 4,
        /// <summary>
        /// The scope of a symbol name (e.g. a layer) is restricted to the current drawing and drawings used by that drawing via the same reference name. Recursive.
        /// </summary>
        Reference = 5,
        /// <summary>
        /// The scope of a renderer name is restricted to the current drawing.
        /// </summary>
        Renderer = 7,
    }
}
