/*
 * Appends each message as a timestamped line to a per-day text file under a Log folder next to the
 * application, creating the folder if needed on every call.
 */
using System;
using System.IO;
namespace FacturaElectronica
{
	public static class Log
	{
		private static string GetNameFile()
		{
			// Month and day are not zero-padded, so single-digit values appear as one digit in the
			// file name.
			return "log_FActuraElectronicaImpresion_" + DateTime.Now.Year.ToString() + "_" + DateTime.Now.Month.ToString() + "_" + DateTime.Now.Day.ToString() + ".txt";
		}
		private static void CreateDirectory()
		{
			try
			{
				if (!Directory.Exists(Log.Path))
				{
					Directory.CreateDirectory(Log.Path);
				}
			}
			catch (DirectoryNotFoundException ex)
			{
				throw new Exception(ex.Message);
			}
		}
		public static void Add(string sLog)
		{
			Log.CreateDirectory();
			string nameFile = Log.GetNameFile();
			string text = DateTime.Now + " - " + sLog + Environment.NewLine;
			StreamWriter streamWriter = new StreamWriter(Log.Path + "/" + nameFile, true);
			try
			{
				streamWriter.Write(text);
			}
			finally
			{
				streamWriter.Close();
			}
		}
		/// <summary>
		/// Public and writable, so assigning it redirects every later write.
		/// </summary>
		public static string Path = AppDomain.CurrentDomain.BaseDirectory + "\\Log";
	}
}
