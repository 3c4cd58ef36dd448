using System.Windows.Forms;

namespace LockData
{
    /// <summary>
    /// The software lock: the main window asks it, every TimerLD tick, whether the lock is still
    /// there, on this machine (CheckConnect) or on the machine of the network that holds it
    /// (CheckConnectByNet). The answer comes from the lock device (UsbLock).
    /// </summary>
    public partial class FrmLock : Form
    {
        public FrmLock()
        {
            InitializeComponent();
        }

        /// <summary>True when the lock is found on this machine.</summary>
        public bool CheckConnect()
        {
            return ShowState(UsbLock.Find());
        }

        /// <summary>True when the lock is found on the named machine of the network.</summary>
        public bool CheckConnectByNet(string ServerName)
        {
            return ShowState(UsbLock.FindOn(ServerName ?? ""));
        }

        private bool ShowState(bool Found)
        {
            lblState.Text = Found ? "قفل نرم افزار يافت شد." : "قفل نرم افزار يافت نشد.";
            return Found;
        }
    }
}
