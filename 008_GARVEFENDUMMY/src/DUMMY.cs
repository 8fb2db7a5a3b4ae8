/*
 * Hardware configuration whose user interface is a MainForm: once the base class raises OnLoaded,
 * it builds the form, hands it the base's data, and registers it as the configuration form.
 */
using Microsoft.VisualBasic;
using MELVANEX;

namespace GARVEFEN.DUMMY
{
    public class DUMMY : HwConfigBase
    {

        private MainForm mDisplay;

        public DUMMY() : base()
        {
            // Form creation waits for OnLoaded because it needs GarveFen and MyModelConfig from
            // the base.
            OnLoaded += new OnLoadedEventHandler(DUMMY_OnLoaded);
        }

        private void DUMMY_OnLoaded()
        {
            mDisplay = new MainForm();
            mDisplay.InitData(GarveFen, MyModelConfig);
            // Assigning this runs the form's refresh routines, so InitData has to come first.
            mDisplay.DUMMY = this;

            MyConfigForm = mDisplay;
        }

        public MainForm MainDisp
        {
            get { return mDisplay; }
        }
    }

}
