/*
 * Uploads the folders listed in a backup job's XML index file by starting rsync. Main ends running
 * processes by name and rebuilds the job name from command-line arguments 1 onward. It then loads
 * the folders and schedule from Backups\<job>.required under the executable's folder.
 * SetCommandHeader, SetDirectories and SetCommandFooter then append, in that fixed order, to one
 * static argument string, and ExecuteAsProcess starts rsync.exe with it. LoadFolders must run
 * first, because it fills the shared folder list and the job detail that the later steps read.
 */
using System;
using System.Diagnostics;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using System.Collections;
using System.Xml;
using System.Text;

namespace VeltaRixLauncher
{
	internal sealed class Module1
	{

		[DllImport("kernel32.dll", SetLastError = true, CharSet = CharSet.Auto, EntryPoint = "GetShortPathName")]
		private static extern int GetShortPathName([MarshalAs(UnmanagedType.VBByRefStr)] ref string strLongPath, StringBuilder objStringBuilder, int intBufferSize);
		public static string GetShortPathName(string strPath, DirectoryPathLength enumDirectoryPathLength = DirectoryPathLength.WindowsXP)
		{
			int intReturnCode;
			// The same enum value sets both the builder's capacity and the size passed to the API,
			// so the two stay in step.
			System.Text.StringBuilder objStringBuilder = new System.Text.StringBuilder((int)enumDirectoryPathLength);
			intReturnCode = GetShortPathName(ref strPath, objStringBuilder, (int)enumDirectoryPathLength);
			// A failed call (0) leaves the buffer empty; the path is then used as given.
			if (intReturnCode == 0)
				return strPath;
			return objStringBuilder.ToString();
		}

		[DllImport("kernel32.dll", SetLastError = true, CharSet = CharSet.Auto, EntryPoint = "GetLongPathName")]
		private static extern int GetLongPathName([MarshalAs(UnmanagedType.VBByRefStr)] ref string strShortPath, StringBuilder objStringBuilder, int intBufferSize);
		/// <summary>
		/// Unlike the short form, the return code is not checked, so a failed call returns the
		/// builder's empty content rather than the input path.
		/// </summary>
		public static string GetLongPathName(string strPath, DirectoryPathLength enumDirectoryPathLength = DirectoryPathLength.WindowsXP)
		{
			int intReturnCode;
			System.Text.StringBuilder objStringBuilder = new System.Text.StringBuilder((int)enumDirectoryPathLength);
			intReturnCode = GetLongPathName(ref strPath, objStringBuilder, (int)enumDirectoryPathLength);
			return objStringBuilder.ToString();
		}

		private static string CommandString = "";
		private static string backupfile = "";
		private static string startuppath = "";
		/// <summary>
		/// The instance fields mirror the Schedule attributes of the index file. The static folders
		/// list is shared by every instance and is cleared both in Main and in LoadFolders before
		/// it is filled.
		/// </summary>
		public struct JobDetail
		{
			public string jobname;
			public string frequency;
			public string day;
			public string time;
			public bool firstrun;
			public string lastruntime;
			public static ArrayList folders = new ArrayList();
		}
		private static JobDetail JDetail;
		private static bool samejob = false;

		/// <summary>
		/// Rejoins the arguments from index 1 with single spaces, restoring a job name the shell
		/// split. For example, arguments ["host","My","Docs"] give "My Docs". Fewer than two
		/// arguments makes the indexer throw, and Main's catch shows that error.
		/// </summary>
		private static string GetBackupFile()
		{
			string returnstring = My.MyProject.Application.CommandLineArgs[1];
			if (My.MyProject.Application.CommandLineArgs.Count > 2)
			{
				for (int i = 2; i < My.MyProject.Application.CommandLineArgs.Count; i++)
					returnstring += Strings.Space(1) + My.MyProject.Application.CommandLineArgs[i];
			}

			return returnstring;
		}

		/// <summary>
		/// With more than two arguments, the name is wrapped in double quotes and each joining
		/// space is preceded by a backslash. For example, ["host","My","Docs"] gives "My\ Docs"
		/// with the quotes. A one-word name is returned bare.
		/// </summary>
		private static string GetBackupFileUpload()
		{
			string returnstring = My.MyProject.Application.CommandLineArgs[1];
			if (My.MyProject.Application.CommandLineArgs.Count > 2)
			{
				returnstring = "\"" + returnstring;
				for (int i = 2; i < My.MyProject.Application.CommandLineArgs.Count; i++)
					returnstring += "\\" + Strings.Space(1) + My.MyProject.Application.CommandLineArgs[i];
				returnstring += "\"";
			}

			return returnstring;
		}

		[STAThread]
		public static void Main()
		{
			// Any exception from loading the index or building the command ends in a message box
			// instead of an unhandled error.
			try
			{
				foreach (Process theprocess in Process.GetProcesses())
				{
					if (theprocess.ProcessName == "rsync.exe")
						theprocess.Kill();
					if (theprocess.ProcessName == "ssh.exe")
						theprocess.Kill();
				}

				startuppath = My.MyProject.Application.Info.DirectoryPath;
				backupfile = GetBackupFile();
				JobDetail.folders.Clear();
				// Returns false when the index file is missing, and then no rsync process is
				// started.
				if (LoadFolders() == true)
				{
					SetCommandHeader();
					ExecuteAsProcess();
				}
			}
			catch (Exception ex)
			{
				Interaction.MsgBox(ex.Message);
			}
		}

		public static string GenerateSSHKey(string path)
		{
			ProcessStartInfo startinfo;
			Process theprocess;
			string returnstring = "";

			theprocess = new Process();
			startinfo = new ProcessStartInfo();
			startinfo.CreateNoWindow = true;
			startinfo.ErrorDialog = false;
			startinfo.FileName = path + "ssh-keygen";
			startinfo.Arguments = "";

			return returnstring;
		}

		private static void CreateIndex(string backupjob)
		{
			if (My.MyProject.Computer.FileSystem.DirectoryExists(startuppath + "\\Backups") == false)
				My.MyProject.Computer.FileSystem.CreateDirectory(startuppath + "\\Backups");
			else if (My.MyProject.Computer.FileSystem.FileExists(backupjob + ".required") == true)
				My.MyProject.Computer.FileSystem.DeleteFile(backupjob + ".required");

			XmlTextWriter thexmlfile = null;
			try
			{
				// Writes the layout that LoadFolders reads: one Schedule element whose attributes
				// come from JDetail, with firstrun forced to False and lastruntime set to now,
				// followed by one Folder element per listed path.
				thexmlfile = new XmlTextWriter(startuppath + "\\Backups\\" + backupjob + ".required", System.Text.Encoding.UTF8);
				thexmlfile.Formatting = Formatting.Indented;
				thexmlfile.WriteStartDocument();
				thexmlfile.WriteStartElement("Index");

				thexmlfile.WriteStartElement("Schedule");

				thexmlfile.WriteStartAttribute("frequency");
				thexmlfile.WriteString(JDetail.frequency);
				thexmlfile.WriteEndAttribute();

				thexmlfile.WriteStartAttribute("day");
				thexmlfile.WriteString(JDetail.day);
				thexmlfile.WriteEndAttribute();

				thexmlfile.WriteStartAttribute("time");
				thexmlfile.WriteString(JDetail.time);
				thexmlfile.WriteEndAttribute();

				thexmlfile.WriteStartAttribute("firstrun");
				thexmlfile.WriteString("False");
				thexmlfile.WriteEndAttribute();

				thexmlfile.WriteStartAttribute("lastruntime");
				thexmlfile.WriteString(DateTime.Now.ToString());
				thexmlfile.WriteEndAttribute();

				thexmlfile.WriteEndElement();

				thexmlfile.WriteStartElement("Folders");
				foreach (string thefolder in JobDetail.folders)
				{
					thexmlfile.WriteStartElement("Folder");
					thexmlfile.WriteStartAttribute("path");
					thexmlfile.WriteString(thefolder);
					thexmlfile.WriteEndAttribute();
					thexmlfile.WriteEndElement();
				}
				thexmlfile.WriteEndElement();

				thexmlfile.WriteEndElement();

				thexmlfile.WriteEndDocument();
				thexmlfile.Flush();
			}
			catch (Exception ex)
			{
			}
			finally
			{
				// Closing in finally releases the file even when a write throws.
				if (thexmlfile != null)
					thexmlfile.Close();
			}
		}

		private static bool LoadFolders()
		{
			JobDetail.folders.Clear();
			XmlDocument thexmldoc = new XmlDocument();
			XmlNodeList thenodelist;
			// The file is looked up by the space-joined name from GetBackupFile.
			if (My.MyProject.Computer.FileSystem.FileExists(startuppath + "\\Backups\\" + backupfile + ".required") == true)
			{
				thexmldoc.Load(startuppath + "\\Backups\\" + backupfile + ".required");

				thenodelist = thexmldoc.GetElementsByTagName("Folder");
				foreach (XmlNode thenode in thenodelist)
				{
					// A Folder element without a path attribute makes this throw, and the error
					// reaches Main's catch.
					JobDetail.folders.Add(thenode.Attributes["path"].Value);
				}

				// Once the file is found under the plain name, backupfile switches to the quoted,
				// escaped form, which becomes both the job name and the rsync destination.
				backupfile = GetBackupFileUpload();

				thenodelist = thexmldoc.GetElementsByTagName("Schedule");
				// Only the first Schedule element is read. If there is none, the node is null and
				// the next attribute access throws.
				XmlNode theschedulenode = thenodelist.Item(0);

				JDetail.jobname = backupfile;
				JDetail.frequency = theschedulenode.Attributes["frequency"].Value;
				JDetail.day = theschedulenode.Attributes["day"].Value;
				JDetail.time = theschedulenode.Attributes["time"].Value;
				// Accepts text such as "True" or "False"; other text throws.
				JDetail.firstrun = Conversions.ToBoolean(theschedulenode.Attributes["firstrun"].Value);
				JDetail.lastruntime = theschedulenode.Attributes["lastruntime"].Value;

				return true;
			}
			else
				return false;
		}

		private static void SetCommandHeader()
		{
			// The -e option makes rsync use ssh with a key at a Cygwin-style path. GetSSHPath
			// turns C:\PROGRA~1\App\ssh_keys into c/progra~1/app/ssh_keys, after the 8.3 step has
			// removed spaces that would break the quoted -e value.
			CommandString += "-avz -u --chmod=u=wrx --chmod=go=rx -e \"ssh -i /cygdrive/" + GetSSHPath(startuppath + "\\ssh_keys") + "\"";
			SetDirectories();
		}

		private static string GetSSHPath(string str)
		{
			str = GetShortPathName(str, DirectoryPathLength.WindowsXP);
			str = str.Replace(":", "");
			str = str.Replace("\\", "/");
			return str.ToLower();
		}

		/// <summary>
		/// Same conversion without the short-path step, so D:\My Data becomes d/my data. Any spaces
		/// are protected by the quotes that SetDirectories adds.
		/// </summary>
		private static string GetRsyncPath(string str)
		{
			str = str.Replace(":", "");
			str = str.Replace("\\", "/");
			return str.ToLower();
		}

		private static void SetDirectories()
		{
			// Folders that no longer exist at run time are left out without notice.
			foreach (string thefolder in JobDetail.folders)
			{
				if (My.MyProject.Computer.FileSystem.DirectoryExists(thefolder))
					CommandString += Strings.Space(1) + @"""/cygdrive/" + GetRsyncPath(thefolder) + @"""";
			}
			SetCommandFooter();
		}

		private static void SetCommandFooter()
		{
			// Appends rsync's host:path destination. For example, arguments ["backuphost","Docs"]
			// append " backuphost:Docs".
			CommandString += Strings.Space(1) + My.MyProject.Application.CommandLineArgs[0] + ":" + JDetail.jobname;
		}

		private static void ExecuteAsProcess()
		{
			StreamReader reader = null;
			StreamWriter writer = null;
			try
			{
				var theprocess = new Process();
				var startinfo = new ProcessStartInfo();
				startinfo.CreateNoWindow = true;
				// rsync.exe is expected beside the launcher, and it runs from that folder.
				startinfo.FileName = startuppath + "\\rsync.exe";
				startinfo.Arguments = CommandString;

				startinfo.WorkingDirectory = startuppath;
				startinfo.UseShellExecute = true;
				theprocess.StartInfo = startinfo;
				// Start returns without waiting for rsync to exit, so the finally block runs
				// straight after.
				theprocess.Start();
				Process.EnterDebugMode();
			}
			catch (Exception ex)
			{
				Interaction.MsgBox(ex.Message);
			}
			finally
			{
				if (reader != null)
					reader.Close();
				if (writer != null)
					writer.Close();
				// Uses the same name-based kill loop as the start of Main.
				foreach (Process theprocess in Process.GetProcesses())
				{
					if (theprocess.ProcessName == "rsync.exe")
						theprocess.Kill();
					if (theprocess.ProcessName == "ssh.exe")
						theprocess.Kill();
				}
			}
		}

		/// <summary>
		/// 256 is the buffer size in characters used for both path API calls.
		/// </summary>
		public enum DirectoryPathLength
		{
			WindowsXP = 256
		}
	}
}
