/*
 * Defines Menu, a plain item holding a display name, an image path and a colour string, plus many
 * static classes that each expose one prebuilt DataSource list of such items. PhotoSource turns an
 * item's image path into a WPF image by passing it to LoadBitmapFromResource, which drops a
 * leading slash and builds a pack URI into the application's resources. Each list is built once by
 * its class's static initializer and is then shared by every reader. Within each list all items
 * carry one MenuName and vary, if at all, only by Photo. Several classes ending in 1 or 2 reuse
 * another list's images in rotated order.
 */
using System;
using System.Collections.Generic;

namespace FenraTo
{
    /// <summary>
    /// A plain data holder: each property just stores and returns its backing field with no checks,
    /// so null or empty values pass through unchanged.
    /// </summary>
    public class Menu
    {
        /// <summary>
        /// Static, so one value is shared by every Menu rather than held per item; it starts at -1
        /// and nothing in this file changes it.
        /// </summary>
        public static int Count = -1;

        private string _MenuName;

        public string MenuName
        {
            get { return _MenuName; }
            set { _MenuName = value; }
        }
        
        
        /// <summary>
        /// Resource path of the tile image, written in the lists below with a leading slash, e.g.
        /// "/Images/Menu/Client_1.png"; it becomes an image only when PhotoSource is read.
        /// </summary>
        private String _Photo;

        public String Photo
        {
            get { return _Photo; }
            set { _Photo = value; }
        }

        /// <summary>
        /// Builds a new BitmapImage on every read rather than caching one. A null or empty Photo
        /// yields null, so no image is shown, and this also keeps an empty string away from
        /// LoadBitmapFromResource, which reads the first character.
        /// </summary>
        public System.Windows.Media.ImageSource PhotoSource
        {
            get { return string.IsNullOrEmpty(Photo) ? null : LoadBitmapFromResource(Photo, System.Reflection.Assembly.GetCallingAssembly()); }
        }

        /// <summary>
        /// Builds a pack URI into the program's own assembly, FenraTo. The assembly argument is never
        /// used to form the URI, so images always load from that fixed assembly.
        /// </summary>
        public static System.Windows.Media.Imaging.BitmapImage LoadBitmapFromResource(string pathInApplication, System.Reflection.Assembly assembly = null)
        {
            if (assembly == null)
            {
                assembly = System.Reflection.Assembly.GetCallingAssembly();
            }

            // Removes exactly one leading slash so the path follows "component/" cleanly:
            // "/Images/Menu/Bounce_1.png" becomes "Images/Menu/Bounce_1.png", while "//x.png"
            // would keep one slash. The path needs at least one character, since index 0 of an
            // empty string throws.
            if (pathInApplication[0] == '/')
            {
                pathInApplication = pathInApplication.Substring(1);
            }

            return new System.Windows.Media.Imaging.BitmapImage(new Uri(@"pack://application:,,,/FenraTo;component/" + pathInApplication,UriKind.Absolute));
        }


        private string _COLOR;

        /// <summary>
        /// Colour text for the item. None of the lists in this file set it, so it stays null for
        /// all of their items.
        /// </summary>
        public string CCOLOR
        {
            get { return _COLOR; }
            set { _COLOR = value; }
        }

    }

    

    

    public static class FirmMenu
    {

        /// <summary>
        /// static readonly fixes only the field's reference: the List itself can still be added to,
        /// cleared or have its items edited, and since there is one shared instance, any such
        /// change is seen by every later reader. The same holds for every DataSource below.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Setup Accounts", Photo = "/Images/Menu/marginDeclare.png" },
            new Menu() { MenuName = "Setup Accounts", Photo = "/Images/Menu/marginDeclare1.png" }
        };
    }

    public static class SmtpMenu
    {

        /// <summary>
        /// Four entries: branchmaster.png first, then three smtp images in the order 2, 4, 3.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Branch Master", Photo = "/Images/Menu/branchmaster.png" },
            new Menu() { MenuName = "Branch Master", Photo = "/Images/Menu/smtp_2.png" },
            new Menu() { MenuName = "Branch Master", Photo = "/Images/Menu/smtp_4.png" },
            new Menu() { MenuName = "Branch Master", Photo = "/Images/Menu/smtp_3.png" }
        };
    }

    public static class CompanyMastrMenu
    {

        /// <summary>
        /// Two images alternate, each listed twice; every entry is still a distinct Menu object.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Company Master", Photo = "/Images/Menu/CompanyMaster.png" },
            new Menu() { MenuName = "Company Master", Photo = "/Images/Menu/smtp_4.png" },
            new Menu() { MenuName = "Company Master", Photo = "/Images/Menu/CompanyMaster.png" },
            new Menu() { MenuName = "Company Master", Photo = "/Images/Menu/smtp_4.png" }
        };
    }


    public static class CertificateMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Ben to POA", Photo = "/Images/Menu/Certificate_1.png" },
            new Menu() { MenuName = "Ben to POA", Photo = "/Images/Menu/Certificate_2.png" }
            
        };
    }




    public static class SoftMasterMenu
    {

        /// <summary>
        /// All four entries match in name and image but are four separate objects, so editing one
        /// leaves the others unchanged.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/Finstmt.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/Finstmt.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/Finstmt.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/Finstmt.png" }


           
        };
    }




    public static class FinStmtMenu
    {

        /// <summary>
        /// The two FinancialStatement images alternate, giving four entries from two files.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/FinancialStatement_1.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/FinancialStatement_2.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/FinancialStatement_1.png" },
            new Menu() { MenuName = "Risk Report", Photo = "/Images/Menu/FinancialStatement_2.png" }

           
        };
    }


    public static class ReportLookMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_1.png" },
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_2.png" },
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_3.png" }
            
        };
    }

     public static class ReportLookMenu1
    {

        /// <summary>
        /// Same three images as ReportLookMenu, shifted one place: 2, 3, 1 instead of 1, 2, 3.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_2.png" },
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_3.png" },
            new Menu() { MenuName = "Client Control statement", Photo = "/Images/Menu/Report_Look_Master_1.png" }
             
        };
    }


    public static class ReportMenu
    {

        /// <summary>
        /// The only list here with a single entry.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Prob. Shortage", Photo = "/Images/Menu/Report_master_1.png" }
        };
    }

    public static class ClientMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Margin Declaration", Photo = "/Images/Menu/Client_1.png" },
            new Menu() { MenuName = "Margin Declaration", Photo = "/Images/Menu/Client_2.png" }
        };
    }





    public static class SchedularMasterMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_1.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_2.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_3.png" }
           
        };
    }

    public static class SchedularMasterMenu1
    {

        /// <summary>
        /// SchedularMasterMenu's three images rotated by one (2, 3, 1); SchedularMasterMenu2
        /// rotates by two (3, 1, 2), so across the three lists each image comes first exactly once.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_2.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_3.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_1.png" }
        };
    }


    public static class SchedularMasterMenu2
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_3.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_1.png" },
            new Menu() { MenuName = "Bill Generation", Photo = "/Images/Menu/SchedularMaster_2.png" }
        };
    }


    public static class AdminMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Demat Upload", Photo = "/Images/Menu/BillGen.png" },
            new Menu() { MenuName = "Demat Upload", Photo = "/Images/Menu/BillGen1.png" }
        };
    }



    public static class EmailStatusMenu
    {

        /// <summary>
        /// The trailing comma after the last item is allowed in a C# collection initializer and
        /// adds no entry; the list holds three items.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            
            new Menu() { MenuName = "Email Status Report", Photo = "/Images/Menu/controlstmt.png" },
            new Menu() { MenuName = "Email Status Report", Photo = "/Images/Menu/controlstmt1.png" },
            new Menu() { MenuName = "Email Status Report", Photo = "/Images/Menu/controlstmt2.png" },
        };
    }

    public static class BounceMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Financial Statement", Photo = "/Images/Menu/Bounce_1.png" },
            new Menu() { MenuName = "Financial Statement", Photo = "/Images/Menu/Bounce_2.png" },
            new Menu() { MenuName = "Financial Statement", Photo = "/Images/Menu/Bounce_3.png" }
        };
    }

    public static class SendMailMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/send_mail_1.png" },
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/send_mail_2.png" },
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/send_mail_3.png" } 
            
        };
    }


    public static class TradeUploadMenu
    {

        /// <summary>
        /// Items are named "Send Mail", the same as in SendMailMenu, so only Photo tells the two
        /// lists' items apart.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/TradeUpload.png" },
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/TradeUplaod1.png" },
            new Menu() { MenuName = "Send Mail", Photo = "/Images/Menu/TradeUpload2.png" } 
            
        };
    }


    public static class ResendMenu
    {

        /// <summary>
        /// Alternates two images like CompanyMastrMenu: four entries from two files.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Resend Master", Photo = "/Images/Menu/SetupAccount.png" },
            new Menu() { MenuName = "Resend Master", Photo = "/Images/Menu/SetupAccount3.png" },
            new Menu() { MenuName = "Resend Master", Photo = "/Images/Menu/SetupAccount.png" },
            new Menu() { MenuName = "Resend Master", Photo = "/Images/Menu/SetupAccount3.png" }
            
        };
    }


    public static class SchedularStatusMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Schedular Status", Photo = "/Images/Menu/SchedularStatusMenu_1.png" },
            new Menu() { MenuName = "Schedular Status", Photo = "/Images/Menu/SchedularStatusMenu_2.png" },
            new Menu() { MenuName = "Schedular Status", Photo = "/Images/Menu/SchedularStatusMenu_3.png" } 
            
        };
    }

    public static class SpreadsheetMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_1.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_2.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_3.png" } 
            
        };
    }

    public static class SpreadsheetMenu1
    {

        /// <summary>
        /// SpreadsheetMenu rotated by one place: order 2, 3, 1.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_2.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_3.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SpreadsheetMenu_1.png" }
             
        };
    }

    public static class InstSummaryMenu
    {
        /// <summary>
        /// Also named "Spreadsheet", as are the FO lists below; the images are Summary1 to
        /// Summary3.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/Summary1.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/Summary2.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/Summary3.png"}
        };
    }

    public static class InstSummaryFOMenu
    {

        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO1.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO2.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO3.png" }
        };
    }

    public static class InstSummaryFOMenu1
    {

        /// <summary>
        /// InstSummaryFOMenu rotated by one place: FO2, FO3, FO1.
        /// </summary>
        public static readonly List<Menu> DataSource = new List<Menu>()
        {
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO2.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO3.png" },
            new Menu() { MenuName = "Spreadsheet", Photo = "/Images/Menu/SummaryFO1.png" }
        };
    }

}
