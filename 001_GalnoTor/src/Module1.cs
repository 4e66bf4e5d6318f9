/*
 * Deletes the files listed in a stored data set and records the outcome of each deletion. Main
 * rebuilds the command line into one string, splits it into switches and takes the data location
 * from /P: and /F:. ProcessFiles opens that store through the static oData and loads the
 * "Dup_Files" data set into oFileDataSet. It deletes the file named by every row whose Processed
 * field is non-empty and false, writing a timestamped Result and setting Processed to True. Errors
 * are shown in message boxes, the store is saved afterwards, and the application then ends.
 */
using GalnoTor.My;
using DataStorageModule;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.IO;
using System.Windows.Forms;

namespace GalnoTor
{
    [StandardModule]
    internal sealed class Module1
    {
        private static clDataSet oFileDataSet = null;
        /// <summary>
        /// The store is created when the class loads and set to null after one ProcessFiles run, so
        /// the program works through its file list only once.
        /// </summary>
        private static cldata oData = new cldata();

        [STAThread]
        public static void Main()
        {
            try
            {
                string filePath = "";
                string fileName = "";
                string arguments = "";
                // The arguments are appended with no separator, so spaces are carried as "%+%" and
                // switches are divided by "###".
                foreach (string argument in My.MyProject.Application.CommandLineArgs)
                {
                    arguments += argument;
                }

                // For example, "/P:C:\Data###/F:dup%+%list.db" splits into "/P:C:\Data" and
                // "/F:dup list.db". Unrecognised pieces are ignored, and a missing switch leaves
                // its value empty.
                string[] args = Strings.Split(arguments.Replace("%+%", " "), "###", -1, CompareMethod.Binary);
                foreach (string arg in args)
                {
                    if (arg.StartsWith("/P:"))
                    {
                        filePath = arg.Replace("/P:", "");
                    }
                    else if (arg.StartsWith("/F:"))
                    {
                        fileName = arg.Replace("/F:", "");
                    }
                }
                ProcessFiles(filePath, fileName);
            }
            catch (Exception ex)
            {
                // This catches exceptions from parsing and anything that escapes ProcessFiles,
                // such as one thrown by Save in its finally block.
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical, My.MyProject.Application.Info.Title);
            }
            finally
            {
                // EndApp runs on both the success and error paths, so the process always exits
                // here.
                ProjectData.EndApp();
            }
        }

        private static void ProcessFiles(string filePath, string fileName)
        {
            try
            {
                try
                {
                    if (oData.Open(filePath, fileName))
                    {
                        oFileDataSet = oData.GetDataSet("Dup_Files");
                        if (oFileDataSet != null)
                        {
                            // FirstRow positions the cursor on the first row, which is processed
                            // here because the while loop below advances before it reads.
                            if (oFileDataSet.FirstRow() && oFileDataSet.RowCount > 0)
                            {
                                // The same buffer is passed by reference to every getField call.
                                byte[] value = null;
                                // A row with an empty Processed value is skipped and left
                                // unchanged.
                                if (!string.IsNullOrEmpty(oFileDataSet.getField("Processed", ref value)))
                                {
                                    if (!Conversions.ToBoolean(oFileDataSet.getField("Processed", ref value)))
                                    {
                                        try
                                        {
                                            // File.Delete does not throw when the file is already
                                            // missing, so that case is also recorded as a
                                            // successful deletion.
                                            File.Delete(oFileDataSet.getField("FileName", ref value));
                                            oFileDataSet.setField("Result", "Deleted Successfully - Time: " + DateAndTime.Now.ToString());
                                        }
                                        catch (Exception ex)
                                        {
                                            oFileDataSet.setField("Result", ex.Message + " - Time: " + DateAndTime.Now.ToString());
                                        }
                                        finally
                                        {
                                            // Processed is set whether or not the delete
                                            // succeeded, so a later run does not retry a row that
                                            // failed.
                                            oFileDataSet.setField("Processed", "True");
                                        }
                                    }
                                }
                                while (oFileDataSet.NextRow())
                                {
                                    if (!string.IsNullOrEmpty(oFileDataSet.getField("Processed", ref value)))
                                    {
                                        if (!Conversions.ToBoolean(oFileDataSet.getField("Processed", ref value)))
                                        {
                                            try
                                            {
                                                File.Delete(oFileDataSet.getField("FileName", ref value));
                                                oFileDataSet.setField("Result", "Deleted Successfully - Time: " + DateAndTime.Now.ToString());
                                            }
                                            catch (Exception ex)
                                            {
                                                oFileDataSet.setField("Result", ex.Message + " - Time: " + DateAndTime.Now.ToString());
                                            }
                                            finally
                                            {
                                                oFileDataSet.setField("Processed", "True");
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        // The return skips the "not found" exception, which is thrown only when
                        // Open returns false.
                        return;
                    }
                    throw new Exception("Data File is Not Found!" + Environment.NewLine + "Please Contact Melravan Consulting.");
                }
                catch (Exception ex)
                {
                    // When the store reports an error, its own message is shown in place of the
                    // exception text.
                    if (oData.IsError)
                    {
                        Interaction.MsgBox(oData.LastErrorMessage, MsgBoxStyle.Critical, My.MyProject.Application.Info.Title);
                    }
                    else
                    {
                        Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical, My.MyProject.Application.Info.Title);
                    }
                }
            }
            finally
            {
                // Save runs on every path, including after a failed Open, and the store reference
                // is then cleared.
                oData.Save();
                oFileDataSet = null;
                oData = null;
            }
        }
    }
}
