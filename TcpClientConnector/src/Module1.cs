/*
 * Writes error entries to a text log. ErrorLog formats a timestamped entry and hands it to
 * WriteToFile. WriteToFile appends to, or recreates, the named file and reports success as a bool.
 */
using System;
using Microsoft.VisualBasic;

using Microsoft.VisualBasic.CompilerServices;

namespace TcpClientConnector
{
    static class Module1
    {
        public static bool ErrorLog(string ClassNameFunctionName, string ErrMessage)
        {
            // DebugFlag is never changed, so ErrorLog returns false on every path.
            var DebugFlag = false;
            try
            {
                string sFileData;

                // Each entry starts with a line break so that entries stay apart in the file. The
                // hh and tt specifiers give a 12-hour clock with an AM/PM marker.
                sFileData = "\r\n" + Strings.Format(DateAndTime.Now, "dd-MMM-yyyy hh:mm:ss tt");
                sFileData = sFileData + ": " + Strings.Trim(ClassNameFunctionName) + " ---- \r\n";
                sFileData = sFileData + ErrMessage + "\r\n";
                // The relative name resolves against the process's current directory. The bool
                // returned by WriteToFile is not checked here.
                WriteToFile("TCPErrorLog.txt", sFileData);

            }
            catch (Exception ex)
            {
                ErrorLog(ex.StackTrace, ex.ToString());
            }
            return DebugFlag;
        }

        public static bool WriteToFile(string sFile, string sFileData, bool CreateNew = false)
        {
            System.IO.StreamWriter STWrite = default;  // Streamwriter
            try
            {
                // A blank or whitespace-only name writes nothing and still returns true. A null
                // name throws on Trim, lands in the general catch and returns false.
                if (sFile.Trim() != "")
                {
                    // CreateNew true creates or truncates the file. The default appends, creating
                    // the file if it is absent.
                    if (CreateNew)
                        STWrite = System.IO.File.CreateText(sFile);
                    else
                        STWrite = System.IO.File.AppendText(sFile);

                    STWrite.Write(sFileData);
                    STWrite.Close();
                }
            }
            catch (System.IO.DirectoryNotFoundException dnf)
            {
                // STWrite is still null if opening the file failed, so the null-conditional close
                // avoids a second exception.
                STWrite?.Close();
                return false;
            }
            catch (Exception ex)
            {
                STWrite?.Close();
                return false;
            }

            return true;
        }
    }


}
