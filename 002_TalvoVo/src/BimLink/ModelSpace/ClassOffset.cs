namespace TalvoVo.BimLink.ModelSpace
{
    /// <summary>
    /// Information of the offsets of the beam.
    /// If it is a vertical beam then this indicates the warping of the beam.
    /// If the beam is horizontal, this indicates the offsets at respective ends. 
    /// </summary>
    public sealed class ClassOffset
    {
        /// <summary>
        /// Create a new instance of ClassOffset.
        /// </summary>
        public ClassOffset() { }
        /// <summary>
        /// Get or set the offset in dx.
        /// </summary>
        public double Dx { get; set; }

        /// <summary>
        /// Get or set the offset in dy.
        /// </summary>
        public double Dy { get; set; }

        /// <summary>
        /// Get or set the offset in dz.
        /// </summary>
        public double Dz { get; set; }
    }
}
