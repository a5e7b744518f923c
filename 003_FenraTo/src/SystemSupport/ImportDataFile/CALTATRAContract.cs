namespace Model
{
    /// <summary>
    /// A row of the contract details the CALTATRA contract-specification import returns
    /// (ImportExchange.GridsAndReplies.cs, mClient_CALTATRAContractSCCompleted). Written for this build from
    /// that caller: the row's fields are not in the source, and the grid generates its columns from
    /// the rows it gets.
    /// </summary>
    public class CALTATRAContract
    {
    }
}
