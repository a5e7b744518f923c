namespace FenraTo.DayToDay
{
    /// <summary>
    /// Output media of a printed report, as PrintFactory.PrintData takes them (written from the
    /// settlement master's calls: 1 prints, 2 saves the file, 4 gives the DOS report).
    /// </summary>
    public class MyPrintReport
    {
        public enum PrintMedia
        {
            PrintOut = 1,
            File = 2,
            DosReport = 4
        }
    }
}
