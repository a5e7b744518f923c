/*
 * Serializes as a collection of ReoprtOutputType entries and inherits all of List's behaviour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [CollectionDataContract]
    public class ReportOutputTypeList : List<ReoprtOutputType>
    {
    }
}
