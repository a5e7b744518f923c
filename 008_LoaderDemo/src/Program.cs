using System;

namespace LoaderDemo
{
    public static class Program
    {
        /// <summary>
        /// Args[0] is "zipname~count~downloadPath~port", Args[1] the application's exe name
        /// (VersionDownloader reads both). A slot with no argument stays null.
        /// </summary>
        public static string[] Args = new string[2];

        [STAThread]
        private static void Main(string[] args)
        {
            Array.Copy(args, Args, Math.Min(args.Length, Args.Length));
            App app = new App();
            app.InitializeComponent();
            app.Run();
        }
    }
}
