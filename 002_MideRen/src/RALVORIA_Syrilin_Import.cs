using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Schema;

namespace MideRen
{
	/// <summary>
	/// Imports one Syrilin XML file: checks it against the schema, then writes the project's lines
	/// as &lt;Project&gt;.ASB into the asbestos send folder of the inspector it names, with the
	/// files of the folder that shares the XML's name beside it.
	/// </summary>
	public class RALVORIA_Syrilin_Import
	{
		public string Authentication { get; set; } = "";
		public string XMLFile { get; set; } = "";
		public string XSDSchema { get; set; } = "";
		public string LogFile { get; set; } = "";
		public string CommunicationFolderSent { get; set; } = "";
		public string ConfigurationFolder { get; set; } = "";
		/// <summary>The inspector named by the last imported file.</summary>
		public string Inspector { get; private set; } = "";

		public bool StartImport(ref string errMsg)
		{
			errMsg = "";
			try
			{
				if (!Authentication.StartsWith("VELROVAN|", StringComparison.Ordinal))
					throw new InvalidOperationException("Geen geldige authenticatie");
				XmlDocument document = Load(XMLFile, XSDSchema);
				Inspector = document.SelectSingleNode("/Syrilin/Inventariseerder")?.InnerText.Trim() ?? "";
				string project = document.SelectSingleNode("/Syrilin/Project").InnerText.Trim();
				if (Inspector == "") throw new InvalidDataException("Geen inventariseerder in het bestand");
				if (project.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 || project.Contains("\\"))
					throw new InvalidDataException("Ongeldige projectnaam: " + project);

				string folder = CommunicationFolderSent + Inspector + "\\ASBESTCE\\";
				Directory.CreateDirectory(folder);
				StringBuilder lines = new StringBuilder();
				foreach (XmlNode line in document.SelectNodes("/Syrilin/Regel"))
					lines.Append(line.InnerText).Append("\r\n");
				File.WriteAllText(folder + project + ".ASB", lines.ToString(), Encoding.Default);

				string attachments = XMLFile.Substring(0, XMLFile.LastIndexOf('.'));
				if (Directory.Exists(attachments))
					foreach (string file in Directory.GetFiles(attachments))
						File.Copy(file, folder + Path.GetFileName(file), true);
				Log("Syrilin import " + XMLFile + " -> " + folder + project + ".ASB");
				return true;
			}
			catch (Exception ex)
			{
				errMsg = ex.Message;
				Log("Syrilin import " + XMLFile + " fout: " + errMsg);
				return false;
			}
		}

		/// <summary>Reads an XML file that must be valid against the schema.</summary>
		private static XmlDocument Load(string xmlFile, string xsdSchema)
		{
			XmlReaderSettings settings = new XmlReaderSettings { ValidationType = ValidationType.Schema, DtdProcessing = DtdProcessing.Prohibit };
			settings.Schemas.Add(null, xsdSchema);
			XmlDocument document = new XmlDocument();
			using (XmlReader reader = XmlReader.Create(xmlFile, settings))
				document.Load(reader);
			return document;
		}

		private void Log(string line)
		{
			if (LogFile == "") return;
			try { File.AppendAllText(LogFile, DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss") + " " + line + "\r\n"); }
			catch (IOException) { }
		}
	}
}
