/*
 * Tests GalnoTor.exe against a real data file in a fresh temp folder. Each test creates files with
 * NewFile and queues Dup_Files rows with Queue. It then runs the executable with RunGalnoTor and
 * reads the rows back with Rows. All steps share the folder field and its dup.dat. xUnit builds a
 * new instance for each test, so the constructor and Dispose give every test its own folder.
 */
using DataStorageModule;
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace GalnoTor.Tests
{
    // Runs the built GalnoTor.exe under Mono with the arguments that frmDups.deleteFiles gives it.
    public class GalnoTorTests : IDisposable
    {
        /// <summary>
        /// The "N" format gives 32 hex digits, so each folder is new. The name also contains
        /// spaces, which RunGalnoTor must encode.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "GalnoTor Tests " + Guid.NewGuid().ToString("N"));

        public GalnoTorTests()
        {
            Directory.CreateDirectory(folder);
            // Seeds dup.dat with only a DataFile root, before Queue adds the dataset.
            File.WriteAllText(Path.Combine(folder, "dup.dat"), "<DataFile />");
        }

        public void Dispose()
        {
            // A recursive delete also removes files the run left in place.
            Directory.Delete(folder, true);
        }

        private string NewFile(string name)
        {
            string path = Path.Combine(folder, name);
            File.WriteAllText(path, name);
            return path;
        }

        // Queues one Dup_Files row per (FileName, Processed) pair; a null Processed is left unset.
        private void Queue(params string[][] rows)
        {
            cldata data = new cldata();
            Assert.True(data.Open(folder, "dup.dat"));
            clDataSet set = data.CreateDataSet("Dup_Files", new[] { "FileName", "Processed", "Result" });
            foreach (string[] row in rows)
            {
                set.AddRow();
                set.setField("FileName", row[0]);
                // An unset Processed reads back as "" in Rows.
                if (row[1] != null) set.setField("Processed", row[1]);
            }
            data.Save();
        }

        private void RunGalnoTor()
        {
            // For example, "/tmp/GalnoTor Tests ab12" becomes
            // "###/P:/tmp/GalnoTor%+%Tests%+%ab12###/F:dup.dat###". With no spaces left, it passes
            // as one argument.
            string args = ("###/P:" + folder + "###/F:dup.dat###").Replace(" ", "%+%");
            ProcessStartInfo info = new ProcessStartInfo("mono", "GalnoTor.exe " + args);
            info.UseShellExecute = false;
            // The relative "GalnoTor.exe" resolves against the test assembly's directory.
            info.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory;
            using (Process process = Process.Start(info))
            {
                // Waits up to 60000 ms, so a hung run fails the test.
                Assert.True(process.WaitForExit(60000));
                Assert.Equal(0, process.ExitCode);
            }
        }

        // Reads back Processed and Result of every Dup_Files row, in order.
        private string[][] Rows()
        {
            cldata data = new cldata();
            Assert.True(data.Open(folder, "dup.dat"));
            clDataSet set = data.GetDataSet("Dup_Files");
            string[][] rows = new string[set.RowCount][];
            byte[] none = null;
            for (int i = 0; i < rows.Length; i++)
            {
                // Row 0 uses FirstRow and later rows use NextRow. Each call must succeed, or the
                // row count and the cursor disagree.
                Assert.True(i == 0 ? set.FirstRow() : set.NextRow());
                rows[i] = new[] { set.getField("Processed", ref none), set.getField("Result", ref none) };
            }
            return rows;
        }

        [Fact]
        public void DeletesTheQueuedFileAndRecordsTheResult()
        {
            string queued = NewFile("queued.txt"), done = NewFile("done.txt"), unmarked = NewFile("unmarked.txt");
            // Only the row marked "False" is deleted. The "True" row and the unset row must come
            // back unchanged, with an empty Result.
            Queue(new[] { queued, "False" }, new[] { done, "True" }, new[] { unmarked, null });

            RunGalnoTor();

            string[][] rows = Rows();
            Assert.False(File.Exists(queued));
            Assert.Equal("True", rows[0][0]);
            Assert.StartsWith("Deleted Successfully - Time: ", rows[0][1]);
            Assert.True(File.Exists(done));
            Assert.Equal(new[] { "True", "" }, rows[1]);
            Assert.True(File.Exists(unmarked));
            Assert.Equal(new[] { "", "" }, rows[2]);
        }

        [Fact]
        public void SkipsAnUnmarkedFirstRowAndRecordsAFailedDelete()
        {
            string unmarked = NewFile("unmarked.txt");
            // The first row's empty Processed must be skipped. The second row's empty FileName
            // makes the delete fail, yet its Processed still turns "True" and its Result still
            // gets the time.
            Queue(new[] { unmarked, "" }, new[] { "", "False" });

            RunGalnoTor();

            string[][] rows = Rows();
            Assert.True(File.Exists(unmarked));
            Assert.Equal(new[] { "", "" }, rows[0]);
            Assert.Equal("True", rows[1][0]);
            Assert.DoesNotContain("Deleted Successfully", rows[1][1]);
            Assert.Contains(" - Time: ", rows[1][1]);
        }
    }
}
