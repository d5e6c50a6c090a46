namespace VeltaRixLauncher.My
{
	[global::Microsoft.VisualBasic.HideModuleName()]
	internal static class MyProject
	{
		private static readonly MyApplication application = new MyApplication();
		private static readonly MyComputer computer = new MyComputer();

		internal static MyApplication Application
		{
			get
			{
				return application;
			}
		}

		internal static MyComputer Computer
		{
			get
			{
				return computer;
			}
		}
	}
}
