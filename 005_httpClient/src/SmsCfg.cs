namespace httpClient
{
    /// <summary>
    /// Settings of the SMS service, kept in the client's settings file (httpClientConfig.xml).
    /// </summary>
    class SmsCfg
    {
        private InitialCfg mCfg = new InitialCfg();

        /// <summary>
        /// Reads the settings file beside the assembly; throws if it is missing.
        /// </summary>
        public void readSMSCfgFile()
        {
            mCfg.readInitialFile();
        }
    }
}
