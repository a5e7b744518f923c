/*
 * Holds two plain data shapes with no behaviour of their own: a record describing one field entry,
 * and a container pairing a list of such records with thirty numbered string slots. Every property
 * is a straight get/set over a private backing field, so values are stored exactly as assigned,
 * with no validation or change notification. Nothing here requires an order of calls or shares
 * state between instances. A new instance starts with all strings and the list set to null.
 */
using System.Collections.Generic;

namespace FenraTo.ClientMasterInst
{
    /// <summary>
    /// Groups four values for one field entry that nothing ties together: DisplayType can be set
    /// without PropertyValue, for example, and no check keeps them consistent.
    /// </summary>
    public class MyStructure
    {
        private string _DisplayName;
        /// <summary>
        /// DisplayName
        /// </summary>
        public string DisplayName
        {
            get { return _DisplayName; }
            set { _DisplayName = value; }
        }
        /// <summary>
        /// Holds the default value of DataType until assigned, and the setter accepts any value
        /// without comparing it with PropertyValue.
        /// </summary>
        private DataType _DisplayType;
        /// <summary>
        /// DisplayType
        /// </summary>
        public DataType DisplayType
        {
            get { return _DisplayType; }
            set { _DisplayType = value; }
        }
        private string _PropertyName;
        /// <summary>
        /// PropertyName
        /// </summary>
        public string PropertyName
        {
            get { return _PropertyName; }
            set { _PropertyName = value; }
        }
        /// <summary>
        /// Kept as text whatever DisplayType says, because no parsing or formatting happens here,
        /// so turning it into a typed value is up to the code that reads it. Null and empty strings
        /// are both stored as given.
        /// </summary>
        private string _PropertyValue;
        /// <summary>
        /// PropertyValue
        /// </summary>
        public string PropertyValue
        {
            get { return _PropertyValue; }
            set { _PropertyValue = value; }
        }
    }


    /// <summary>
    /// Combines a list of field entries with thirty fixed string slots, Userdefine1 through
    /// Userdefine30. The slots and the list do not touch each other here, so writing a slot adds no
    /// entry to Fieldcollection, and changing the list changes no slot.
    /// </summary>
    public class UserDefine
    {
        /// <summary>
        /// Null until a list is assigned, since no constructor or initializer creates one, so
        /// callers must set Fieldcollection before calling Add on it. The getter returns the stored
        /// list itself, so changes made through it are seen by every holder of this object.
        /// </summary>
        private List<MyStructure> _Fieldcollection;
        public List<MyStructure> Fieldcollection
        {
            get { return _Fieldcollection; }
            set { _Fieldcollection = value; }
        }

        /// <summary>
        /// Each numbered slot below follows the same pattern: a string with a plain backing field
        /// that is null by default and replaced whole on each set.
        /// </summary>
        private string _Userdefine1;
        public string Userdefine1
        {
            get { return _Userdefine1; }
            set { _Userdefine1 = value; }
        }

        private string _Userdefine2;
        public string Userdefine2
        {
            get { return _Userdefine2; }
            set { _Userdefine2 = value; }
        }

        private string _Userdefine3;
        public string Userdefine3
        {
            get { return _Userdefine3; }
            set { _Userdefine3 = value; }
        }

        private string _Userdefine4;
        public string Userdefine4
        {
            get { return _Userdefine4; }
            set { _Userdefine4 = value; }
        }

        private string _Userdefine5;
        public string Userdefine5
        {
            get { return _Userdefine5; }
            set { _Userdefine5 = value; }
        }

        private string _Userdefine6;
        public string Userdefine6
        {
            get { return _Userdefine6; }
            set { _Userdefine6 = value; }
        }

        private string _Userdefine7;
        public string Userdefine7
        {
            get { return _Userdefine7; }
            set { _Userdefine7 = value; }
        }

        private string _Userdefine8;
        public string Userdefine8
        {
            get { return _Userdefine8; }
            set { _Userdefine8 = value; }
        }

        private string _Userdefine9;
        public string Userdefine9
        {
            get { return _Userdefine9; }
            set { _Userdefine9 = value; }
        }

        private string _Userdefine10;
        public string Userdefine10
        {
            get { return _Userdefine10; }
            set { _Userdefine10 = value; }
        }

        private string _Userdefine11;
        public string Userdefine11
        {
            get { return _Userdefine11; }
            set { _Userdefine11 = value; }
        }

        private string _Userdefine12;
        public string Userdefine12
        {
            get { return _Userdefine12; }
            set { _Userdefine12 = value; }
        }

        private string _Userdefine13;
        public string Userdefine13
        {
            get { return _Userdefine13; }
            set { _Userdefine13 = value; }
        }

        private string _Userdefine14;
        public string Userdefine14
        {
            get { return _Userdefine14; }
            set { _Userdefine14 = value; }
        }

        private string _Userdefine15;
        public string Userdefine15
        {
            get { return _Userdefine15; }
            set { _Userdefine15 = value; }
        }

        private string _Userdefine16;
        public string Userdefine16
        {
            get { return _Userdefine16; }
            set { _Userdefine16 = value; }
        }

        private string _Userdefine17;
        public string Userdefine17
        {
            get { return _Userdefine17; }
            set { _Userdefine17 = value; }
        }

        private string _Userdefine18;
        public string Userdefine18
        {
            get { return _Userdefine18; }
            set { _Userdefine18 = value; }
        }

        private string _Userdefine19;
        public string Userdefine19
        {
            get { return _Userdefine19; }
            set { _Userdefine19 = value; }
        }

        private string _Userdefine20;
        public string Userdefine20
        {
            get { return _Userdefine20; }
            set { _Userdefine20 = value; }
        }

        private string _Userdefine21;
        public string Userdefine21
        {
            get { return _Userdefine21; }
            set { _Userdefine21 = value; }
        }

        private string _Userdefine22;
        public string Userdefine22
        {
            get { return _Userdefine22; }
            set { _Userdefine22 = value; }
        }

        private string _Userdefine23;
        public string Userdefine23
        {
            get { return _Userdefine23; }
            set { _Userdefine23 = value; }
        }

        private string _Userdefine24;
        public string Userdefine24
        {
            get { return _Userdefine24; }
            set { _Userdefine24 = value; }
        }

        private string _Userdefine25;
        public string Userdefine25
        {
            get { return _Userdefine25; }
            set { _Userdefine25 = value; }
        }

        private string _Userdefine26;
        public string Userdefine26
        {
            get { return _Userdefine26; }
            set { _Userdefine26 = value; }
        }

        private string _Userdefine27;
        public string Userdefine27
        {
            get { return _Userdefine27; }
            set { _Userdefine27 = value; }
        }

        private string _Userdefine28;
        public string Userdefine28
        {
            get { return _Userdefine28; }
            set { _Userdefine28 = value; }
        }

        private string _Userdefine29;
        public string Userdefine29
        {
            get { return _Userdefine29; }
            set { _Userdefine29 = value; }
        }

        /// <summary>
        /// Userdefine30 is the last slot. The slots are named members rather than an indexed
        /// collection, so adding another one means writing a new field and property pair here.
        /// </summary>
        private string _Userdefine30;
        public string Userdefine30
        {
            get { return _Userdefine30; }
            set { _Userdefine30 = value; }
        }

    }
}
