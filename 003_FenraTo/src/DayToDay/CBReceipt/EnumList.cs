namespace FenraTo.DayToDay.CBReceipt
{
    /// <summary>
    /// Entry modes the receipt screen compares lcMode against by name ("ADD", "EDIT").
    /// </summary>
    public static class EnumList
    {
        public enum LDMode
        {
            ADD,
            EDIT
        }
    }
}
