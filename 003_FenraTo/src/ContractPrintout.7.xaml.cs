namespace FenraTo
{
    public partial class ContractPrintout
    {
    }
}
