/*
 * Entry point that copies the first five command-line arguments into the shared static Args array,
 * then loads and runs the WPF application.
 */
using FenraTo;
using System.Windows;

namespace FenraTo
{
    class Program
    {
        static public string[] Args = new string[5];
        [System.STAThreadAttribute()]
        private static void Main(string[] args)
        {
			// With fewer than five arguments nothing is copied, so every Args entry stays null;
			// arguments past the fifth are ignored.
			if (args.Length >= 5){
               Program.Args[0] = args[0].ToString() ;
               Program.Args[1] = args[1].ToString() ;
               Program.Args[2] = args[2].ToString() ;
               Program.Args[3] = args[3].ToString() ;
               Program.Args[4] = args[4].ToString() ;
            }
			App app = new App();
            app.InitializeComponent();
            app.Run();
        }
    }
}
