/*
 * Holds one row of a month-by-month report as a data contract. Each row is keyed by code and name
 * pairs for zone, CRO, branch, dealer, family, introducer, team leader and client. For each of
 * twelve three-letter months it carries the same 26 figures, plus seven figures with no month
 * prefix and client counts at several levels. Every member, including the numeric-looking ones, is
 * a string, so no number is checked or parsed during serialization. Without Order,
 * DataContractSerializer writes members alphabetically, so the APR block comes before the DEC
 * block whatever the declaration order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFamilyCrossMonth
    {
        /// <summary>
        /// CZONAME is declared first, but its code CZOCODE sits after the month-free totals;
        /// declaration order has no effect on the serialized order.
        /// </summary>
        [DataMember]
        public string CZONAME { get; set; }

        /// <summary>
        /// The DEC block has 26 members, each NDEC plus a suffix. The suffixes are CLIENTTRADES;
        /// CURRFUT and CURROPT each with BROK, REFUND and TURNOVER; DELIVERYBROK, DELIVERYTURNOVER
        /// and DELREFUND; FUT, OPT and NORMAL each with BROK, REFUND and TURNOVER; GROSSBROK and
        /// GROSSTURNOVER; INCLAMOUNT; NETBROKERAGE and NETPERCENTAGE; PERCENTAGE; and SUBBROKERAGE.
        /// That makes 1+6+3+9+2+1+2+1+1 = 26.
        /// </summary>
        [DataMember]
        public string NDECCLIENTTRADES { get; set; }

        [DataMember]
        public string NDECCURRFUTBROK { get; set; }

        [DataMember]
        public string NDECCURRFUTREFUND { get; set; }

        [DataMember]
        public string NDECCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NDECCURROPTBROK { get; set; }

        [DataMember]
        public string NDECCURROPTREFUND { get; set; }

        [DataMember]
        public string NDECCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NDECDELIVERYBROK { get; set; }

        [DataMember]
        public string NDECDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NDECDELREFUND { get; set; }

        [DataMember]
        public string NDECFUTBROK { get; set; }

        [DataMember]
        public string NDECFUTREFUND { get; set; }

        [DataMember]
        public string NDECFUTTURNOVER { get; set; }

        [DataMember]
        public string NDECGROSSBROK { get; set; }

        [DataMember]
        public string NDECGROSSTURNOVER { get; set; }

        [DataMember]
        public string NDECINCLAMOUNT { get; set; }

        [DataMember]
        public string NDECNETBROKERAGE { get; set; }

        [DataMember]
        public string NDECNETPERCENTAGE { get; set; }

        [DataMember]
        public string NDECNORMALBROK { get; set; }

        [DataMember]
        public string NDECNORMALREFUND { get; set; }

        [DataMember]
        public string NDECNORMALTURNOVER { get; set; }

        [DataMember]
        public string NDECOPTBROK { get; set; }

        [DataMember]
        public string NDECOPTREFUND { get; set; }

        [DataMember]
        public string NDECOPTTURNOVER { get; set; }

        [DataMember]
        public string NDECPERCENTAGE { get; set; }

        [DataMember]
        public string NDECSUBBROKERAGE { get; set; }

        /// <summary>
        /// FEB uses the same 26 suffixes. Every month member is named N, then the month, then the
        /// suffix: NFEB plus FUTTURNOVER gives NFEBFUTTURNOVER. Swapping the three letters finds
        /// the same figure in another month.
        /// </summary>
        [DataMember]
        public string NFEBCLIENTTRADES { get; set; }

        [DataMember]
        public string NFEBCURRFUTBROK { get; set; }

        [DataMember]
        public string NFEBCURRFUTREFUND { get; set; }

        [DataMember]
        public string NFEBCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NFEBCURROPTBROK { get; set; }

        [DataMember]
        public string NFEBCURROPTREFUND { get; set; }

        [DataMember]
        public string NFEBCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NFEBDELIVERYBROK { get; set; }

        [DataMember]
        public string NFEBDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NFEBDELREFUND { get; set; }

        [DataMember]
        public string NFEBFUTBROK { get; set; }

        [DataMember]
        public string NFEBFUTREFUND { get; set; }

        [DataMember]
        public string NFEBFUTTURNOVER { get; set; }

        [DataMember]
        public string NFEBGROSSBROK { get; set; }

        [DataMember]
        public string NFEBGROSSTURNOVER { get; set; }

        [DataMember]
        public string NFEBINCLAMOUNT { get; set; }

        [DataMember]
        public string NFEBNETBROKERAGE { get; set; }

        [DataMember]
        public string NFEBNETPERCENTAGE { get; set; }

        [DataMember]
        public string NFEBNORMALBROK { get; set; }

        [DataMember]
        public string NFEBNORMALREFUND { get; set; }

        [DataMember]
        public string NFEBNORMALTURNOVER { get; set; }

        [DataMember]
        public string NFEBOPTBROK { get; set; }

        [DataMember]
        public string NFEBOPTREFUND { get; set; }

        [DataMember]
        public string NFEBOPTTURNOVER { get; set; }

        [DataMember]
        public string NFEBPERCENTAGE { get; set; }

        [DataMember]
        public string NFEBSUBBROKERAGE { get; set; }

        /// <summary>
        /// These are seven members with no month prefix, and they reuse seven of the month
        /// suffixes: GROSSBROK, GROSSTURNOVER, INCLAMOUNT, NETBROKERAGE, NETPERCENTAGE, PERCENTAGE
        /// and SUBBROKERAGE, the last four declared further down. The CURRFUT, CURROPT, FUT, OPT,
        /// NORMAL and delivery figures, the refund figures and CLIENTTRADES have no month-free
        /// counterpart.
        /// </summary>
        [DataMember]
        public string NGROSSBROK { get; set; }

        [DataMember]
        public string NGROSSTURNOVER { get; set; }

        [DataMember]
        public string NINCLAMOUNT { get; set; }

        /// <summary>
        /// JAN is declared after FEB, so calendar order isn't kept by declaration. It isn't kept on
        /// the wire either, where alphabetical order gives APR, AUG, DEC, FEB, JAN, JUL, JUN, MAR,
        /// MAY, NOV, OCT, SEP. A consumer that needs calendar order has to impose it.
        /// </summary>
        [DataMember]
        public string NJANCLIENTTRADES { get; set; }

        [DataMember]
        public string NJANCURRFUTBROK { get; set; }

        [DataMember]
        public string NJANCURRFUTREFUND { get; set; }

        [DataMember]
        public string NJANCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NJANCURROPTBROK { get; set; }

        [DataMember]
        public string NJANCURROPTREFUND { get; set; }

        [DataMember]
        public string NJANCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NJANDELIVERYBROK { get; set; }

        [DataMember]
        public string NJANDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NJANDELREFUND { get; set; }

        [DataMember]
        public string NJANFUTBROK { get; set; }

        [DataMember]
        public string NJANFUTREFUND { get; set; }

        [DataMember]
        public string NJANFUTTURNOVER { get; set; }

        [DataMember]
        public string NJANGROSSBROK { get; set; }

        [DataMember]
        public string NJANGROSSTURNOVER { get; set; }

        [DataMember]
        public string NJANINCLAMOUNT { get; set; }

        [DataMember]
        public string NJANNETBROKERAGE { get; set; }

        [DataMember]
        public string NJANNETPERCENTAGE { get; set; }

        [DataMember]
        public string NJANNORMALBROK { get; set; }

        [DataMember]
        public string NJANNORMALREFUND { get; set; }

        [DataMember]
        public string NJANNORMALTURNOVER { get; set; }

        [DataMember]
        public string NJANOPTBROK { get; set; }

        [DataMember]
        public string NJANOPTREFUND { get; set; }

        [DataMember]
        public string NJANOPTTURNOVER { get; set; }

        [DataMember]
        public string NJANPERCENTAGE { get; set; }

        [DataMember]
        public string NJANSUBBROKERAGE { get; set; }

        /// <summary>
        /// Because these are strings, "0", "" and null are three distinct values for a MAR figure;
        /// the type converts none of them and treats none as equivalent.
        /// </summary>
        [DataMember]
        public string NMARCLIENTTRADES { get; set; }

        [DataMember]
        public string NMARCURRFUTBROK { get; set; }

        [DataMember]
        public string NMARCURRFUTREFUND { get; set; }

        [DataMember]
        public string NMARCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NMARCURROPTBROK { get; set; }

        [DataMember]
        public string NMARCURROPTREFUND { get; set; }

        [DataMember]
        public string NMARCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NMARDELIVERYBROK { get; set; }

        [DataMember]
        public string NMARDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NMARDELREFUND { get; set; }

        [DataMember]
        public string NMARFUTBROK { get; set; }

        [DataMember]
        public string NMARFUTREFUND { get; set; }

        [DataMember]
        public string NMARFUTTURNOVER { get; set; }

        [DataMember]
        public string NMARGROSSBROK { get; set; }

        [DataMember]
        public string NMARGROSSTURNOVER { get; set; }

        [DataMember]
        public string NMARINCLAMOUNT { get; set; }

        [DataMember]
        public string NMARNETBROKERAGE { get; set; }

        [DataMember]
        public string NMARNETPERCENTAGE { get; set; }

        [DataMember]
        public string NMARNORMALBROK { get; set; }

        [DataMember]
        public string NMARNORMALREFUND { get; set; }

        [DataMember]
        public string NMARNORMALTURNOVER { get; set; }

        [DataMember]
        public string NMAROPTBROK { get; set; }

        [DataMember]
        public string NMAROPTREFUND { get; set; }

        [DataMember]
        public string NMAROPTTURNOVER { get; set; }

        [DataMember]
        public string NMARPERCENTAGE { get; set; }

        [DataMember]
        public string NMARSUBBROKERAGE { get; set; }

        [DataMember]
        public string NNETBROKERAGE { get; set; }

        [DataMember]
        public string NNETPERCENTAGE { get; set; }

        [DataMember]
        public string NPERCENTAGE { get; set; }

        [DataMember]
        public string NSUBBROKERAGE { get; set; }

        /// <summary>
        /// CEXCHLEVEL and CPREVIOUSYEAR are carried per row outside the month blocks; like every
        /// member here they stay null when absent.
        /// </summary>
        [DataMember]
        public string CEXCHLEVEL { get; set; }

        [DataMember]
        public string CPREVIOUSYEAR { get; set; }

        [DataMember]
        public string CRONAME { get; set; }

        /// <summary>
        /// CZOCODE pairs with CZONAME near the top, and CRONAME pairs with CROCODE further down;
        /// each code and name is an independent string.
        /// </summary>
        [DataMember]
        public string CZOCODE { get; set; }

        /// <summary>
        /// APR sorts first among the months, so on the wire its 26 members come before every other
        /// month's block.
        /// </summary>
        [DataMember]
        public string NAPRCLIENTTRADES { get; set; }

        [DataMember]
        public string NAPRCURRFUTBROK { get; set; }

        [DataMember]
        public string NAPRCURRFUTREFUND { get; set; }

        [DataMember]
        public string NAPRCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NAPRCURROPTBROK { get; set; }

        [DataMember]
        public string NAPRCURROPTREFUND { get; set; }

        [DataMember]
        public string NAPRCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NAPRDELIVERYBROK { get; set; }

        [DataMember]
        public string NAPRDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NAPRDELREFUND { get; set; }

        [DataMember]
        public string NAPRFUTBROK { get; set; }

        [DataMember]
        public string NAPRFUTREFUND { get; set; }

        [DataMember]
        public string NAPRFUTTURNOVER { get; set; }

        [DataMember]
        public string NAPRGROSSBROK { get; set; }

        [DataMember]
        public string NAPRGROSSTURNOVER { get; set; }

        [DataMember]
        public string NAPRINCLAMOUNT { get; set; }

        [DataMember]
        public string NAPRNETBROKERAGE { get; set; }

        [DataMember]
        public string NAPRNETPERCENTAGE { get; set; }

        [DataMember]
        public string NAPRNORMALBROK { get; set; }

        [DataMember]
        public string NAPRNORMALREFUND { get; set; }

        [DataMember]
        public string NAPRNORMALTURNOVER { get; set; }

        [DataMember]
        public string NAPROPTBROK { get; set; }

        [DataMember]
        public string NAPROPTREFUND { get; set; }

        [DataMember]
        public string NAPROPTTURNOVER { get; set; }

        [DataMember]
        public string NAPRPERCENTAGE { get; set; }

        [DataMember]
        public string NAPRSUBBROKERAGE { get; set; }

        /// <summary>
        /// In AUG, as in every month, six triples of BROK, REFUND and TURNOVER-style members
        /// account for 18 of the 26: CURRFUT, CURROPT, delivery, FUT, NORMAL and OPT. The delivery
        /// refund is shortened to DELREFUND, so a name built as NAUGDELIVERYREFUND matches no
        /// member.
        /// </summary>
        [DataMember]
        public string NAUGCLIENTTRADES { get; set; }

        [DataMember]
        public string NAUGCURRFUTBROK { get; set; }

        [DataMember]
        public string NAUGCURRFUTREFUND { get; set; }

        [DataMember]
        public string NAUGCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NAUGCURROPTBROK { get; set; }

        [DataMember]
        public string NAUGCURROPTREFUND { get; set; }

        [DataMember]
        public string NAUGCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NAUGDELIVERYBROK { get; set; }

        [DataMember]
        public string NAUGDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NAUGDELREFUND { get; set; }

        [DataMember]
        public string NAUGFUTBROK { get; set; }

        [DataMember]
        public string NAUGFUTREFUND { get; set; }

        [DataMember]
        public string NAUGFUTTURNOVER { get; set; }

        [DataMember]
        public string NAUGGROSSBROK { get; set; }

        [DataMember]
        public string NAUGGROSSTURNOVER { get; set; }

        [DataMember]
        public string NAUGINCLAMOUNT { get; set; }

        [DataMember]
        public string NAUGNETBROKERAGE { get; set; }

        [DataMember]
        public string NAUGNETPERCENTAGE { get; set; }

        [DataMember]
        public string NAUGNORMALBROK { get; set; }

        [DataMember]
        public string NAUGNORMALREFUND { get; set; }

        [DataMember]
        public string NAUGNORMALTURNOVER { get; set; }

        [DataMember]
        public string NAUGOPTBROK { get; set; }

        [DataMember]
        public string NAUGOPTREFUND { get; set; }

        [DataMember]
        public string NAUGOPTTURNOVER { get; set; }

        [DataMember]
        public string NAUGPERCENTAGE { get; set; }

        [DataMember]
        public string NAUGSUBBROKERAGE { get; set; }

        /// <summary>
        /// NJULNETPERCENTAGE and NJULPERCENTAGE are separate strings, as are the GROSS and NET
        /// figures; the type computes none of them from the others.
        /// </summary>
        [DataMember]
        public string NJULCLIENTTRADES { get; set; }

        [DataMember]
        public string NJULCURRFUTBROK { get; set; }

        [DataMember]
        public string NJULCURRFUTREFUND { get; set; }

        [DataMember]
        public string NJULCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NJULCURROPTBROK { get; set; }

        [DataMember]
        public string NJULCURROPTREFUND { get; set; }

        [DataMember]
        public string NJULCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NJULDELIVERYBROK { get; set; }

        [DataMember]
        public string NJULDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NJULDELREFUND { get; set; }

        [DataMember]
        public string NJULFUTBROK { get; set; }

        [DataMember]
        public string NJULFUTREFUND { get; set; }

        [DataMember]
        public string NJULFUTTURNOVER { get; set; }

        [DataMember]
        public string NJULGROSSBROK { get; set; }

        [DataMember]
        public string NJULGROSSTURNOVER { get; set; }

        [DataMember]
        public string NJULINCLAMOUNT { get; set; }

        [DataMember]
        public string NJULNETBROKERAGE { get; set; }

        [DataMember]
        public string NJULNETPERCENTAGE { get; set; }

        [DataMember]
        public string NJULNORMALBROK { get; set; }

        [DataMember]
        public string NJULNORMALREFUND { get; set; }

        [DataMember]
        public string NJULNORMALTURNOVER { get; set; }

        [DataMember]
        public string NJULOPTBROK { get; set; }

        [DataMember]
        public string NJULOPTREFUND { get; set; }

        [DataMember]
        public string NJULOPTTURNOVER { get; set; }

        [DataMember]
        public string NJULPERCENTAGE { get; set; }

        [DataMember]
        public string NJULSUBBROKERAGE { get; set; }

        /// <summary>
        /// Each property is a plain auto-property with no logic, so setting NJUNGROSSBROK leaves
        /// NGROSSBROK and every other month unchanged; keeping totals consistent rests with whoever
        /// fills the row.
        /// </summary>
        [DataMember]
        public string NJUNCLIENTTRADES { get; set; }

        [DataMember]
        public string NJUNCURRFUTBROK { get; set; }

        [DataMember]
        public string NJUNCURRFUTREFUND { get; set; }

        [DataMember]
        public string NJUNCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NJUNCURROPTBROK { get; set; }

        [DataMember]
        public string NJUNCURROPTREFUND { get; set; }

        [DataMember]
        public string NJUNCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NJUNDELIVERYBROK { get; set; }

        [DataMember]
        public string NJUNDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NJUNDELREFUND { get; set; }

        [DataMember]
        public string NJUNFUTBROK { get; set; }

        [DataMember]
        public string NJUNFUTREFUND { get; set; }

        [DataMember]
        public string NJUNFUTTURNOVER { get; set; }

        [DataMember]
        public string NJUNGROSSBROK { get; set; }

        [DataMember]
        public string NJUNGROSSTURNOVER { get; set; }

        [DataMember]
        public string NJUNINCLAMOUNT { get; set; }

        [DataMember]
        public string NJUNNETBROKERAGE { get; set; }

        [DataMember]
        public string NJUNNETPERCENTAGE { get; set; }

        [DataMember]
        public string NJUNNORMALBROK { get; set; }

        [DataMember]
        public string NJUNNORMALREFUND { get; set; }

        [DataMember]
        public string NJUNNORMALTURNOVER { get; set; }

        [DataMember]
        public string NJUNOPTBROK { get; set; }

        [DataMember]
        public string NJUNOPTREFUND { get; set; }

        [DataMember]
        public string NJUNOPTTURNOVER { get; set; }

        [DataMember]
        public string NJUNPERCENTAGE { get; set; }

        [DataMember]
        public string NJUNSUBBROKERAGE { get; set; }

        /// <summary>
        /// The twelve month blocks of 26 give 12 × 26 = 312 of the class's 344 members. The rest
        /// are the seven month-free figures and 25 key, count and row members.
        /// </summary>
        [DataMember]
        public string NMAYCLIENTTRADES { get; set; }

        [DataMember]
        public string NMAYCURRFUTBROK { get; set; }

        [DataMember]
        public string NMAYCURRFUTREFUND { get; set; }

        [DataMember]
        public string NMAYCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NMAYCURROPTBROK { get; set; }

        [DataMember]
        public string NMAYCURROPTREFUND { get; set; }

        [DataMember]
        public string NMAYCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NMAYDELIVERYBROK { get; set; }

        [DataMember]
        public string NMAYDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NMAYDELREFUND { get; set; }

        [DataMember]
        public string NMAYFUTBROK { get; set; }

        [DataMember]
        public string NMAYFUTREFUND { get; set; }

        [DataMember]
        public string NMAYFUTTURNOVER { get; set; }

        [DataMember]
        public string NMAYGROSSBROK { get; set; }

        [DataMember]
        public string NMAYGROSSTURNOVER { get; set; }

        [DataMember]
        public string NMAYINCLAMOUNT { get; set; }

        [DataMember]
        public string NMAYNETBROKERAGE { get; set; }

        [DataMember]
        public string NMAYNETPERCENTAGE { get; set; }

        [DataMember]
        public string NMAYNORMALBROK { get; set; }

        [DataMember]
        public string NMAYNORMALREFUND { get; set; }

        [DataMember]
        public string NMAYNORMALTURNOVER { get; set; }

        [DataMember]
        public string NMAYOPTBROK { get; set; }

        [DataMember]
        public string NMAYOPTREFUND { get; set; }

        [DataMember]
        public string NMAYOPTTURNOVER { get; set; }

        [DataMember]
        public string NMAYPERCENTAGE { get; set; }

        [DataMember]
        public string NMAYSUBBROKERAGE { get; set; }

        /// <summary>
        /// The class has no indexer and no per-month collection, so reading the NOV block out of an
        /// instance means naming each of its 26 properties.
        /// </summary>
        [DataMember]
        public string NNOVCLIENTTRADES { get; set; }

        [DataMember]
        public string NNOVCURRFUTBROK { get; set; }

        [DataMember]
        public string NNOVCURRFUTREFUND { get; set; }

        [DataMember]
        public string NNOVCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NNOVCURROPTBROK { get; set; }

        [DataMember]
        public string NNOVCURROPTREFUND { get; set; }

        [DataMember]
        public string NNOVCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NNOVDELIVERYBROK { get; set; }

        [DataMember]
        public string NNOVDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NNOVDELREFUND { get; set; }

        [DataMember]
        public string NNOVFUTBROK { get; set; }

        [DataMember]
        public string NNOVFUTREFUND { get; set; }

        [DataMember]
        public string NNOVFUTTURNOVER { get; set; }

        [DataMember]
        public string NNOVGROSSBROK { get; set; }

        [DataMember]
        public string NNOVGROSSTURNOVER { get; set; }

        [DataMember]
        public string NNOVINCLAMOUNT { get; set; }

        [DataMember]
        public string NNOVNETBROKERAGE { get; set; }

        [DataMember]
        public string NNOVNETPERCENTAGE { get; set; }

        [DataMember]
        public string NNOVNORMALBROK { get; set; }

        [DataMember]
        public string NNOVNORMALREFUND { get; set; }

        [DataMember]
        public string NNOVNORMALTURNOVER { get; set; }

        [DataMember]
        public string NNOVOPTBROK { get; set; }

        [DataMember]
        public string NNOVOPTREFUND { get; set; }

        [DataMember]
        public string NNOVOPTTURNOVER { get; set; }

        [DataMember]
        public string NNOVPERCENTAGE { get; set; }

        [DataMember]
        public string NNOVSUBBROKERAGE { get; set; }

        [DataMember]
        public string NOCTCLIENTTRADES { get; set; }

        [DataMember]
        public string NOCTCURRFUTBROK { get; set; }

        [DataMember]
        public string NOCTCURRFUTREFUND { get; set; }

        [DataMember]
        public string NOCTCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NOCTCURROPTBROK { get; set; }

        [DataMember]
        public string NOCTCURROPTREFUND { get; set; }

        [DataMember]
        public string NOCTCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NOCTDELIVERYBROK { get; set; }

        [DataMember]
        public string NOCTDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NOCTDELREFUND { get; set; }

        [DataMember]
        public string NOCTFUTBROK { get; set; }

        [DataMember]
        public string NOCTFUTREFUND { get; set; }

        [DataMember]
        public string NOCTFUTTURNOVER { get; set; }

        [DataMember]
        public string NOCTGROSSBROK { get; set; }

        [DataMember]
        public string NOCTGROSSTURNOVER { get; set; }

        [DataMember]
        public string NOCTINCLAMOUNT { get; set; }

        [DataMember]
        public string NOCTNETBROKERAGE { get; set; }

        [DataMember]
        public string NOCTNETPERCENTAGE { get; set; }

        [DataMember]
        public string NOCTNORMALBROK { get; set; }

        [DataMember]
        public string NOCTNORMALREFUND { get; set; }

        [DataMember]
        public string NOCTNORMALTURNOVER { get; set; }

        [DataMember]
        public string NOCTOPTBROK { get; set; }

        [DataMember]
        public string NOCTOPTREFUND { get; set; }

        [DataMember]
        public string NOCTOPTTURNOVER { get; set; }

        [DataMember]
        public string NOCTPERCENTAGE { get; set; }

        [DataMember]
        public string NOCTSUBBROKERAGE { get; set; }

        /// <summary>
        /// SEP sorts last among the months, so its block is the last month block on the wire. It is
        /// followed only by members whose names sort after it, such as NSUBBROKERAGE, NTEAMCLIENTS,
        /// NZONALCLIENTS and RowId.
        /// </summary>
        [DataMember]
        public string NSEPCLIENTTRADES { get; set; }

        [DataMember]
        public string NSEPCURRFUTBROK { get; set; }

        [DataMember]
        public string NSEPCURRFUTREFUND { get; set; }

        [DataMember]
        public string NSEPCURRFUTTURNOVER { get; set; }

        [DataMember]
        public string NSEPCURROPTBROK { get; set; }

        [DataMember]
        public string NSEPCURROPTREFUND { get; set; }

        [DataMember]
        public string NSEPCURROPTTURNOVER { get; set; }

        [DataMember]
        public string NSEPDELIVERYBROK { get; set; }

        [DataMember]
        public string NSEPDELIVERYTURNOVER { get; set; }

        [DataMember]
        public string NSEPDELREFUND { get; set; }

        [DataMember]
        public string NSEPFUTBROK { get; set; }

        [DataMember]
        public string NSEPFUTREFUND { get; set; }

        [DataMember]
        public string NSEPFUTTURNOVER { get; set; }

        [DataMember]
        public string NSEPGROSSBROK { get; set; }

        [DataMember]
        public string NSEPGROSSTURNOVER { get; set; }

        [DataMember]
        public string NSEPINCLAMOUNT { get; set; }

        [DataMember]
        public string NSEPNETBROKERAGE { get; set; }

        [DataMember]
        public string NSEPNETPERCENTAGE { get; set; }

        [DataMember]
        public string NSEPNORMALBROK { get; set; }

        [DataMember]
        public string NSEPNORMALREFUND { get; set; }

        [DataMember]
        public string NSEPNORMALTURNOVER { get; set; }

        [DataMember]
        public string NSEPOPTBROK { get; set; }

        [DataMember]
        public string NSEPOPTREFUND { get; set; }

        [DataMember]
        public string NSEPOPTTURNOVER { get; set; }

        [DataMember]
        public string NSEPPERCENTAGE { get; set; }

        [DataMember]
        public string NSEPSUBBROKERAGE { get; set; }

        /// <summary>
        /// Branch, dealer, family, introducer, team leader and client each have a name member and a
        /// code member, declared apart from each other; nothing checks that a name matches its
        /// code.
        /// </summary>
        [DataMember]
        public string CBRANCHNAME { get; set; }

        [DataMember]
        public string CROCODE { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CDEALERNAME { get; set; }

        [DataMember]
        public string CFAMILYNAME { get; set; }

        [DataMember]
        public string CINTRODUCERNAME { get; set; }

        [DataMember]
        public string CTEAMLEADERNAME { get; set; }

        /// <summary>
        /// The client counts NTEAMCLIENTS, NBRANCHCLIENTS, NFAMILYCLIENTS, NINTROCLIENTS,
        /// NREGIONCLIENTS and NZONALCLIENTS are strings, so "12" and "012" both survive
        /// serialization unchanged and compare as different text.
        /// </summary>
        [DataMember]
        public string NTEAMCLIENTS { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDEALERCODE { get; set; }

        [DataMember]
        public string CFAMILYCODE { get; set; }

        [DataMember]
        public string CINTRODUCERCODE { get; set; }

        [DataMember]
        public string CTEAMLEADERCODE { get; set; }

        [DataMember]
        public string NBRANCHCLIENTS { get; set; }

        [DataMember]
        public string NFAMILYCLIENTS { get; set; }

        [DataMember]
        public string NINTROCLIENTS { get; set; }

        [DataMember]
        public string NREGIONCLIENTS { get; set; }

        [DataMember]
        public string NZONALCLIENTS { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        /// <summary>
        /// RowId is the only member not in upper case; wire names are case-sensitive, so an
        /// incoming ROWID element leaves it null.
        /// </summary>
        [DataMember]
        public string RowId { get; set; }
    }
}
