using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using Xunit;

namespace VeltaRixLauncher.Tests
{
	// Runs the real launcher from the program folder against the local sshd that the test
	// command starts, with the local user whose home receives the uploads.
	public class LauncherTests
	{
		const string User = "veltarix";
		const string Home = "/home/veltarix";
		static readonly string ProgramFolder = Path.GetDirectoryName(typeof(LauncherTests).Assembly.Location);

		static void TrustProgramKey()
		{
			string key = Path.Combine(ProgramFolder, "ssh_keys");
			if (!File.Exists(key))
				Run("ssh-keygen", "-q -t rsa -N \"\" -f \"" + key + "\"");
			Directory.CreateDirectory(Home + "/.ssh");
			File.Copy(key + ".pub", Home + "/.ssh/authorized_keys", true);
		}

		static string Run(string program, string arguments)
		{
			var info = new ProcessStartInfo(program, arguments) { UseShellExecute = false, RedirectStandardOutput = true, WorkingDirectory = ProgramFolder };
			info.EnvironmentVariables["MONO_IOMAP"] = "all";
			using (var process = Process.Start(info))
			{
				string output = process.StandardOutput.ReadToEnd();
				Assert.True(process.WaitForExit(60000));
				Assert.Equal(0, process.ExitCode);
				return output;
			}
		}

		static void WriteIndex(string job, params string[] folders)
		{
			Directory.CreateDirectory(Path.Combine(ProgramFolder, "Backups"));
			string xml = "<?xml version=\"1.0\" encoding=\"utf-8\"?>\n<Index>\n  <Schedule frequency=\"manual\" day=\"manual\" time=\"manual\" firstrun=\"True\" lastruntime=\"Never\" />\n  <Folders>\n";
			foreach (string folder in folders)
				xml += "    <Folder path=\"" + folder + "\" />\n";
			File.WriteAllText(Path.Combine(ProgramFolder, "Backups", job + ".required"), xml + "  </Folders>\n</Index>\n");
		}

		[Fact]
		public void ManualJobUploadsEveryFolderIntoTheJobFolder()
		{
			string job = "Nightly Run " + Guid.NewGuid().ToString("N").Substring(0, 6);
			string source = Path.Combine(Path.GetTempPath(), "veltarix-" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(Path.Combine(source, "My Documents", "Letters"));
			Directory.CreateDirectory(Path.Combine(source, "Photos"));
			File.WriteAllText(Path.Combine(source, "My Documents", "Letters", "Bank.txt"), "statement");
			File.WriteAllText(Path.Combine(source, "Photos", "Beach.JPG"), "sand");
			WriteIndex(job, Path.Combine(source, "My Documents"), Path.Combine(source, "Photos"));
			TrustProgramKey();
			try
			{
				Run("mono", "VeltaRixLauncher.exe " + User + "@localhost " + job);

				string letter = Path.Combine(Home, job, "My Documents", "Letters", "Bank.txt");
				string photo = Path.Combine(Home, job, "Photos", "Beach.JPG");
				for (int i = 0; i < 300 && !(File.Exists(letter) && File.Exists(photo)); i++)
					Thread.Sleep(100);
				Assert.Equal("statement", File.ReadAllText(letter));
				Assert.Equal("sand", File.ReadAllText(photo));
			}
			finally
			{
				File.Delete(Path.Combine(ProgramFolder, "Backups", job + ".required"));
				Directory.Delete(source, true);
				if (Directory.Exists(Path.Combine(Home, job)))
					Directory.Delete(Path.Combine(Home, job), true);
			}
		}

		[Fact]
		public void JobWithoutIndexUploadsNothingAndShowsNothing()
		{
			string job = "Missing" + Guid.NewGuid().ToString("N").Substring(0, 6);
			TrustProgramKey();

			string output = Run("mono", "VeltaRixLauncher.exe " + User + "@localhost " + job);

			Thread.Sleep(2000);
			Assert.Equal("", output);
			Assert.False(Directory.Exists(Path.Combine(Home, job)));
		}
	}
}
