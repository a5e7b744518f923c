// Transitional, not part of the first commit: Menupage-Process.cs (GenerateMenuForm, which opens every screen)
// stays pending until each screen it names compiles (README, "Files outside the build"). Until then this
// declaration lets MenuPage build, and a menu item opens nothing. It goes when Menupage-Process.cs comes in.
namespace FenraTo
{
    public partial class MenuPage
    {
        partial void GenerateMenuForm(string MenuId, string MenuPrompt, string VoucherNo = "");
    }
}
