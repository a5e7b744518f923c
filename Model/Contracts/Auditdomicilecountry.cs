/*
 * Has no data members, so serializing it produces an element with no content.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Auditdomicilecountry
    {
    }
}
