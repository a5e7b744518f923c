namespace FenraTo
{
    // The menu ids BrokerageTally writes into the option history (the number its menu item's name
    // ends in, as the other screens pass it): brVallanWise306, brBrokerageD347, brDematStock1116 and
    // brImpindfile2336 open the screen.
    public enum Quanevo
    {
        SettlementDetails = 306,
        Tallylist = 347
    }

    public enum DEMATE
    {
        StockTransfer = 1116
    }

    public enum Support
    {
        ImportDataSupport = 2336
    }
}
