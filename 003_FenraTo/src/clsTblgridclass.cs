/*
 * Holds a fixed set of independent value slots: 58 string, 91 double, 5 DateTime and 30 int
 * properties, each reading and writing its own private field, which starts at null, 0,
 * DateTime.MinValue or 0 respectively. No member computes, converts, validates or links one slot
 * to another. The string and int setters assign directly. The double and DateTime setters first
 * test == and assign only when it reports a difference. That changes the result only for values
 * that compare equal without being identical, such as -0.0 against 0.0, or two DateTimes with
 * equal ticks and different Kind.
 */
using System;

namespace FenraTo
{
    /// <summary>
    /// Only the implicit parameterless constructor exists, so a new instance has every slot at its
    /// initial value. The class overrides neither Equals nor GetHashCode and has no copy or reset
    /// member. Two instances holding the same values are therefore still unequal under ==, and
    /// clearing an instance means setting each property back by hand.
    /// </summary>
    public class clsTblgridclass
    {
        #region Private Members     --> Private
        /// <summary>
        /// mcStr1 to mcStr12 back Str1 to Str12, one to one; they start null, and the properties
        /// store and return the caller's reference with no trimming, length limit or null check.
        /// </summary>
        private string mcStr1 = null;
        private string mcStr2 = null;
        private string mcStr3 = null;
        private string mcStr4 = null;
        private string mcStr5 = null;
        private string mcStr6 = null;
        private string mcStr7 = null;
        private string mcStr8 = null;
        private string mcStr9 = null;
        private string mcStr10 = null;
        private string mcStr11 = null;
        private string mcStr12 = null;

        /// <summary>
        /// mcInt1 to mcInt91 back nInt1 to nInt91, one to one. They are doubles, so a fraction such
        /// as 2.5 is kept as given, and the = 0 initializers give the same value a double field
        /// would have without them. The fields are private and nothing else in the class writes
        /// them, so every change to a double slot goes through its guarded setter.
        /// </summary>
        private double mcInt1 = 0;
        private double mcInt2 = 0;
        private double mcInt3 = 0;
        private double mcInt4 = 0;
        private double mcInt5 = 0;
        private double mcInt6 = 0;
        private double mcInt7 = 0;
        private double mcInt8 = 0;
        private double mcInt9 = 0;
        private double mcInt10 = 0;
        private double mcInt11 = 0;
        private double mcInt12 = 0;
        private double mcInt13 = 0;
        private double mcInt14 = 0;
        private double mcInt15 = 0;
        private double mcInt16 = 0;
        private double mcInt17 = 0;
        private double mcInt18 = 0;
        private double mcInt19 = 0;
        private double mcInt20 = 0;
        private double mcInt21 = 0;
        private double mcInt22 = 0;
        private double mcInt23 = 0;
        private double mcInt24 = 0;
        private double mcInt25 = 0;
        private double mcInt26 = 0;
        private double mcInt27 = 0;
        private double mcInt28 = 0;
        private double mcInt29 = 0;
        private double mcInt30 = 0;
        private double mcInt31 = 0;
        private double mcInt32 = 0;
        private double mcInt33 = 0;
        private double mcInt34 = 0;
        private double mcInt35 = 0;
        private double mcInt36 = 0;
        private double mcInt37 = 0;
        private double mcInt38 = 0;
        private double mcInt39 = 0;
        private double mcInt40 = 0;
        private double mcInt41 = 0;
        private double mcInt42 = 0;
        private double mcInt43 = 0;
        private double mcInt44 = 0;
        private double mcInt45 = 0;
        private double mcInt46 = 0;
        private double mcInt47 = 0;
        private double mcInt48 = 0;
        private double mcInt49 = 0;
        private double mcInt50 = 0;
        private double mcInt51 = 0;
        private double mcInt52 = 0;
        private double mcInt53 = 0;
        private double mcInt54 = 0;
        private double mcInt55 = 0;
        private double mcInt56 = 0;
        private double mcInt57 = 0;
        private double mcInt58 = 0;
        private double mcInt59 = 0;
        private double mcInt60 = 0;
        private double mcInt61 = 0;
        private double mcInt62 = 0;
        private double mcInt63 = 0;
        private double mcInt64 = 0;
        private double mcInt65 = 0;
        private double mcInt66 = 0;
        private double mcInt67 = 0;
        private double mcInt68 = 0;
        private double mcInt69 = 0;
        private double mcInt70 = 0;
        private double mcInt71 = 0;
        private double mcInt72 = 0;
        private double mcInt73 = 0;
        private double mcInt74 = 0;
        private double mcInt75 = 0;
        private double mcInt76 = 0;
        private double mcInt77 = 0;
        private double mcInt78 = 0;
        private double mcInt79 = 0;
        private double mcInt80 = 0;
        private double mcInt81 = 0;
        private double mcInt82 = 0;
        private double mcInt83 = 0;
        private double mcInt84 = 0;
        private double mcInt85 = 0;
        private double mcInt86 = 0;
        private double mcInt87 = 0;
        private double mcInt88 = 0;
        private double mcInt89 = 0;
        private double mcInt90 = 0;
        /// <summary>
        /// mcInt91 is the last of the 91 double fields; none of them is summed, compared or read by
        /// any other member of the class.
        /// </summary>
        private double mcInt91 = 0;

        /// <summary>
        /// ddpDate11 to ddpDate15 back ddpDate1 to ddpDate5 in that order, so ddpDate3 reads
        /// ddpDate13. Because DateTime.MinValue is the starting value, a slot never written and one
        /// explicitly set to DateTime.MinValue read back identically and cannot be told apart.
        /// </summary>
        private DateTime ddpDate11 = DateTime.MinValue;
        private DateTime ddpDate12 = DateTime.MinValue;
        private DateTime ddpDate13 = DateTime.MinValue;
        private DateTime ddpDate14 = DateTime.MinValue;
        private DateTime ddpDate15 = DateTime.MinValue;

        /// <summary>
        /// mcStr13 to mcStr58 back Str13 to Str58; although declared after the date fields and
        /// apart from mcStr1 to mcStr12, they are handled exactly like them, null at start and
        /// assigned directly.
        /// </summary>
        private string mcStr13 = null;
        private string mcStr14 = null;
        private string mcStr15 = null;       
        private string mcStr16 = null;
        private string mcStr17 = null;
        private string mcStr18 = null;
        private string mcStr19 = null;
        private string mcStr20 = null;
        private string mcStr21 = null;
        private string mcStr22 = null;
        private string mcStr23 = null;
        private string mcStr24 = null;
        private string mcStr25 = null;
        private string mcStr26 = null;
        private string mcStr27 = null;
        private string mcStr28 = null;
        private string mcStr29 = null;
        private string mcStr30 = null;
        private string mcStr31 = null;
        private string mcStr32 = null;
        private string mcStr33 = null;
        private string mcStr34 = null;
        private string mcStr35 = null;
        private string mcStr36 = null;
        private string mcStr37 = null;
        private string mcStr38 = null;
        private string mcStr39 = null;
        private string mcStr40 = null;
        private string mcStr41 = null;
        private string mcStr42 = null;
        private string mcStr43 = null;
        private string mcStr44 = null;
        private string mcStr45 = null;
        private string mcStr46 = null;
        private string mcStr47 = null;
        private string mcStr48 = null;
        private string mcStr49 = null;
        private string mcStr50 = null;
        private string mcStr51 = null;
        private string mcStr52 = null;
        private string mcStr53 = null;
        private string mcStr54 = null;
        private string mcStr55 = null;
        private string mcStr56 = null;
        /// <summary>
        /// mcStr58 is the last of the 58 string fields: twelve are declared before the doubles and
        /// forty-six here.
        /// </summary>
        private string mcStr57 = null;
        private string mcStr58 = null;
        /// <summary>
        /// mnConverterValue0 to mnConverterValue29 back ConverterValue0 to ConverterValue29. This
        /// is the only group numbered from 0, so its 30 fields end at 29, and as plain ints they
        /// hold anything from -2147483648 to 2147483647.
        /// </summary>
        private int   mnConverterValue0 = 0;
        private int   mnConverterValue1 = 0;
        private int   mnConverterValue2 = 0;
        private int  mnConverterValue3 = 0;
        private int  mnConverterValue4 = 0;
        private int  mnConverterValue5 = 0;
        private int mnConverterValue6 = 0;
        private int  mnConverterValue7 = 0;
        private int mnConverterValue8 = 0;
        private int  mnConverterValue9 = 0;
        private int mnConverterValue10 = 0;
        private int mnConverterValue11 = 0;
        private int mnConverterValue12 = 0;
        private int mnConverterValue13 = 0;
        private int mnConverterValue14 = 0;
        private int mnConverterValue15 = 0;
        private int mnConverterValue16 = 0;
        private int mnConverterValue17 = 0;
        private int mnConverterValue18 = 0;
        private int mnConverterValue19 = 0;
        private int mnConverterValue20 = 0;
        private int mnConverterValue21 = 0;
        private int mnConverterValue22 = 0;
        private int mnConverterValue23 = 0;
        private int mnConverterValue24 = 0;
        private int mnConverterValue25 = 0;
        private int mnConverterValue26 = 0;
        private int mnConverterValue27= 0;
        private int mnConverterValue28 = 0;
        /// <summary>
        /// mnConverterValue29 is the last field of the class; no field is static, so every slot
        /// belongs to one instance and instances share nothing.
        /// </summary>
        private int mnConverterValue29 = 0;
        #endregion

        
        #region Public Members
        /// <summary>
        /// Str1 stores whatever reference it receives, null and an empty string included, and keeps
        /// the two distinct. A check for a missing value that tests only one of them therefore
        /// misses the other.
        /// </summary>
        public string Str1
        {
            get { return mcStr1; }
            set { mcStr1 = value; }
        }
        /// <summary>
        /// Reading Str2 before any write returns null, so calling Str2.Length on an untouched
        /// instance throws a NullReferenceException.
        /// </summary>
        public string Str2
        {
            get { return mcStr2; }
            set { mcStr2 = value; }
        }
        public string Str3
        {
            get { return mcStr3; }
            set { mcStr3 = value; }
        }
        public string Str4
        {
            get { return mcStr4; }
            set { mcStr4 = value; }
        }
        public string Str5
        {
            get { return mcStr5; }
            set { mcStr5 = value; }
        }
        /// <summary>
        /// Assigning null to Str6 after a value returns the slot to its initial state; no other
        /// member is affected.
        /// </summary>
        public string Str6
        {
            get { return mcStr6; }
            set { mcStr6 = value; }
        }
        public string Str7
        {
            get { return mcStr7; }
            set { mcStr7 = value; }
        }
        public string Str8
        {
            get { return mcStr8; }
            set { mcStr8 = value; }
        }
        public string Str9
        {
            get { return mcStr9; }
            set { mcStr9 = value; }
        }
        public string Str10
        {
            get { return mcStr10; }
            set { mcStr10 = value; }
        }
        public string Str11
        {
            get { return mcStr11; }
            set { mcStr11 = value; }
        }
        /// <summary>
        /// Str12 ends the first run of string properties; in source order the doubles and dates
        /// come next and the strings resume at Str13, though both runs behave the same.
        /// </summary>
        public string Str12
        {
            get { return mcStr12; }
            set { mcStr12 = value; }
        }

        /// <summary>
        /// The setter tests before it assigns. Tracing nInt1 from its initial 0: setting 4.75 fails
        /// the == test and stores 4.75, and setting 4.75 again passes it, takes the empty branch
        /// and leaves 4.75 in place. Neither branch raises an event or touches any other field, so
        /// the guard affects only which value ends up stored.
        /// </summary>
        public double nInt1
        {
            get { return mcInt1; }
            set
            {
             
                // This == is IEEE floating-point comparison, not a bitwise one. 0.1 + 0.2
                // evaluates to 0.30000000000000004, which is not equal to a stored 0.3, so the sum
                // replaces it; a stored value survives only when the new one compares exactly
                // equal.
                if (mcInt1 == value)
                {
                    //do nothing

                }
                else
                  mcInt1 = value;
            }
        }
        /// <summary>
        /// Positive and negative zero compare equal. With mcInt2 still at its initial 0, setting
        /// nInt2 to -0.0 takes the do-nothing branch and the field keeps positive zero. The
        /// difference shows later: 1.0 / nInt2 then gives positive infinity, where a stored -0.0
        /// would have given negative infinity.
        /// </summary>
        public double nInt2
        {
            get { return mcInt2; }
            set
            {
               
                if (mcInt2 == value)
                {
                    //do nothing

                }
                else mcInt2 = value;
            }
        }
        /// <summary>
        /// NaN compares unequal to everything, itself included, so setting double.NaN always takes
        /// the else branch, even when mcInt3 already holds NaN. double.IsNaN(nInt3) detects it
        /// afterwards, since nInt3 == double.NaN is false.
        /// </summary>
        public double nInt3
        {
            get { return mcInt3; }
            set 
            {
               
                if (mcInt3 == value)
                {
                    //do nothing

                }
                else mcInt3 = value;
            }
        }
        /// <summary>
        /// Infinities do compare equal to themselves: with mcInt4 at double.PositiveInfinity,
        /// another PositiveInfinity is skipped, while NegativeInfinity differs and is stored.
        /// </summary>
        public double nInt4
        {
            get { return mcInt4; }
            set
            {
            
                if (mcInt4 == value)
                {
                    //do nothing

                }
                else mcInt4 = value;
            }
        }
        /// <summary>
        /// The getter returns the field with no rounding or scaling, so nInt5 yields exactly the
        /// double last stored. 1e308 comes back as 1e308, and any overflow to infinity happens in
        /// the caller's arithmetic before the setter sees it.
        /// </summary>
        public double nInt5
        {
            get { return mcInt5; }
            set
            {
                
                if (mcInt5 == value)
                {
                    //do nothing

                }
                else mcInt5 = value;

            }
        }
        /// <summary>
        /// Reading nInt6 before any write returns 0, the same as after an explicit write of 0, so a
        /// zero result cannot show whether the slot was ever set.
        /// </summary>
        public double nInt6
        {
            get { return mcInt6; }
            set
            {
               
                if (mcInt6 == value)
                {
                    //do nothing

                }
                else mcInt6 = value;

            }
        }
        public double nInt7
        {
            get { return mcInt7; }
            set
            {
             
                if (mcInt7 == value)
                {
                    //do nothing

                }
                else mcInt7 = value;


            }
        }
        /// <summary>
        /// Assigning nInt8 from another slot, as in nInt8 = nInt7, copies the double value, so
        /// later changes to nInt7 do not reach nInt8.
        /// </summary>
        public double nInt8
        {
            get { return mcInt8; }
            set
            {
             
                if (mcInt8 == value)
                {
                    //do nothing

                }
                else mcInt8 = value;

            }
        }
        public double nInt9
        {
            get { return mcInt9; }
            set
            {
               
                if (mcInt9 == value)
                {
                    //do nothing

                }
                else mcInt9 = value;
            }
        }
        /// <summary>
        /// An int argument converts implicitly, so nInt10 = 7 stores 7.0. Whole numbers convert
        /// exactly only up to 2^53, which is 9007199254740992. A long such as 9007199254740993
        /// rounds to 9007199254740992 before the == test, so the write is skipped if that value is
        /// already stored.
        /// </summary>
        public double nInt10
        {
            get { return mcInt10; }
            set
            {
              
                if (mcInt10 == value)
                {
                    //do nothing

                }
                else mcInt10 = value;

            }
        }


        /// <summary>
        /// A float argument widens before the comparison: 0.1f becomes 0.10000000149011612, which
        /// is not equal to a stored 0.1, so nInt11 takes the else branch and ends up holding the
        /// widened value.
        /// </summary>
        public double nInt11
        {
            get { return mcInt11; }
            set
            {
               
                if (mcInt11 == value)
                {
                    //do nothing

                }
                else mcInt11 = value;
            }
        }
        public double nInt12
        {
            get { return mcInt12; }
            set
            {
               
                if (mcInt12 == value)
                {
                    //do nothing

                }
                else mcInt12 = value;
            }
        }
        public double nInt13
        {
            get { return mcInt13; }
            set
            {
               
                if (mcInt13 == value)
                {
                    //do nothing

                }
                else mcInt13 = value;
            }
        }
        public double nInt14
        {
            get { return mcInt14; }
            set
            {
                
                if (mcInt14 == value)
                {
                    //do nothing

                }
                else mcInt14 = value;
            }
        }
        public double nInt15
        {
            get { return mcInt15; }
            set
            {
              
                if (mcInt15 == value)
                {
                    //do nothing

                }
                else mcInt15 = value;

            }
        }
        /// <summary>
        /// A decimal needs an explicit cast, as in nInt16 = (double)0.1m, and that conversion may
        /// round; whatever double results is what the == test sees and what gets stored.
        /// </summary>
        public double nInt16
        {
            get { return mcInt16; }
            set
            {
                
                if (mcInt16 == value)
                {
                    //do nothing

                }
                else mcInt16 = value;

            }
        }
        public double nInt17
        {
            get { return mcInt17; }
            set
            {
                
                if (mcInt17 == value)
                {
                    //do nothing

                }
                else mcInt17 = value;


            }
        }
        public double nInt18
        {
            get { return mcInt18; }
            set
            {
               
                if (mcInt18 == value)
                {
                    //do nothing

                }
                else mcInt18 = value;

            }
        }
        public double nInt19
        {
            get { return mcInt19; }
            set
            {
                
                if (mcInt19 == value)
                {
                    //do nothing

                }
                else mcInt19 = value;
            }
        }
        /// <summary>
        /// For doubles the do-nothing branch gives a different outcome from a plain assignment in
        /// one case only. That case is a stored value and a new one that are 0.0 and -0.0, in
        /// either order, because those are the only distinct bit patterns that == reports as equal.
        /// </summary>
        public double nInt20
        {
            get { return mcInt20; }
            set
            {
                
                // The test runs on the already-widened double, so the guard never sees the
                // caller's original type: an int 3, a float 3f and a double 3.0 all arrive as 3.0
                // and are skipped once 3.0 is stored.
                if (mcInt20 == value)
                {
                    //do nothing
                }
                else
                    mcInt20 = value;
            }
        }

        public double nInt21
        {
            get { return mcInt21; }
            set
            {
               
                if (mcInt21 == value)
                {
                    //do nothing

                }
                else mcInt21 = value;
            }
        }
        public double nInt22
        {
            get { return mcInt22; }
            set
            {
               
                if (mcInt22 == value)
                {
                    //do nothing

                }
                else mcInt22 = value;
            }
        }
        public double nInt23
        {
            get { return mcInt23; }
            set
            {
               
                if (mcInt23 == value)
                {
                    //do nothing

                }
                else mcInt23 = value;
            }
        }
        public double nInt24
        {
            get { return mcInt24; }
            set
            {
               
                if (mcInt24 == value)
                {
                    //do nothing

                }
                else mcInt24 = value;
            }
        }
        public double nInt25
        {
            get { return mcInt25; }
            set
            {
               
                if (mcInt25 == value)
                {
                    //do nothing

                }
                else mcInt25 = value;

            }
        }
        public double nInt26
        {
            get { return mcInt26; }
            set
            {
                
                if (mcInt26 == value)
                {
                    //do nothing

                }
                else mcInt26 = value;

            }
        }
        public double nInt27
        {
            get { return mcInt27; }
            set
            {
             
                if (mcInt27 == value)
                {
                    //do nothing

                }
                else mcInt27 = value;


            }
        }
        public double nInt28
        {
            get { return mcInt28; }
            set
            {
              
                if (mcInt28 == value)
                {
                    //do nothing

                }
                else mcInt28 = value;

            }
        }
        public double nInt29
        {
            get { return mcInt29; }
            set
            {
               
                if (mcInt29 == value)
                {
                    //do nothing

                }
                else mcInt29 = value;
            }
        }
        /// <summary>
        /// The getter does no work beyond returning mcInt30, so two reads with no write between
        /// them always return the same double.
        /// </summary>
        public double nInt30
        {
            get { return mcInt30; }
            set
            {
              
                if (mcInt30 == value)
                {
                    //do nothing
                }
                else
                    mcInt30 = value;
            }
        }



        public double nInt31
        {
            get { return mcInt31; }
            set
            {
              
                if (mcInt31 == value)
                {
                    //do nothing

                }
                else mcInt31 = value;
            }
        }
        public double nInt32
        {
            get { return mcInt32; }
            set
            {
               
                if (mcInt32 == value)
                {
                    //do nothing

                }
                else mcInt32 = value;
            }
        }
        public double nInt33
        {
            get { return mcInt33; }
            set
            {
               
                if (mcInt33 == value)
                {
                    //do nothing

                }
                else mcInt33 = value;
            }
        }
        public double nInt34
        {
            get { return mcInt34; }
            set
            {
               
                if (mcInt34 == value)
                {
                    //do nothing

                }
                else mcInt34 = value;
            }
        }
        public double nInt35
        {
            get { return mcInt35; }
            set
            {
                
                if (mcInt35 == value)
                {
                    //do nothing

                }
                else mcInt35 = value;

            }
        }
        public double nInt36
        {
            get { return mcInt36; }
            set
            {
               
                if (mcInt36 == value)
                {
                    //do nothing

                }
                else mcInt36 = value;

            }
        }
        public double nInt37
        {
            get { return mcInt37; }
            set
            {
                
                if (mcInt37 == value)
                {
                    //do nothing

                }
                else mcInt37 = value;


            }
        }
        public double nInt38
        {
            get { return mcInt38; }
            set
            {
              
                if (mcInt38 == value)
                {
                    //do nothing

                }
                else mcInt38 = value;

            }
        }
        public double nInt39
        {
            get { return mcInt39; }
            set
            {
               
                if (mcInt39 == value)
                {
                    //do nothing

                }
                else mcInt39 = value;
            }
        }
        /// <summary>
        /// Negative values pass unchanged: nInt40 = -12.5 stores -12.5, and nothing clamps the sign
        /// or range of any double slot.
        /// </summary>
        public double nInt40
        {
            get { return mcInt40; }
            set
            {
               
                if (mcInt40 == value)
                {
                    //do nothing
                }
                else
                    mcInt40 = value;
            }
        }


        public double nInt41
        {
            get { return mcInt41; }
            set
            {
              
                if (mcInt41 == value)
                {
                    //do nothing

                }
                else mcInt41 = value;
            }
        }
        public double nInt42
        {
            get { return mcInt42; }
            set
            {
               
                if (mcInt42 == value)
                {
                    //do nothing

                }
                else mcInt42 = value;
            }
        }
        public double nInt43
        {
            get { return mcInt43; }
            set
            {
                
                if (mcInt43 == value)
                {
                    //do nothing

                }
                else mcInt43 = value;
            }
        }
        public double nInt44
        {
            get { return mcInt44; }
            set
            {
                
                if (mcInt44 == value)
                {
                    //do nothing

                }
                else mcInt44 = value;
            }
        }
        /// <summary>
        /// Setting nInt45 reads and compares only mcInt45; values written into different slots stay
        /// independent of one another.
        /// </summary>
        public double nInt45
        {
            get { return mcInt45; }
            set
            {
               
                if (mcInt45 == value)
                {
                    //do nothing

                }
                else mcInt45 = value;

            }
        }
        public double nInt46
        {
            get { return mcInt46; }
            set
            {
                
                if (mcInt46 == value)
                {
                    //do nothing

                }
                else mcInt46 = value;

            }
        }
        public double nInt47
        {
            get { return mcInt47; }
            set
            {
               
                if (mcInt47 == value)
                {
                    //do nothing

                }
                else mcInt47 = value;


            }
        }
        public double nInt48
        {
            get { return mcInt48; }
            set
            {
                
                if (mcInt48 == value)
                {
                    //do nothing

                }
                else mcInt48 = value;

            }
        }
        public double nInt49
        {
            get { return mcInt49; }
            set
            {
               
                if (mcInt49 == value)
                {
                    //do nothing

                }
                else mcInt49 = value;
            }
        }
        /// <summary>
        /// Neighbouring doubles are distinct for the test: with 1.0 stored, setting
        /// 1.0000000000000002, the next double up, is written. Likewise double.Epsilon, about
        /// 4.9e-324, is not equal to 0 and replaces a stored 0.
        /// </summary>
        public double nInt50
        {
            get { return mcInt50; }
            set
            {
                
                if (mcInt50 == value)
                {
                    //do nothing
                }
                else
                    mcInt50 = value;
            }
        }



        /// <summary>
        /// An object initializer such as new clsTblgridclass { nInt51 = 0 } runs this setter once
        /// and takes the do-nothing branch, leaving the same positive zero as leaving nInt51 out.
        /// </summary>
        public double nInt51
        {
            get { return mcInt51; }
            set
            {
               
                if (mcInt51 == value)
                {
                    //do nothing

                }
                else mcInt51 = value;
            }
        }
        public double nInt52
        {
            get { return mcInt52; }
            set
            {
               
                if (mcInt52 == value)
                {
                    //do nothing

                }
                else mcInt52 = value;
            }
        }
        public double nInt53
        {
            get { return mcInt53; }
            set
            {
               
                if (mcInt53 == value)
                {
                    //do nothing

                }
                else mcInt53 = value;
            }
        }
        public double nInt54
        {
            get { return mcInt54; }
            set
            {
               
                if (mcInt54 == value)
                {
                    //do nothing

                }
                else mcInt54 = value;
            }
        }
        public double nInt55
        {
            get { return mcInt55; }
            set
            {
                
                if (mcInt55 == value)
                {
                    //do nothing

                }
                else mcInt55 = value;

            }
        }
        public double nInt56
        {
            get { return mcInt56; }
            set
            {
                
                if (mcInt56 == value)
                {
                    //do nothing

                }
                else mcInt56 = value;

            }
        }
        public double nInt57
        {
            get { return mcInt57; }
            set
            {
               
                if (mcInt57 == value)
                {
                    //do nothing

                }
                else mcInt57 = value;


            }
        }
        public double nInt58
        {
            get { return mcInt58; }
            set
            {
               
                if (mcInt58 == value)
                {
                    //do nothing

                }
                else mcInt58 = value;

            }
        }
        public double nInt59
        {
            get { return mcInt59; }
            set
            {
                
                if (mcInt59 == value)
                {
                    //do nothing

                }
                else mcInt59 = value;
            }
        }
        /// <summary>
        /// double.MaxValue and double.MinValue are stored as given; the property neither checks
        /// range nor converts, so extreme values reach readers unchanged.
        /// </summary>
        public double nInt60
        {
            get { return mcInt60; }
            set
            {
               
                if (mcInt60 == value)
                {
                    //do nothing
                }
                else
                    mcInt60 = value;
            }
        }


        public double nInt61
        {
            get { return mcInt61; }
            set
            {
                
                if (mcInt61 == value)
                {
                    //do nothing

                }
                else mcInt61 = value;
            }
        }
        public double nInt62
        {
            get { return mcInt62; }
            set
            {
               
                if (mcInt62 == value)
                {
                    //do nothing

                }
                else mcInt62 = value;
            }
        }
        public double nInt63
        {
            get { return mcInt63; }
            set
            {
               
                if (mcInt63 == value)
                {
                    //do nothing

                }
                else mcInt63 = value;
            }
        }
        public double nInt64
        {
            get { return mcInt64; }
            set
            {
               
                if (mcInt64 == value)
                {
                    //do nothing

                }
                else mcInt64 = value;
            }
        }
        /// <summary>
        /// Results of math calls pass straight through: Math.Sqrt(-1) yields NaN and Math.Log(0)
        /// yields negative infinity, and nInt65 stores both as given.
        /// </summary>
        public double nInt65
        {
            get { return mcInt65; }
            set
            {
                
                if (mcInt65 == value)
                {
                    //do nothing

                }
                else mcInt65 = value;

            }
        }
        public double nInt66
        {
            get { return mcInt66; }
            set
            {
               
                if (mcInt66 == value)
                {
                    //do nothing

                }
                else mcInt66 = value;

            }
        }
        public double nInt67
        {
            get { return mcInt67; }
            set
            {
               
                if (mcInt67 == value)
                {
                    //do nothing

                }
                else mcInt67 = value;


            }
        }
        public double nInt68
        {
            get { return mcInt68; }
            set
            {
                
                if (mcInt68 == value)
                {
                    //do nothing

                }
                else mcInt68 = value;

            }
        }
        public double nInt69
        {
            get { return mcInt69; }
            set
            {
              
                if (mcInt69 == value)
                {
                    //do nothing

                }
                else mcInt69 = value;
            }
        }
        /// <summary>
        /// A compound assignment such as nInt70 += 1.5 runs the getter, adds, then runs this
        /// setter, so from 0 it stores 1.5. nInt70 += 0 reaches the setter with an equal value and
        /// takes the do-nothing branch.
        /// </summary>
        public double nInt70
        {
            get { return mcInt70; }
            set
            {
               
                if (mcInt70 == value)
                {
                    //do nothing
                }
                else
                    mcInt70 = value;
            }
        }

        public double nInt71
        {
            get { return mcInt71; }
            set
            {
               
                if (mcInt71 == value)
                {
                    //do nothing

                }
                else mcInt71 = value;
            }
        }
        public double nInt72
        {
            get { return mcInt72; }
            set
            {
                
                if (mcInt72 == value)
                {
                    //do nothing

                }
                else mcInt72 = value;
            }
        }
        public double nInt73
        {
            get { return mcInt73; }
            set
            {
             
                if (mcInt73 == value)
                {
                    //do nothing

                }
                else mcInt73 = value;
            }
        }
        public double nInt74
        {
            get { return mcInt74; }
            set
            {
                

                if (mcInt74 == value)
                {
                    //do nothing

                }
                else mcInt74 = value;
            }
        }
        public double nInt75
        {
            get { return mcInt75; }
            set
            {
               
                if (mcInt75 == value)
                {
                    //do nothing

                }
                else mcInt75 = value;

            }
        }
        /// <summary>
        /// nInt76 stores the binary double, not text, so 0.1 reads back as the double nearest 0.1,
        /// and the digits shown for it depend on the format the reader chooses.
        /// </summary>
        public double nInt76
        {
            get { return mcInt76; }
            set
            {
                
                if (mcInt76 == value)
                {
                    //do nothing

                }
                else mcInt76 = value;

            }
        }
        public double nInt77
        {
            get { return mcInt77; }
            set
            {
              
                if (mcInt77 == value)
                {
                    //do nothing

                }
                else mcInt77 = value;


            }
        }
        public double nInt78
        {
            get { return mcInt78; }
            set
            {
                
                if (mcInt78 == value)
                {
                    //do nothing

                }
                else mcInt78 = value;

            }
        }
        public double nInt79
        {
            get { return mcInt79; }
            set
            {
                
                if (mcInt79 == value)
                {
                    //do nothing

                }
                else mcInt79 = value;
            }
        }
        /// <summary>
        /// nInt80++ likewise reads, adds 1.0 and writes back, so 2.5 becomes 3.5 through the same
        /// guarded setter.
        /// </summary>
        public double nInt80
        {
            get { return mcInt80; }
            set
            {
                
                if (mcInt80 == value)
                {
                    //do nothing
                }
                else
                    mcInt80 = value;
            }
        }


        public double nInt81
        {
            get { return mcInt81; }
            set
            {
               
                if (mcInt81 == value)
                {
                    //do nothing

                }
                else mcInt81 = value;
            }
        }
        public double nInt82
        {
            get { return mcInt82; }
            set
            {
                
                if (mcInt82 == value)
                {
                    //do nothing

                }
                else mcInt82 = value;
            }
        }
        public double nInt83
        {
            get { return mcInt83; }
            set
            {
                
                if (mcInt83 == value)
                {
                    //do nothing

                }
                else mcInt83 = value;
            }
        }
        public double nInt84
        {
            get { return mcInt84; }
            set
            {
                
                if (mcInt84 == value)
                {
                    //do nothing

                }
                else mcInt84 = value;
            }
        }
        /// <summary>
        /// Unsigned and long arguments convert implicitly too; ulong.MaxValue arrives as
        /// 1.8446744073709552e19, the nearest double, not the exact integer.
        /// </summary>
        public double nInt85
        {
            get { return mcInt85; }
            set
            {
                
                if (mcInt85 == value)
                {
                    //do nothing

                }
                else mcInt85 = value;

            }
        }
        public double nInt86
        {
            get { return mcInt86; }
            set
            {
                
                if (mcInt86 == value)
                {
                    //do nothing

                }
                else mcInt86 = value;

            }
        }
        public double nInt87
        {
            get { return mcInt87; }
            set
            {
                
                if (mcInt87 == value)
                {
                    //do nothing

                }
                else mcInt87 = value;


            }
        }
        public double nInt88
        {
            get { return mcInt88; }
            set
            {
               
                if (mcInt88 == value)
                {
                    //do nothing

                }
                else mcInt88 = value;

            }
        }
        public double nInt89
        {
            get { return mcInt89; }
            set
            {
              
                if (mcInt89 == value)
                {
                    //do nothing

                }
                else mcInt89 = value;
            }
        }
        /// <summary>
        /// Being a property, nInt90 cannot be passed as a ref or out argument. A caller that needs
        /// that copies it to a local, passes the local and assigns it back, and that last step runs
        /// this setter.
        /// </summary>
        public double nInt90
        {
            get { return mcInt90; }
            set
            {
                
                if (mcInt90 == value)
                {
                    //do nothing
                }
                else
                    mcInt90 = value;
            }
        }


        /// <summary>
        /// nInt91 is the last double property; in source order the five date properties follow, and
        /// no member reads several nInt slots together.
        /// </summary>
        public double nInt91
        {
            get { return mcInt91; }
            set
            {
                
                if (mcInt91 == value)
                {
                    //do nothing

                }
                else mcInt91 = value;
            }
        }

        /// <summary>
        /// DateTime == compares Ticks only and ignores Kind. ddpDate11 starts at DateTime.MinValue,
        /// whose Kind is Unspecified. Assigning DateTime.SpecifyKind(DateTime.MinValue,
        /// DateTimeKind.Utc) therefore compares equal and is skipped, and ddpDate1 keeps reporting
        /// Kind Unspecified, where a plain assignment would have stored Utc.
        /// </summary>
        public DateTime ddpDate1
        {
            get { return ddpDate11; }
            set
            {
               
                if (ddpDate11 == value)
                {
                    //do nothing

                }
                else
                    ddpDate11 = value;
            }
        }
        /// <summary>
        /// A value whose Ticks differ from the stored one always takes the else branch and brings
        /// its own Kind along. The Kind held is therefore that of the last write that actually
        /// changed the ticks, or Unspecified if there was none.
        /// </summary>
        public DateTime ddpDate2
        {
            get { return ddpDate12; }
            set
            {
                
                if (ddpDate12 == value)
                {
                    //do nothing

                }
                else
                    ddpDate12 = value;
            }
        }
        /// <summary>
        /// No time-zone conversion happens here: 12:00 Utc and 14:00 Local are compared by their
        /// ticks, which differ, so the new value is stored as given even if both name the same
        /// instant.
        /// </summary>
        public DateTime ddpDate3
        {
            get { return ddpDate13; }
            set
            {
              
                // A one-tick difference is enough: two DateTimes 100 nanoseconds apart are
                // unequal, so the later write is stored together with its own Kind.
                if (ddpDate13 == value)
                {
                    //do nothing

                }
                else
                    ddpDate13 = value;
              
            }
        }
        /// <summary>
        /// Any DateTime is accepted, DateTime.MaxValue included; nothing checks that ddpDate4 falls
        /// before or after another date slot.
        /// </summary>
        public DateTime ddpDate4
        {
            get { return ddpDate14; }
            set
            {
               
                // Time of day is part of both the comparison and the stored value. Nothing
                // truncates to the date, so a value and its .Date differ unless the time is
                // midnight.
                if (ddpDate14 == value)
                {
                    //do nothing

                }
                else
                    ddpDate14 = value;
               
            }
        }
        /// <summary>
        /// DateTime is a value type, so ddpDate5 never returns null. A caller with no date either
        /// leaves the setter uncalled or writes a sentinel, and DateTime.MinValue already matches
        /// the initial state.
        /// </summary>
        public DateTime ddpDate5
        {
            get { return ddpDate15; }
            set
            {
              
                // A DateTimeOffset cannot be assigned directly. A caller passes its DateTime,
                // UtcDateTime or LocalDateTime property, and the one chosen decides the ticks and
                // Kind that arrive here.
                if (ddpDate15 == value)
                {
                    //do nothing

                }
                else
                    ddpDate15 = value;
               
            }
        }

        /// <summary>
        /// Str13 to Str58 assign directly like Str1 to Str12, without the compare-first step of the
        /// double and date properties. Assigning an equal string that is a separate instance
        /// therefore replaces the stored reference, and object.ReferenceEquals would then see the
        /// new one.
        /// </summary>
        public string Str13
        {
            get { return mcStr13; }
            set { mcStr13 = value; }
        }
        public string Str14
        {
            get { return mcStr14; }
            set { mcStr14 = value; }
        }
        public string Str15
        {
            get { return mcStr15; }
            set { mcStr15 = value; }
        }
        public string Str16
        {
            get { return mcStr16; }
            set { mcStr16 = value; }
        }
        public string Str17
        {
            get { return mcStr17; }
            set { mcStr17 = value; }
        }
        public string Str18
        {
            get { return mcStr18; }
            set { mcStr18 = value; }
        }
        public string Str19
        {
            get { return mcStr19; }
            set { mcStr19 = value; }
        }
        public string Str20
        {
            get { return mcStr20; }
            set { mcStr20 = value; }
        }
        public string Str21
        {
            get { return mcStr21; }
            set { mcStr21 = value; }
        }
        public string Str22
        {
            get { return mcStr22; }
            set { mcStr22 = value; }
        }

        /// <summary>
        /// Strings are immutable, so once Str23 is set nothing the caller later does to its own
        /// variable changes the stored text; only another call to the setter does.
        /// </summary>
        public string Str23
        {
            get { return mcStr23; }
            set { mcStr23 = value; }
        }
        public string Str24
        {
            get { return mcStr24; }
            set { mcStr24 = value; }
        }
        public string Str25
        {
            get { return mcStr25; }
            set { mcStr25 = value; }
        }
        public string Str26
        {
            get { return mcStr26; }
            set { mcStr26 = value; }
        }
        public string Str27
        {
            get { return mcStr27; }
            set { mcStr27 = value; }
        }
        public string Str28
        {
            get { return mcStr28; }
            set { mcStr28 = value; }
        }
        public string Str29
        {
            get { return mcStr29; }
            set { mcStr29 = value; }
        }
        public string Str30
        {
            get { return mcStr30; }
            set { mcStr30 = value; }
        }
        public string Str31
        {
            get { return mcStr31; }
            set { mcStr31 = value; }
        }
        public string Str32
        {
            get { return mcStr32; }
            set { mcStr32 = value; }
        }

        /// <summary>
        /// Text is stored verbatim, with leading and trailing spaces and case intact. Str33 set to
        /// " A " returns " A ", and a later comparison with "A" fails.
        /// </summary>
        public string Str33
        {
            get { return mcStr33; }
            set { mcStr33 = value; }
        }
        public string Str34
        {
            get { return mcStr34; }
            set { mcStr34 = value; }
        }
        public string Str35
        {
            get { return mcStr35; }
            set { mcStr35 = value; }
        }
        public string Str36
        {
            get { return mcStr36; }
            set { mcStr36 = value; }
        }
        public string Str37
        {
            get { return mcStr37; }
            set { mcStr37 = value; }
        }
        public string Str38
        {
            get { return mcStr38; }
            set { mcStr38 = value; }
        }
        public string Str39
        {
            get { return mcStr39; }
            set { mcStr39 = value; }
        }
        public string Str40
        {
            get { return mcStr40; }
            set { mcStr40 = value; }
        }
        public string Str41
        {
            get { return mcStr41; }
            set { mcStr41 = value; }
        }
        public string Str42
        {
            get { return mcStr42; }
            set { mcStr42 = value; }
        }

        /// <summary>
        /// There is no length limit, so a very long string set into Str43 stays in memory for as
        /// long as this instance holds the reference.
        /// </summary>
        public string Str43
        {
            get { return mcStr43; }
            set { mcStr43 = value; }
        }
        public string Str44
        {
            get { return mcStr44; }
            set { mcStr44 = value; }
        }
        public string Str45
        {
            get { return mcStr45; }
            set { mcStr45 = value; }
        }
        public string Str46
        {
            get { return mcStr46; }
            set { mcStr46 = value; }
        }
        public string Str47
        {
            get { return mcStr47; }
            set { mcStr47 = value; }
        }
        public string Str48
        {
            get { return mcStr48; }
            set { mcStr48 = value; }
        }
        public string Str49
        {
            get { return mcStr49; }
            set { mcStr49 = value; }
        }
        public string Str50
        {
            get { return mcStr50; }
            set { mcStr50 = value; }
        }
        public string Str51
        {
            get { return mcStr51; }
            set { mcStr51 = value; }
        }
        public string Str52
        {
            get { return mcStr52; }
            set { mcStr52 = value; }
        }

        /// <summary>
        /// The groups share no state: setting Str53 to "12.5" leaves nInt53 untouched, and nothing
        /// parses or formats between a string slot and the numeric slot with the same number.
        /// </summary>
        public string Str53
        {
            get { return mcStr53; }
            set { mcStr53 = value; }
        }
        public string Str54
        {
            get { return mcStr54; }
            set { mcStr54 = value; }
        }
        public string Str55
        {
            get { return mcStr55; }
            set { mcStr55 = value; }
        }
        public string Str56
        {
            get { return mcStr56; }
            set { mcStr56 = value; }
        }
        public string Str57
        {
            get { return mcStr57; }
            set { mcStr57 = value; }
        }
        /// <summary>
        /// Str58 is the last string property; there is no Str59, and ConverterValue0 follows in
        /// source order.
        /// </summary>
        public string Str58
        {
            get { return mcStr58; }
            set { mcStr58 = value; }
        }

        /// <summary>
        /// ConverterValue0 starts the only group numbered from 0, so its Nth slot is
        /// ConverterValue(N-1): the first is ConverterValue0 and the thirtieth is ConverterValue29.
        /// </summary>
        public int ConverterValue0
        {
            get { return mnConverterValue0; }
            set { mnConverterValue0 = value; }
        }
        public int ConverterValue1
        {
            get { return mnConverterValue1; }
            set { mnConverterValue1 = value; }
        }
        public int ConverterValue2
        {
            get { return mnConverterValue2; }
            set { mnConverterValue2 = value; }
        }
        public int ConverterValue3
        {
            get { return mnConverterValue3; }
            set { mnConverterValue3 = value; }
        }
        public int ConverterValue4
        {
            get { return mnConverterValue4; }
            set { mnConverterValue4 = value; }
        }
        /// <summary>
        /// The int setters assign without a compare-first step, and for ints one would change
        /// nothing, since two equal ints are always bit-identical.
        /// </summary>
        public int ConverterValue5
        {
            get { return mnConverterValue5; }
            set { mnConverterValue5 = value; }
        }
        public int ConverterValue6
        {
            get { return mnConverterValue6; }
            set { mnConverterValue6 = value; }
        }
        /// <summary>
        /// short, byte and char arguments widen implicitly, so ConverterValue7 = 'A' stores 65; a
        /// long or double needs a cast.
        /// </summary>
        public int ConverterValue7
        {
            get { return mnConverterValue7; }
            set { mnConverterValue7 = value; }
        }
        public int ConverterValue8
        {
            get { return mnConverterValue8; }
            set { mnConverterValue8 = value; }
        }
        public int ConverterValue9
        {
            get { return mnConverterValue9; }
            set { mnConverterValue9 = value; }
        }

        /// <summary>
        /// Setting a double needs an explicit cast, which truncates toward zero: (int)2.9 stores 2
        /// and (int)-2.9 stores -2 in ConverterValue10.
        /// </summary>
        public int ConverterValue10
        {
            get { return mnConverterValue10; }
            set { mnConverterValue10 = value; }
        }
        public int ConverterValue11
        {
            get { return mnConverterValue11; }
            set { mnConverterValue11 = value; }
        }
        public int ConverterValue12
        {
            get { return mnConverterValue12; }
            set { mnConverterValue12 = value; }
        }
        public int ConverterValue13
        {
            get { return mnConverterValue13; }
            set { mnConverterValue13 = value; }
        }
        public int ConverterValue14
        {
            get { return mnConverterValue14; }
            set { mnConverterValue14 = value; }
        }
        /// <summary>
        /// A long cast in an unchecked context keeps only the low 32 bits: (int)5000000000L stores
        /// 705032704 in ConverterValue15.
        /// </summary>
        public int ConverterValue15
        {
            get { return mnConverterValue15; }
            set { mnConverterValue15 = value; }
        }
        public int ConverterValue16
        {
            get { return mnConverterValue16; }
            set { mnConverterValue16 = value; }
        }
        public int ConverterValue17
        {
            get { return mnConverterValue17; }
            set { mnConverterValue17 = value; }
        }
        public int ConverterValue18
        {
            get { return mnConverterValue18; }
            set { mnConverterValue18 = value; }
        }
        public int ConverterValue19
        {
            get { return mnConverterValue19; }
            set { mnConverterValue19 = value; }
        }

        /// <summary>
        /// Overflow happens in the caller's arithmetic, not here. int.MaxValue + 1 computed in an
        /// unchecked context wraps to -2147483648 before the setter runs, and ConverterValue20
        /// stores that wrapped value as given.
        /// </summary>
        public int ConverterValue20
        {
            get { return mnConverterValue20; }
            set { mnConverterValue20 = value; }
        }
        public int ConverterValue21
        {
            get { return mnConverterValue21; }
            set { mnConverterValue21 = value; }
        }
        public int ConverterValue22
        {
            get { return mnConverterValue22; }
            set { mnConverterValue22 = value; }
        }
        public int ConverterValue23
        {
            get { return mnConverterValue23; }
            set { mnConverterValue23 = value; }
        }
        public int ConverterValue24
        {
            get { return mnConverterValue24; }
            set { mnConverterValue24 = value; }
        }
        /// <summary>
        /// Negative values are stored as given: ConverterValue25 = -1 returns -1, with no clamping
        /// to zero.
        /// </summary>
        public int ConverterValue25
        {
            get { return mnConverterValue25; }
            set { mnConverterValue25 = value; }
        }
        public int ConverterValue26
        {
            get { return mnConverterValue26; }
            set { mnConverterValue26 = value; }
        }
        public int ConverterValue27
        {
            get { return mnConverterValue27; }
            set { mnConverterValue27 = value; }
        }
        public int ConverterValue28
        {
            get { return mnConverterValue28; }
            set { mnConverterValue28 = value; }
        }
        /// <summary>
        /// ConverterValue29 is the last member of the class; like the other 29 int properties it
        /// has no validation and no notification, and it holds 0 until set.
        /// </summary>
        public int ConverterValue29
        {
            get { return mnConverterValue29; }
            set { mnConverterValue29 = value; }
        }
        #endregion

    }
}
