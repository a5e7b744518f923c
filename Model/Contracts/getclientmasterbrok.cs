/*
 * Holds one client's brokerage setup as a flat serializable row: client code, name and terminal, a
 * row id and row number, then members grouped by the suffixes BROKII, CARRYBROK, DELBROK, JOBBROK
 * and TURNBROK. Within each group the same prefixes recur (EXCH, BOOK, BOOKCD, PRODCD, PRODDESC,
 * BROKTRANS, VALIDUP), so a member added to one group usually has a counterpart to check in the
 * others. Values are strings except the integer ids and the nullable VALIDUP dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getclientmasterbrok
    {
        /// <summary>
        /// Non-nullable, so a missing value deserializes as zero, unlike NROWNUMBER, which can be
        /// null.
        /// </summary>
        [DataMember]
        public int Rowid { get; set; }

        [DataMember]
        public string EXCHBROKII { get; set; }

        [DataMember]
        public string BOOKBROKII { get; set; }

        [DataMember]
        public string BOOKCDJOBBROK { get; set; }

        /// <summary>
        /// In the CARRYBROK group this member stands where the other four groups have a
        /// BROKCD-prefixed member.
        /// </summary>
        [DataMember]
        public string BROKCARRYBROK { get; set; }

        [DataMember]
        public string BROKCDBROKII { get; set; }

        [DataMember]
        public string BROKCDDELBROK { get; set; }

        [DataMember]
        public string BROKCDJOBBROK { get; set; }

        [DataMember]
        public string BROKCDTURNBROK { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string EXCHCARRYBROK { get; set; }

        [DataMember]
        public string EXCHDELBROK { get; set; }

        [DataMember]
        public string EXCHJOBBROK { get; set; }

        [DataMember]
        public string EXCHTURNBROK { get; set; }

        [DataMember]
        public string PRODCDJOBBROK { get; set; }

        /// <summary>
        /// The five VALIDUP dates are nullable, so a group can leave its date empty instead of
        /// holding a placeholder date.
        /// </summary>
        [DataMember]
        public DateTime? VALIDUPBROKII { get; set; }

        [DataMember]
        public DateTime? VALIDUPCARRYBROK { get; set; }

        [DataMember]
        public DateTime? VALIDUPDELBROK { get; set; }

        [DataMember]
        public DateTime? VALIDUPJOBBROK { get; set; }

        [DataMember]
        public DateTime? VALIDUPTURNBROK { get; set; }

        [DataMember]
        public string BOOKCARRYBROK { get; set; }

        [DataMember]
        public string BOOKCDBROKII { get; set; }

        [DataMember]
        public string BOOKCDCARRYBROK { get; set; }

        [DataMember]
        public string BOOKCDDELBROK { get; set; }

        [DataMember]
        public string BOOKCDTURNBROK { get; set; }

        [DataMember]
        public string BOOKDELBROK { get; set; }

        [DataMember]
        public string BOOKTURNBROK { get; set; }

        [DataMember]
        public string PRODCDBROKII { get; set; }

        [DataMember]
        public string PRODCDCARRYBROK { get; set; }

        [DataMember]
        public string PRODCDDELBROK { get; set; }

        [DataMember]
        public string PRODCDTURNBROK { get; set; }

        [DataMember]
        public string PRODDESCBROKII { get; set; }

        [DataMember]
        public string PRODDESCCARRYBROK { get; set; }

        [DataMember]
        public string PRODDESCDELBROK { get; set; }

        [DataMember]
        public string PRODDESCTURNBROK { get; set; }

        [DataMember]
        public string BOOKJOBBROK { get; set; }

        [DataMember]
        public string BROKTRANSBROKII { get; set; }

        [DataMember]
        public string BROKTRANSCARRYBROK { get; set; }

        [DataMember]
        public string BROKTRANSDELBROK { get; set; }

        [DataMember]
        public string BROKTRANSJOBBROK { get; set; }

        [DataMember]
        public string BROKTRANSTURNBROK { get; set; }

        /// <summary>
        /// Present only in the CARRYBROK group, and no other group has a DAYS-prefixed member.
        /// </summary>
        [DataMember]
        public string DAYSCARRYBROK { get; set; }

        /// <summary>
        /// Nullable, unlike Rowid, so a row can arrive without a number.
        /// </summary>
        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string PRODDESCJOBBROK { get; set; }
    }
}
