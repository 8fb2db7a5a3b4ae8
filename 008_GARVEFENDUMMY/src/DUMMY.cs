using Microsoft.VisualBasic;
using MELVANEX;

namespace GARVEFEN.DUMMY
{
    public class DUMMY : HwConfigBase
    {

        private MainForm mDisplay;

        public DUMMY() : base()
        {
            OnLoaded += new OnLoadedEventHandler(CL29V2_OnLoaded);
        }

        private void CL29V2_OnLoaded()
        {
            mDisplay = new MainForm();
            mDisplay.InitData(GarveFen, MyModelConfig);
            mDisplay.RC53 = this;

            MyConfigForm = mDisplay;
        }

        public MainForm MainDisp
        {
            get { return mDisplay; }
        }
    }

}
