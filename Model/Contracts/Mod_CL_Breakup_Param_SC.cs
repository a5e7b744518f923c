using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Mod_CL_Breakup_Param_SC
    {
    }
}
