namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    /// <summary>
    /// Entry state of the group, menu and role screen, kept as an int in AddEditFlag. It starts at 0,
    /// which is none of these, so the tree and role handlers stay idle until New or Modify is chosen.
    /// </summary>
    public enum EntryLockFlag
    {
        New = 1,
        Modify,
        View
    }
}
