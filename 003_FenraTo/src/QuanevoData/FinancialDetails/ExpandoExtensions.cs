using System.Collections.Generic;
using System.Dynamic;

namespace FenraTo.QuanevoData.FinancialDetails
{
    /// <summary>
    /// Turns rows read as dictionaries into objects whose keys are properties, so that a grid
    /// that generates its columns can show them (BranchwiseDetails binds the result).
    /// </summary>
    public static class ExpandoExtensions
    {
        public static List<ExpandoObject> Expando(this List<Dictionary<string, object>> rows)
        {
            var result = new List<ExpandoObject>();
            foreach (var row in rows)
            {
                var item = new ExpandoObject();
                var fields = (IDictionary<string, object>)item;
                foreach (var pair in row)
                    fields[pair.Key] = pair.Value;
                result.Add(item);
            }
            return result;
        }
    }
}
