// Stand-in for AxSHDocVw.AxWebBrowser, the Internet Explorer WebBrowser ActiveX wrapper, which
// cannot be hosted under Mono (AxHost throws). A managed control with the members the designers
// use; Navigate shows the address it is told to go to and fetches nothing.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxSHDocVw
{
    public class AxWebBrowser : Control, ISupportInitialize
    {
        private readonly Label address = new Label();

        public AxWebBrowser()
        {
            address.Dock = DockStyle.Fill;
            Controls.Add(address);
        }

        public ContainerControl ContainingControl { get; set; }

        public AxHost.State OcxState { get; set; }

        public void Navigate(string URL)
        {
            address.Text = URL;
        }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
