/*
 * Posts the configured username to a web server, reads back a notification record and stores the
 * version, update link, jz value and license text it carries in static fields and the shared
 * configuration. When the current time passes jz, the license flag is cleared and the
 * configuration saved. download_update later reuses readed_version and Update_link to ask the user
 * and start an asynchronous download. That download's progress and completion events drive the
 * shared p_Bar window.
 */
using AlvoRia;
using Programs_Forms;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Net;
using System.Text;
using System.Windows.Forms;

using Newtonsoft.Json;

namespace Main_clases
{
    [Serializable]
    public class webresponse
    {
        public bool value;
        public string user;
        public string msg;

    }

    /// <summary>
    /// Filled from the server's JSON and read by position. check_license needs at least four msg
    /// entries whenever id is not empty.
    /// </summary>
    [Serializable]
    public class webnotifications
    {
        public List<int> id;
        public List<string> title;
        public List<string> msg;
    }

    public static class Security
    {
        public static void check_license()
        {
            // Current UTC time as Unix milliseconds, compared with the configuration's jz value
            // further down.
            var fecha_sys = DateTimeOffset.UtcNow.ToUnixTimeSeconds() * 1000;

            string post_url = StartPageTeklaForm.dbweb + "/php/version_check.php";
            WebClient wbC = new WebClient();
            NameValueCollection data = new NameValueCollection();
            data["username"] = Detailing.configuration.username;
            data["updatelink"] = "https://updates.example/download/AlvoRia.zip";
            webnotifications response = new webnotifications();
            try
            {
                var responseBytes = wbC.UploadValues(post_url, "POST", data);
                var responseString = Encoding.UTF8.GetString(responseBytes);
                response = JsonConvert.DeserializeObject<webnotifications>(responseString);
            }
            catch
            {

                // On any network or JSON failure the response gets an empty id list, so the next
                // block is skipped, plus one title and one message describing the failure.
                response.id = new List<int>();
                response.title = new List<string>() { "Faild conection" };
                response.msg = new List<string>() { "Conection to the server faild. Review your internet conection or try it again later." };
            }

            if (response.id.Count > 0)
            {
                // msg[0] must parse as a Version and msg[2] as a long. An empty msg[1] keeps the
                // current Update_link.
                readed_version = new Version(response.msg[0]);
                if (response.msg[1] != "") { Update_link = response.msg[1]; }
                Detailing.configuration.jz = long.Parse(response.msg[2]);
                Detailing.configuration.checklicense = response.msg[3];

                if (Detailing.configuration.CKL())
                {
                    Code_functions.Show(Detailing.configuration.checklicense, "License informations", MessageBoxButtons.OK);
                }
                if (readed_version > Detailing.configuration.version)
                {
                    Code_functions.Show("Actual version " + Detailing.configuration.version + ", please update to " + readed_version, "Updates Avialable", MessageBoxButtons.OK);
                }

            }
            // Runs whether or not the server answered. When the current time is past jz, jz is
            // reset to 0, the license flag is set false and the configuration is saved.
            if (fecha_sys > Detailing.configuration.jz)
            {
                Detailing.configuration.jz = 0;
                About.date_invalid = long.Parse(response.msg[2]);
                StartPageTeklaForm.license_valid = false;
                Detailing.Save_Config();
            }

            wbC.Dispose();
        }


        static public string Update_link = "https://updates.example/download/AlvoRia.zip";
        /// <summary>
        /// Read from the configuration when the class's static fields are initialized, so the
        /// configuration must exist before Security is first used. check_license overwrites it with
        /// the server's version.
        /// </summary>
        static public Version readed_version = Detailing.configuration.version;

        public static void download_update()
        {
            if (readed_version > Detailing.configuration.version)
            {
                var problem_question = Code_functions.Show("Your current version is " + Detailing.configuration.version + ",  want to download the latest update to " + readed_version + "?", "Update", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                if (problem_question == DialogResult.Yes)
                {
                    var File = new SaveFileDialog();
                    File.Filter = "ZIP Files (*.zip)|*.zip|All Files (*.*)|*.*";
                    File.DefaultExt = "zip";
                    File.FileName = "AlvoRia";

                    File.ShowDialog();

                    // The dialog result is ignored. Any path other than the unchanged default name
                    // counts as the user's choice, while cancelling leaves the default name and
                    // skips the download.
                    if (File.FileName != "AlvoRia")
                    {
                        var client = new WebClient();
                        // Kept static because the progress and completion handlers, which
                        // WebClient raises later, update this same window.
                        p_Bar = new P_Bar();
                        p_Bar.Show();
                        client.DownloadFileCompleted += new AsyncCompletedEventHandler(Completed);
                        client.DownloadProgressChanged += new DownloadProgressChangedEventHandler(ProgressChanged);
                        client.DownloadFileAsync(new Uri(Update_link), File.FileName);
                    }
                }
            }
            else
            {
                Code_functions.Show("You are currently using the latest version. No new updates are available.",
                    "Check for Updates", MessageBoxButtons.OK);
            }
        }

        public static P_Bar p_Bar;

        private static void ProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            p_Bar.progressBar1.Value = e.ProgressPercentage;
        }

        private static void Completed(object sender, AsyncCompletedEventArgs e)
        {
            p_Bar.label1.Text = "Download completed!";
            MessageBox.Show("Download completed!");
            p_Bar.Close();
        }
    }
}
