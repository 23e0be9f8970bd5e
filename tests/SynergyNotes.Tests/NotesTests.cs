/*
 * Drives the notes form end to end: one test posts and edits notes in a temporary folder and
 * checks file and display; the other runs the program under mono without arguments and expects
 * exit code 0.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Synergy_Notes.Tests
{
    public class NotesTests
    {
        [Fact]
        public void ShowsPostsAndEditsTheFolderNotes()
        {
            string dir = Path.Combine(Path.GetTempPath(), "notestest-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            string file = Path.Combine(dir, "Synergy Notes.stn");
            File.WriteAllText(file, "older");
            // The test host's first argument is a bare option, so the form takes the working
            // folder as the folder of the file it was started with.
            Environment.CurrentDirectory = dir;
            var f = new notes();
            f.Show();
            Assert.Equal("older", f.txtpreviousnotes.Text);
            f.txtnewnote.Text = "Filed the motion";
            f.btnpostnewnote.PerformClick();
            // The post puts a header of date, time and user name, the new note, a blank line, then
            // the older text.
            string expected = DateTime.Now.ToString("MMM dd, yyyy hh:mm tt ") + Environment.UserName + "\r\nFiled the motion\r\n\r\nolder";
            Assert.Equal(expected, File.ReadAllText(file));
            Assert.Equal(expected, f.txtpreviousnotes.Text);
            // First click unlocks the display; the second locks it again and writes its text to
            // the file.
            f.btneditpreviousnotes.PerformClick();
            Assert.False(f.txtpreviousnotes.ReadOnly);
            f.txtpreviousnotes.Text = "rewritten";
            f.btneditpreviousnotes.PerformClick();
            Assert.True(f.txtpreviousnotes.ReadOnly);
            Assert.Equal("rewritten", File.ReadAllText(file));
            f.Dispose();
        }

        [Fact]
        public void StartedWithoutAPathItEnds()
        {
            string exe = new Uri(typeof(notes).Assembly.CodeBase).LocalPath;
            var p = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false });
            Assert.True(p.WaitForExit(30000));
            Assert.Equal(0, p.ExitCode);
        }
    }
}
