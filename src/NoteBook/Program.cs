using System;
using System.Windows.Forms;

namespace Notebook
{
	static class Program
	{
		/// <summary>
		/// Главная точка входа для приложения.
		/// </summary>
		[STAThread]
		static void Main()
		{
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
            
			fMainForm x = new fMainForm();
            x.Visible = false;
            Application.Run(x);
		} // Main
	} // Program
}//Notebook
