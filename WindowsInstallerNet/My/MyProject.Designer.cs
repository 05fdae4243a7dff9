// The My.MyProject module whose Application (Info.Title) WI.InstallaAggiornamento reads.
namespace WindowsInstallerNet.My {
    internal static class MyProject {
        private static MyApplication _application;

        internal static MyApplication Application {
            get {
                if (_application == null) _application = new MyApplication();
                return _application;
            }
        }
    }
}
