namespace Infragistics.Reveal
{
    /// <summary>
    /// This class exposes properties that have to do with flattening data.
    /// </summary>
    [System.Runtime.CompilerServices.DontObfuscate]
    [System.Runtime.CompilerServices.DontHide]
    public class FlattenerSettings
    {
        #region Members

        private static FlattenerSettings _instance;
        private FlattenerSettings()
        {
            this.ChunkingAmount = 3000;
        }

        static FlattenerSettings()
        {
        }
        #endregion

        #region Methods
        /// <summary>
        /// Returns the instance.
        /// </summary>
        public static FlattenerSettings Instance
        {
            get
            {
                if (_instance == null)
                {
                    _instance = new FlattenerSettings();
                }
                return _instance;
            }
        }
        #endregion

        #region Properties

        /// <summary>
        /// An integer property that specifies the amount of records that queries use when loading data.
        /// </summary>
        public int ChunkingAmount { get; set; }

        #endregion
    }
}
