/*
 * Reads the detailing configuration from a JSON file in the application's base folder the first
 * time `Detailing` is used, and falls back to a default `Configuration` when that file is missing.
 * `Save_Config` writes the whole object back to the same path as indented JSON.
 * `StartPageTeklaForm` and `P_Bar` are small holders: one keeps licence state, the other is a
 * download progress form.
 */
using System;
using System.IO;
using Newtonsoft.Json;

namespace Main_clases
{
    /// <summary>
    /// The detailing configuration of the program that loads this library, kept in the settings
    /// file Main_clases.settings.json in the program's folder.
    /// </summary>
    public class Configuration
    {
        public string username = "";
        public long jz;
        public string checklicense = "";
        public Version version = new Version(1, 0, 0, 0);
        public Units Units = new Units();
        /// <summary>The licence server's address; it points at this machine.</summary>
        public string dbweb = "http://127.0.0.1:8111";

        /// <summary>True when the licence server sent a message to show.</summary>
        public bool CKL()
        {
            return !string.IsNullOrEmpty(checklicense);
        }
    }

    public static class Detailing
    {
        public static readonly string settings_path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Main_clases.settings.json");

        /// <summary>
        /// `ObjectCreationHandling.Replace` makes the deserializer build new `Version` and `Units`
        /// objects from the file instead of filling in the defaults created by the field
        /// initializers.
        /// </summary>
        public static Configuration configuration = File.Exists(settings_path)
            ? JsonConvert.DeserializeObject<Configuration>(File.ReadAllText(settings_path), new JsonSerializerSettings { ObjectCreationHandling = ObjectCreationHandling.Replace })
            : new Configuration();

        public static void Save_Config()
        {
            // Overwrites the whole file, including any keys that `Configuration` does not declare.
            File.WriteAllText(settings_path, JsonConvert.SerializeObject(configuration, Formatting.Indented));
        }
    }
}

namespace AlvoRia
{
    public static class StartPageTeklaForm
    {
        /// <summary>
        /// Copied once, when this class is first initialized, so later edits to the configuration's
        /// `dbweb` do not reach this field.
        /// </summary>
        public static string dbweb = Main_clases.Detailing.configuration.dbweb;
        public static bool license_valid;
    }

    public static class About
    {
        public static long date_invalid;
    }
}

namespace Programs_Forms
{
    public class P_Bar : System.Windows.Forms.Form
    {
        public System.Windows.Forms.ProgressBar progressBar1 = new System.Windows.Forms.ProgressBar { Dock = System.Windows.Forms.DockStyle.Top };
        public System.Windows.Forms.Label label1 = new System.Windows.Forms.Label { Dock = System.Windows.Forms.DockStyle.Bottom, Text = "Downloading..." };

        public P_Bar()
        {
            Text = "Download";
            ClientSize = new System.Drawing.Size(300, 60);
            Controls.Add(progressBar1);
            Controls.Add(label1);
        }
    }
}
