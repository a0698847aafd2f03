using System.IO;
using System.Windows.Forms;
using SellaVia.My.Resources;

namespace SellaVia
{
    /// <summary>
    /// The document a LoadSave opens and saves: it loads from and saves to LoadSave.FileName.
    /// </summary>
    public interface ILoadSave
    {
        bool Load();

        bool Save();

        /// <summary>True when there are unsaved changes.</summary>
        bool DataChanged();
    }

    /// <summary>
    /// The File menu's Open, Save and Save As with their dialogs, and the question whether to
    /// save unsaved changes.
    /// </summary>
    public class LoadSave
    {
        private const string SettingSection = "LoadSave";

        private readonly ILoadSave mOwner;
        private string mFileName = "";
        // The folder the file dialogs start in.
        private string mFolder;

        /// <summary>
        /// fileMenu and printMenu are the File menu and its Print entry.
        /// </summary>
        public LoadSave(ILoadSave owner, ToolStripMenuItem fileMenu, ToolStripMenuItem printMenu)
        {
            mOwner = owner;
            mFolder = Setting.GetValue(SettingSection, "Folder", "");
        }

        /// <summary>The file dialogs' filter, e.g. "BELNONIA (*.cre)|*.cre".</summary>
        public string Filter { get; set; } = "";

        /// <summary>The current file; "" when there is none.</summary>
        public string FileName
        {
            get { return mFileName; }
            set { mFileName = value ?? ""; }
        }

        /// <summary>
        /// Asks whether to save unsaved changes: Yes saves, No discards. Returns False when the
        /// user cancels (also when the save is cancelled), so the caller stops.
        /// </summary>
        public bool SecurityQuestion()
        {
            if (!mOwner.DataChanged()) return true;
            switch (Ask(Resources.SaveChanges))
            {
                case DialogResult.Yes:
                    return Save();
                case DialogResult.No:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// After the question about unsaved changes, lets the user choose a file and loads it.
        /// </summary>
        public bool Load()
        {
            if (!SecurityQuestion()) return false;
            using (var dialog = new OpenFileDialog())
            {
                dialog.Filter = Filter + "|" + Resources.AllFiles + " (*.*)|*.*";
                dialog.FileName = FileName;
                if (!ChooseFile(dialog)) return false;
                FileName = dialog.FileName;
            }
            mFolder = Path.GetDirectoryName(FileName);
            mOwner.Load();
            return true;
        }

        /// <summary>
        /// Saves to the current file, or asks for one (Save As) when there is none.
        /// </summary>
        public bool Save()
        {
            if (FileName.Length == 0) return SaveAs();
            mOwner.Save();
            return true;
        }

        /// <summary>
        /// Lets the user choose the file to save to, then saves. False when cancelled.
        /// </summary>
        public bool SaveAs()
        {
            using (var dialog = new SaveFileDialog())
            {
                dialog.Title = Resources.Save;
                dialog.Filter = Filter;
                dialog.DefaultExt = DefaultExtension(Filter);
                dialog.AddExtension = true;
                dialog.FileName = Path.GetFileName(FileName);
                if (!ChooseFile(dialog)) return false;
                FileName = dialog.FileName;
            }
            mFolder = Path.GetDirectoryName(FileName);
            mOwner.Save();
            return true;
        }

        /// <summary>
        /// Stores the folder of the last file through Setting (in memory; Setting.Save writes it).
        /// </summary>
        public void SaveSettings()
        {
            Setting.SetValue(SettingSection, "Folder", mFolder);
        }

        /// <summary>Shows the Yes/No/Cancel question.</summary>
        protected virtual DialogResult Ask(string question)
        {
            return MessageBox.Show(question, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
        }

        /// <summary>Shows the file dialog; True when the user chose a file.</summary>
        protected virtual bool ChooseFile(FileDialog dialog)
        {
            if (Directory.Exists(mFolder)) dialog.InitialDirectory = mFolder;
            return dialog.ShowDialog() == DialogResult.OK;
        }

        /// <summary>The extension of the filter's first pattern: "cre" for "X (*.cre)|*.cre".</summary>
        private static string DefaultExtension(string filter)
        {
            string[] parts = filter.Split('|');
            if (parts.Length < 2) return "";
            string pattern = parts[1].Split(';')[0];
            int dot = pattern.LastIndexOf('.');
            return dot < 0 || pattern.EndsWith("*") ? "" : pattern.Substring(dot + 1);
        }
    }
}
