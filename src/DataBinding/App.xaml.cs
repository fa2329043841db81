using System.Windows;
using System.Windows.Navigation;
using Microsoft.Phone.Controls;

namespace DataBinding
{
    /// <summary>
    /// The phone application: the host navigates its frame to the start page that
    /// Properties/WMAppManifest.xml names (ItemSourcePage.xaml), and the frame is shown then.
    /// </summary>
    public partial class App : Application
    {
        public PhoneApplicationFrame RootFrame { get; private set; }

        public App()
        {
            InitializeComponent();
            RootFrame = new PhoneApplicationFrame();
            RootFrame.Navigated += ShowFrame;
        }

        private void ShowFrame(object sender, NavigationEventArgs e)
        {
            RootVisual = RootFrame;
            RootFrame.Navigated -= ShowFrame;
        }
    }
}
