/*
 * Keeps one notes file in the folder of the path given on the command line and shows its text
 * read-only. Each posted note is added on top, with a time stamp and the user name. The load
 * handler must set the file path before the post and edit handlers write to it. The edit button
 * switches between editing and saving, using its own caption to know which.
 */
using System;
using System.IO;
using Microsoft.VisualBasic;
namespace Synergy_Notes
{
    public partial class notes
    {

        /// <summary>
        /// It is public, but a command-line path replaces any value set before load.
        /// </summary>
        public string StrCurrentFolder = "";
        private string StrNotesPathFilename;

        public notes()
        {
            Load += notes_Load;
            InitializeComponent();
        }

        private void notes_Load(object sender, EventArgs e)
        {
            string[] StrArgs = Environment.GetCommandLineArgs();
            // A second argument means a path followed the executable; only its folder is used.
            if (StrArgs.Length > 1) // get the 1st parameter
            {
                var f = new FileInfo(StrArgs[1]);
                StrCurrentFolder = f.DirectoryName;
            }

            if (!string.IsNullOrEmpty(StrCurrentFolder))
            {
                StrNotesPathFilename = StrCurrentFolder + "\\Synergy Notes.stn";
                if (File.Exists(StrNotesPathFilename))
                {
                    txtpreviousnotes.Text = File.ReadAllText(StrNotesPathFilename);
                }
            }
            else
            {
                // Without a folder there is no file path to write to, so the process ends.
                Environment.Exit(0);
            }
        }

        private void btnpostnewnote_Click(object sender, EventArgs e)
        {
            // The whole file is rebuilt from the header, the new note, a blank line and the box
            // text, so unsaved edits in that box are written too.
            File.WriteAllText(StrNotesPathFilename, Strings.Format(DateAndTime.Now, "MMM dd, yyyy hh:mm tt ") + Environment.UserName + "\r\n" + txtnewnote.Text + "\r\n\r\n" + txtpreviousnotes.Text);
            txtnewnote.Text = "";
            txtpreviousnotes.Text = File.ReadAllText(StrNotesPathFilename);
        }

        private void btnclose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btneditpreviousnotes_Click(object sender, EventArgs e)
        {
            // The caption is the mode flag, so the two captions must match the strings set below.
            if (btneditpreviousnotes.Text == "Edit Previous Notes")
            {
                txtpreviousnotes.ReadOnly = false;
                txtpreviousnotes.SelectionStart = 0;
                txtpreviousnotes.SelectionLength = 0;
                txtpreviousnotes.Select();
                btneditpreviousnotes.Text = "Apply Changes";
            }
            else
            {
                txtpreviousnotes.ReadOnly = true;
                btneditpreviousnotes.Text = "Edit Previous Notes";
                // This replaces the file with the box text.
                File.WriteAllText(StrNotesPathFilename, txtpreviousnotes.Text);
            }
        }
    }
}
