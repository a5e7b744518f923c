/*
 * Carries the heading values for a client: full name, terminal ID, branch code and back-office ID.
 */
using Model;

namespace FenraTo.ClientMasterInst
{
    public class HeadingDetail : ModelBase<HeadingDetail>
    {
        private string _Fullname;
        public string Fullname
        {
            get { return _Fullname; }
            set { _Fullname = value; }
        }

        private string _Terminalid;
        public string Terminalid
        {
            get { return _Terminalid; }
            set { _Terminalid = value; }
        }

        private string _Branchcode;
        public string Branchcode
        {
            get { return _Branchcode; }
            set { _Branchcode = value; }
        }

        /// <summary>
        /// Starts as "T" rather than null. The field is public, so writing to it directly skips the
        /// SetValue call in the setter.
        /// </summary>
        public string _Backofficeid = "T";
        public string Backofficeid
        {
            get
            {
                return _Backofficeid;
            }
            set
            {
                // Only this property assigns through the base class's SetValue with its property
                // name. The other three setters write their fields directly.
                SetValue(ref this._Backofficeid, value, nameof(Backofficeid));
            }
        }


    }
}
