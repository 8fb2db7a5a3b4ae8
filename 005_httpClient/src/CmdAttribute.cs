namespace httpClient
{
    /// <summary>
    /// One "name&gt;value" line of a request to the message server; Command.getStringCmdList joins
    /// them.
    /// </summary>
    class CmdAttribute
    {
        private string mName = string.Empty;
        private string mValue = string.Empty;

        public CmdAttribute()
        {
        }
        public CmdAttribute(string name, string value)
        {
            mName = name;
            mValue = value;
        }
        public string attributeName
        {
            get { return mName; }
            set { mName = value; }
        }
        public string attributeValue
        {
            get { return mValue; }
            set { mValue = value; }
        }
    }
}
