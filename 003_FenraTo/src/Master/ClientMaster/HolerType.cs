/*
 * Model carrying one holder-type string, stored and returned by the property without any checks.
 */
namespace FenraTo.Master.ClientMaster
{
   public class HolerType : Model.ModelBase<HolerType> 
    {
        private string holderType;

        public string HolderType
        {
            get { return holderType; }
            set { holderType = value; }
        }
    }
}
