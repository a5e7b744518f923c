// Stand-in of the server's business layer, written from the clients' two-tier call sites; not the
// server. The server's business layer is not part of this repository and is not rebuilt; every
// member throws NotSupportedException.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using Model;
using Model.Paramaters;
namespace BLL.DayToDay.Demat_Stock_Transfer
{
    public class bllCustodialTradesPOARequest
    {
        public bllCustodialTradesPOARequest(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile CheckLedgerBalance(string cClientCode, bool IsCheckLedgerBalance, string cOptionType) { throw new System.NotSupportedException(BLL.StandIn.Message); }
        public Model.clsZipFile GetNonPOABlockFunds() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class bllJvForReversalFinance
    {
        public bllJvForReversalFinance(Model.modUser CurrentUserObj) { }
        public Model.clsZipFile GetJvForReversalFinance(string tcStartJvnumber, string tcEndJvnumber, System.DateTime tdTransactiondate, string tcSeriescode, string tcSeriestag, string tcExchcode, string tcNarrationline1, string tcNarrationline2, string tcNarrationline3, string tcNarrationline4, ref Model.clsZipFile vFileDetail) { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}
