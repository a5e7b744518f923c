/*
 * Pairs a menu command and name with a RoleID string and a bool IsAuthorised, each sent under its
 * property name through data-contract serialization.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuMaster
    {
        [DataMember]
        public string ICommand { get; set; }

        [DataMember]
        public bool IsAuthorised { get; set; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public string RoleID { get; set; }
    }
}
