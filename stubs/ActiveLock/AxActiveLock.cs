// Stand-in for Axactivelock1884.AxActiveLock, the ActiveLock licensing control, which AxHost cannot
// host under Mono. It keeps no trial record, so it always reports the 30-day trial as used up; it
// has no register or unlock path.
using System.ComponentModel;
using System.Windows.Forms;

namespace Axactivelock1884
{
    public class AxActiveLock : Control, ISupportInitialize
    {
        private const int TrialDays = 30;

        public ContainerControl ContainingControl { get; set; }

        public AxHost.State OcxState { get; set; }

        public virtual int UsedDays
        {
            get { return TrialDays; }
        }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
