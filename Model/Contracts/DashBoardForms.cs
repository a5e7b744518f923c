using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum DashBoardForms
    {
        [EnumMember] ClientInformation,
        [EnumMember] DashBoard_NSDL_Transaction,
        [EnumMember] FinancialStatement,
        [EnumMember] Images,
        [EnumMember] CCMClientInformation,
        [EnumMember] CashDerFinPortfolio
    }
}
