using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Mod_App_Web_Config_SC
    {
    }
}
