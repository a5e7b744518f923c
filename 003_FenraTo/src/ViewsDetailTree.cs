/*
 * Two empty subclasses adding nothing: a named string list and a named report preview model.
 */
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using DevExpress.Mvvm.POCO;
using DevExpress.Xpf.Printing;

namespace FenraTo
{
    public class StringCollection : List<string> { }
    public class ReportPreviewModel : ReportServicePreviewModel { }
}
