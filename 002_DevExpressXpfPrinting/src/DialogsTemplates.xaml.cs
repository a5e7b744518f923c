/*
 * Defines a resource dictionary type whose constructor adds no resources of its own.
 */
using System.Windows;

namespace DevExpress.Xpf.Printing {
    public class DialogsTemplates : ResourceDictionary {
        
        public DialogsTemplates() {
        }
    }
}
