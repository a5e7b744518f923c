/*
 * Declares a contract with no members, in namespace Model.Paramaters rather than Model.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.Paramaters
{
    [DataContract]
    public class DebarredEntityParam
    {
    }
}
