/*
 * Holds plain data with no logic: MyStructure bundles three strings and a DataType value, and
 * UserDefine carries a list of MyStructure objects next to thirty separate string slots. Neither
 * class checks, copies or links its values. Each property reads and writes its backing field
 * directly, so any rule about which slot or list entry is filled comes from the code that sets
 * them. Every member starts at its default, so the strings and the list are null until assigned.
 */
using System.Collections.Generic;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// One entry of a UserDefine field list; a new instance has all four members unset, and they
    /// are filled through the setters.
    /// </summary>
    public class MyStructure
    {
        /// <summary>
        /// Backing field for DisplayName; it stays null until set.
        /// </summary>
        private string _DisplayName;
        /// <summary>
        /// Backing field for DisplayType; it holds the default value of DataType until set.
        /// </summary>
        private DataType _DisplayType;
        private string _PropertyName;
        /// <summary>
        /// Stored as a string whatever DisplayType holds, so any conversion of the value happens
        /// outside this class.
        /// </summary>
        private string _PropertyValue;
        /// <summary>
        /// The setter stores what it is given, including null or an empty string, with no check.
        /// </summary>
        public string DisplayName
        {
            get { return _DisplayName; }
            set { _DisplayName = value; }
        }
        public DataType DisplayType
        {
            get { return _DisplayType; }
            set { _DisplayType = value; }
        }
        public string PropertyName
        {
            get { return _PropertyName; }
            set { _PropertyName = value; }
        }
        public string PropertyValue
        {
            get { return _PropertyValue; }
            set { _PropertyValue = value; }
        }
    }

    /// <summary>
    /// The numbered string properties are not linked to Fieldcollection in this code: writing
    /// Userdefine5 adds or changes no MyStructure entry, and changing the list touches no numbered
    /// slot.
    /// </summary>
    public class UserDefine
    {

        /// <summary>
        /// No list is created here, so Fieldcollection returns null on a new instance until a list
        /// is assigned; adding to it before then throws a NullReferenceException.
        /// </summary>
        private System.Collections.Generic.List<FenraTo.ClientMaster.MyStructure> _Fieldcollection;
        /// <summary>
        /// The casing differs from the other slots, but code outside the class reaches it only
        /// through Userdefine1, so the public names stay uniform from 1 to 30.
        /// </summary>
        private string _Userdefine1;
        private string _UserDefine2;
        private string _UserDefine3;
        private string _UserDefine4;
        private string _UserDefine5;
        private string _UserDefine6;
        private string _UserDefine7;
        private string _UserDefine8;
        private string _UserDefine9;
        private string _UserDefine10;
        private string _UserDefine11;
        private string _UserDefine12;
        private string _UserDefine13;
        private string _UserDefine14;
        private string _UserDefine15;
        private string _UserDefine16;
        private string _UserDefine17;
        private string _UserDefine18;
        private string _UserDefine19;
        private string _UserDefine20;
        private string _UserDefine21;
        private string _UserDefine22;
        private string _UserDefine23;
        private string _UserDefine24;
        private string _UserDefine25;
        private string _UserDefine26;
        private string _UserDefine27;
        private string _UserDefine28;
        private string _UserDefine29;
        private string _UserDefine30;
        /// <summary>
        /// The getter hands out the stored list itself, so a caller that adds or removes entries
        /// changes the list this object holds; the setter replaces the reference, and null is
        /// accepted.
        /// </summary>
        public System.Collections.Generic.List<MyStructure> Fieldcollection
        {
            get { return _Fieldcollection; }
            set { _Fieldcollection = value; }
        }
        /// <summary>
        /// Each UserdefineN property reads and writes only the backing field with the same number;
        /// for example, setting Userdefine3 to "A" leaves Userdefine1, Userdefine2 and Userdefine4
        /// as they were.
        /// </summary>
        public string Userdefine1
        {
            get { return _Userdefine1; }
            set { _Userdefine1 = value; }
        }
        public string Userdefine2
        {
            get { return _UserDefine2; }
            set { _UserDefine2 = value; }
        }
        public string Userdefine3
        {
            get { return _UserDefine3; }
            set { _UserDefine3 = value; }
        }
        public string Userdefine4
        {
            get { return _UserDefine4; }
            set { _UserDefine4 = value; }
        }
        public string Userdefine5
        {
            get { return _UserDefine5; }
            set { _UserDefine5 = value; }
        }
        public string Userdefine6
        {
            get { return _UserDefine6; }
            set { _UserDefine6 = value; }
        }
        public string Userdefine7
        {
            get { return _UserDefine7; }
            set { _UserDefine7 = value; }
        }
        public string Userdefine8
        {
            get { return _UserDefine8; }
            set { _UserDefine8 = value; }
        }
        public string Userdefine9
        {
            get { return _UserDefine9; }
            set { _UserDefine9 = value; }
        }
        public string Userdefine10
        {
            get { return _UserDefine10; }
            set { _UserDefine10 = value; }
        }
        public string Userdefine11
        {
            get { return _UserDefine11; }
            set { _UserDefine11 = value; }
        }
        public string Userdefine12
        {
            get { return _UserDefine12; }
            set { _UserDefine12 = value; }
        }
        public string Userdefine13
        {
            get { return _UserDefine13; }
            set { _UserDefine13 = value; }
        }
        public string Userdefine14
        {
            get { return _UserDefine14; }
            set { _UserDefine14 = value; }
        }
        public string Userdefine15
        {
            get { return _UserDefine15; }
            set { _UserDefine15 = value; }
        }
        public string Userdefine16
        {
            get { return _UserDefine16; }
            set { _UserDefine16 = value; }
        }
        public string Userdefine17
        {
            get { return _UserDefine17; }
            set { _UserDefine17 = value; }
        }
        public string Userdefine18
        {
            get { return _UserDefine18; }
            set { _UserDefine18 = value; }
        }
        public string Userdefine19
        {
            get { return _UserDefine19; }
            set { _UserDefine19 = value; }
        }
        public string Userdefine20
        {
            get { return _UserDefine20; }
            set { _UserDefine20 = value; }
        }
        public string Userdefine21
        {
            get { return _UserDefine21; }
            set { _UserDefine21 = value; }
        }
        public string Userdefine22
        {
            get { return _UserDefine22; }
            set { _UserDefine22 = value; }
        }
        public string Userdefine23
        {
            get { return _UserDefine23; }
            set { _UserDefine23 = value; }
        }
        public string Userdefine24
        {
            get { return _UserDefine24; }
            set { _UserDefine24 = value; }
        }
        public string Userdefine25
        {
            get { return _UserDefine25; }
            set { _UserDefine25 = value; }
        }
        public string Userdefine26
        {
            get { return _UserDefine26; }
            set { _UserDefine26 = value; }
        }
        public string Userdefine27
        {
            get { return _UserDefine27; }
            set { _UserDefine27 = value; }
        }
        public string Userdefine28
        {
            get { return _UserDefine28; }
            set { _UserDefine28 = value; }
        }
        public string Userdefine29
        {
            get { return _UserDefine29; }
            set { _UserDefine29 = value; }
        }
        /// <summary>
        /// Last of the thirty slots; there is no indexed access, so code that needs slot N by
        /// number has to choose the property by name.
        /// </summary>
        public string Userdefine30
        {
            get { return _UserDefine30; }
            set { _UserDefine30 = value; }
        }

    }
}
