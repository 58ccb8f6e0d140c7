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
            
			fMainForm MainForm = new fMainForm();
            MainForm.Visible = false;
            Application.Run(MainForm);
		} // Main
	} // Program
}//Notebook
