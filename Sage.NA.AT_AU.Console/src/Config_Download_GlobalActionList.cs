/*
 * Supplies the fixed list of download choices, each pairing a numeric code with a localized
 * display name.
 */
using Sage.NA.AT_AU.Util.Resources;
using System.Collections.ObjectModel;

namespace Sage.NA.AT_AU.Console
{
    public class Config_Download_GlobalActionList : ObservableCollection<Config_Download_Action>
    {
        public Config_Download_GlobalActionList()
        {
            // Codes run 1 to 4 in this order. The names are read once, when the list is built, so
            // a later culture change does not update them.
            Add(new Config_Download_Action() { DownloadActions = 1, ActionName = Localization.GetString("dnActionTakeNoAction") });
            Add(new Config_Download_Action() { DownloadActions = 2, ActionName = Localization.GetString("dnActionNotifyOnly") });
            Add(new Config_Download_Action() { DownloadActions = 3, ActionName = Localization.GetString("dnActionDownloadOnly") });
            Add(new Config_Download_Action() { DownloadActions = 4, ActionName = Localization.GetString("dnActionDownloadInstall") });
        }
    }

    public class Config_Download_Action
    {
        public int DownloadActions { get; set; }

        public string ActionName { get; set; }
    }
}
