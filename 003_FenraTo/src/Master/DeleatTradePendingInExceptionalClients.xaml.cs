using System.Data;
using System.Windows;
using System.Windows.Controls;
using AppControls; 
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using Model;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using System.Threading;
using System.Timers;
using Timer = System.Timers.Timer;
using System.Management;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Ribbon;
using DataSet = System.Data.DataSet;
using DevExpress.XtraPrinting;

namespace FenraTo.Master
{
}
